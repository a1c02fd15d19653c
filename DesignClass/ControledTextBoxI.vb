''' <summary>
''' Text box that ORs a flag into its native window style when constructed. Pressing Enter sends a
''' Tab keystroke so focus moves to the next control. txtValue reads the text as an integer and
''' replaces empty or zero text with 1.
''' </summary>
Public Class ControledTextBoxI
    Inherits System.Windows.Forms.TextBox
    Private txtIsNumric As Boolean
    Private strInput As String
    Public Declare Auto Function GetWindowLong Lib "user32.dll" Alias "GetWindowLong" (ByVal hwnd As Integer, ByVal style As Integer) As Integer
    Public Declare Auto Function SetWindowLong Lib "user32.dll" Alias "SetWindowLong" (ByVal hwnd As Integer, ByVal idx As Integer, ByVal style As Integer) As Integer

    Public Sub New()
        Dim lStyle As Integer
        ' Reading Handle forces the native window to be created inside the constructor, so the
        ' style read here and written back below belongs to a live window.
        lStyle = GetWindowLong(Handle.ToInt32, -16)
        SetWindowLong(Handle.ToInt32, -16, lStyle Or 8192)

    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)

        If e.KeyValue = Keys.Enter Then
            SendKeys.Send(vbTab)
        End If
    End Sub

    Public Function txtValue() As Integer
        'Validate as the number
        If Trim(Text) = "0" Then
            MsgBox("该项不能为0,已经被自动置为1")
            Me.Text = "1"
        End If
        If Text <> "" Then
            txtValue = CInt(Text)
        Else
            Text = "1"
            txtValue = 1
        End If
        Exit Function
    End Function

End Class
