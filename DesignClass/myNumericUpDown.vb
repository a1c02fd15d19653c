''' <summary>
''' Numeric up-down that clamps the text into Minimum..Maximum on every change and replaces
''' non-numeric text with Minimum. For example, typing 150 with Maximum 100 gives 100. Minimum is
''' reset to 0 when the window handle is created.
''' </summary>
Public Class myNumericUpDown
    Inherits System.Windows.Forms.NumericUpDown

    Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)
        If IsNumeric(Text) Then
            If (CDbl(Text) > (Maximum)) Then
                Text = CType(Maximum, String)
            End If
            If (CDbl(Text) < (Minimum)) Then
                Text = CType(Minimum, String)
            End If
        Else
            Text = CType(Minimum, String)
        End If
        MyBase.OnTextChanged(e)
    End Sub

    Protected Overrides Sub OnHandleCreated(ByVal e As System.EventArgs)
        Minimum = 0
        MyBase.OnHandleCreated(e)
    End Sub

End Class
