''' <summary>
''' Link label holding one integer that is bounded by intMinnumber and intMaxnumber. Clicking it, or
''' pressing Enter or Space, opens a SetTheNumber dialog seeded with the current value and both
''' bounds, then writes back the dialog's result. A digit key inside the bounds sets the value
''' directly. Both paths then send Tab to move focus on, and the label turns bold red while focused.
''' </summary>
Public Class NumericLink
    Inherits System.Windows.Forms.LinkLabel

    ''' <summary>
    ''' The maximum defaults to 0, so until it is set only the digit 0 passes the range check in
    ''' OnKeyUp.
    ''' </summary>
    Private intMaxNo As Integer
    Private intMinNo As Integer = 0
    Public Property intMaxnumber() As Integer
        Get
            Return intMaxNo
        End Get
        Set(ByVal Value As Integer)
            intMaxNo = Value
        End Set
    End Property

    Public Property intMinnumber() As Integer
        Get
            Return intMinNo
        End Get
        Set(ByVal Value As Integer)
            intMinNo = Value
        End Set
    End Property

    Function Value() As Integer
        If IsNumeric(Text) Then
            Value = CInt(Text)
        Else
            MsgBox("数据不合法，请自习检查数据")
            Value = 0
        End If
    End Function
    Protected Overrides Sub OnClick(ByVal e As System.EventArgs)
        Dim InitialValue As Integer
        Dim NumberDialog As SetTheNumber
        ' CInt throws on non-numeric text, so the label must already show a number before it is
        ' clicked.
        InitialValue = CInt(Text)
        NumberDialog = New SetTheNumber(InitialValue, intMaxnumber, intMinnumber)
        NumberDialog.ShowInTaskbar = False
        NumberDialog.ShowDialog(Me)
        Text = CStr(NumberDialog.intReturnValue())
        System.Windows.Forms.SendKeys.Send(vbTab)
        NumberDialog.Dispose()
    End Sub

    Protected Overrides Sub OnKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs)
        If (e.KeyData = Keys.Enter) Or (e.KeyData = Keys.Space) Then
            OnClick(Nothing)
        ElseIf e.KeyData >= Keys.D0 And e.KeyData <= Keys.D9 Then
            ' Pressing 7 gives KeyData - D0 = 7, which is accepted only when min <= 7 <= max. A
            ' digit outside the range is ignored and focus stays on the label.
            If (e.KeyData - Keys.D0) <= intMaxNo And (e.KeyData - Keys.D0) >= intMinNo Then
                Text = System.Convert.ToString(e.KeyData - Keys.D0)
                SendKeys.Send(vbTab)
            End If
        ElseIf e.KeyData >= Keys.NumPad0 And e.KeyData <= Keys.NumPad9 Then
            If (e.KeyData - Keys.NumPad0) <= intMaxNo And (e.KeyData - Keys.NumPad0) >= intMinNo Then
                Text = System.Convert.ToString(e.KeyData - Keys.NumPad0)
                SendKeys.Send(vbTab)
            End If
        End If
    End Sub

    Protected Overrides Sub OnGotFocus(ByVal e As System.EventArgs)
        Font = New Font("宋体", 11, FontStyle.Bold)
        LinkColor = Color.Red
        MyBase.OnGotFocus(e)
    End Sub

    Protected Overrides Sub OnLostFocus(ByVal e As System.EventArgs)
        Font = New Font("宋体", 9.75!, FontStyle.Regular)
        LinkColor = Color.Blue

        MyBase.OnLostFocus(e)
    End Sub

End Class
