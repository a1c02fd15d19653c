' A dialog for editing one integer in NumericUpDown1, bounded by the maximum and minimum the
' caller passes in. It keeps the starting value in intImportData so that cancelling can put it
' back. A caller builds it, shows it, and after it closes reads intReturnValue, which reads the
' control's text. The OK link and Enter close the dialog and keep the edit. The Cancel link and
' Escape, pressed on the control or on the form, restore the saved start before closing, and on
' load Label2 shows the allowed range.
Option Strict Off
Option Explicit On 
Public Class SetTheNumber
    '实现初始数据的一些代码，请不要修改   2012-3-18 14:58
    Public intImportData As Integer
    Public Sub New(ByVal intImport As Integer, ByVal intMax As Integer, ByVal intMin As Integer)
        MyBase.New()
        Me.InitializeComponent()
        Me.NumericUpDown1.Text = intImport
        Me.NumericUpDown1.Select(0, Me.NumericUpDown1.Text.Length)
        Me.NumericUpDown1.Maximum = intMax
        Me.NumericUpDown1.Minimum = intMin
        Me.intImportData = intImport
    End Sub
    '下面语句用于获得数据
    Public Function intReturnValue()
        ' The function has no As clause, so its result is an Object holding the text string rather
        ' than an Integer, and callers convert it themselves.
        intReturnValue = Me.NumericUpDown1.Text
    End Function

    '------------------------------------------------------
    '可以修改的代码，根据情况，设计师自己调整
    '单击确定
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Me.Close()
    End Sub
    Private Sub NumericUpDown1_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NumericUpDown1.KeyUp
        If (e.KeyData = Keys.Escape) Then
            Me.NumericUpDown1.Text = Me.intImportData
            Me.Close()
        ElseIf (e.KeyData = Keys.Enter) Then
            Me.Close()
        End If
    End Sub

    '单击取消  恢复数值
    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        Me.NumericUpDown1.Text = Me.intImportData
        Me.Close()
    End Sub

    '用ESC键 退出
    Private Sub SetTheNumber_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        If (e.KeyData = Keys.Escape) Then
            Me.NumericUpDown1.Text = Me.intImportData
            Me.Close()
        End If
    End Sub

    '根据数据的大小  提示提示信息
    Private Sub SetTheNumber_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Label2.Text = "最大值为" & Me.NumericUpDown1.Maximum & ",最小值为" & Me.NumericUpDown1.Minimum
    End Sub
End Class
