Imports DesignClass

Public Class SelectClassTests
    Private Sub MakeClasses()
        ' This clears class 3's TipsForClass, so the list is built over a NULL column.
        MakeDatabase("ClassTable 3 一班 一楼", "ClassTable 5 二班 二楼")
        Query("Update ClassTable set TipsForClass=NULL where ClassID=@p0", 3)
    End Sub

    <Fact>
    Public Sub ListsTheClassesAndConfirmReturnsTheChosenOne()
        MakeClasses()
        ' The dialog is seeded with ID "9", which is what comes back when nothing is picked.
        Dim dialog As New SelectClass("9")
        Dim listed As String() = Nothing
        WhileModal(Sub() dialog.ShowDialog(),
                   Sub(form)
                       Dim combo = Find(Of ComboBox)(form, "ComboBox1")
                       listed = combo.Items.Cast(Of Object).Select(Function(item) item.ToString()).ToArray()
                       ' The dialog opens with the first class selected.
                       Assert.Equal(0, combo.SelectedIndex)
                       combo.SelectedIndex = 1
                       ' LinkLabel1 confirms, returning the selected class's ID, name and third
                       ' column.
                       Click(Find(Of LinkLabel)(form, "LinkLabel1"))
                   End Sub)
        Assert.Equal({"一班", "二班"}, listed)
        Assert.Equal({"5", "二班", "二楼"}, {dialog.intReturnValue, dialog.intReturnName, dialog.intReturnInfo})
    End Sub

    <Fact>
    Public Sub CancelAndConfirmWithNoClassKeepTheSeededID()
        MakeClasses()
        Dim dialog As New SelectClass("9")
        ' LinkLabel2 cancels: the seeded ID is kept and the name stays Nothing, which is what
        ' MainForm checks for.
        WhileModal(Sub() dialog.ShowDialog(), Sub(form) Click(Find(Of LinkLabel)(form, "LinkLabel2")))
        Assert.Equal("9", dialog.intReturnValue)
        Assert.Null(dialog.intReturnName)
        ' Called with no rows, this leaves ClassTable empty, so confirming has nothing to return.
        MakeDatabase()
        dialog = New SelectClass("9")
        WhileModal(Sub() dialog.ShowDialog(), Sub(form) Click(Find(Of LinkLabel)(form, "LinkLabel1")))
        Assert.Equal("9", dialog.intReturnValue)
    End Sub
End Class

Public Class TextProTests
    <Fact>
    Public Sub NumberFormatTurnsOnTheDigitOnlyStyle()
        Dim box As New TextPro
        ' An index of -16 reads the window style, and &H2000 is the Win32 style that lets an edit
        ' box take digits only.
        Assert.Equal(0, TextPro.GetWindowLong(box.Handle, -16) And &H2000)
        box.Format = TextPro.FormStyle.Number
        Assert.Equal(&H2000, TextPro.GetWindowLong(box.Handle, -16) And &H2000)
    End Sub

    <Fact>
    Public Sub DateTimeFormatOpensTheCalendarAndTakesTheChosenDate()
        Dim box As New TextPro With {.Text = "yyyy-mm-dd", .Format = TextPro.FormStyle.DateTime}
        Using form = OnAForm(box)
            Click(box)
            Dim calendar = form.Controls.OfType(Of MonthCalendar).Single()
            Assert.True(calendar.Visible)
            ' The calendar is added to the box's form and placed right at the box's bottom edge.
            Assert.Equal(box.Bottom, calendar.Top)
            Click(calendar)
            ' Clicking the calendar writes its selected date into the box and hides the calendar
            ' again.
            Assert.Equal(calendar.SelectionStart, CDate(box.Text))
            Assert.False(calendar.Visible)
            box.Text = ""
            Click(box)
            Assert.True(calendar.Visible)
            ' When the box is empty, the calendar opens on today's date.
            Assert.Equal(Today, calendar.SelectionStart.Date)
        End Using
    End Sub

    <Fact>
    Public Sub PlainBoxSelectsAllOnAClick()
        Dim box As New TextPro With {.Text = "一二三"}
        Using form = OnAForm(box)
            box.SelectionLength = 0
            Click(box)
            ' A click selects all three characters.
            Assert.Equal(3, box.SelectionLength)
        End Using
    End Sub
End Class

Public Class ControledTextBoxITests
    <Fact>
    Public Sub HasTheDigitOnlyStyleAndTxtValueMendsZeroAndEmpty()
        Dim box As New ControledTextBoxI With {.Text = "0"}
        ' This GetWindowLong takes the handle as an Int32.
        Assert.Equal(&H2000, ControledTextBoxI.GetWindowLong(box.Handle.ToInt32, -16) And &H2000)
        Dim value As Integer
        ' A text of "0" is changed to 1 and shown in one MsgBox; an empty text also gives 1.
        Dim messages = WhileModal(Sub() value = box.txtValue())
        Assert.Equal({1, 1}, {value, messages.Count})
        box.Text = ""
        Assert.Equal(1, box.txtValue())
        box.Text = "7"
        Assert.Equal(7, box.txtValue())
    End Sub
End Class

Public Class SetTheNumberTests
    ''' <summary>Opens SetTheNumber(3, 9, 0), types 7, and leaves by the link named.</summary>
    Private Function EditThenLeave(link As String, ByRef limits As String) As Object
        ' The arguments are the starting value 3, the maximum 9 and the minimum 0, as the limits
        ' label shows.
        Dim dialog As New SetTheNumber(3, 9, 0)
        Dim shown As String = Nothing
        WhileModal(Sub() dialog.ShowDialog(),
                   Sub(form)
                       shown = Find(Of Label)(form, "Label2").Text
                       Find(Of myNumericUpDown)(form, "NumericUpDown1").Text = "7"
                       Click(Find(Of LinkLabel)(form, link))
                   End Sub)
        limits = shown
        ' The value is returned as text, so the tests compare it with "7" and "3".
        Return dialog.intReturnValue()
    End Function

    <Fact>
    Public Sub ShowsTheLimitsAndConfirmKeepsTheEdit()
        Dim limits As String = Nothing
        Assert.Equal("7", EditThenLeave("LinkLabel1", limits))
        Assert.Equal("最大值为9,最小值为0", limits)
    End Sub

    <Fact>
    Public Sub CancelRestoresTheStartingValue()
        ' Cancelling throws away the typed 7 and gives back the starting value 3.
        Assert.Equal("3", EditThenLeave("LinkLabel2", Nothing))
    End Sub
End Class

Public Class NumericLinkTests
    <Fact>
    Public Sub TakesTheDialogsValueOnAClickAndADigitKeyWithinTheMaximum()
        Dim link As New NumericLink With {.Text = "3", .intMaxnumber = 4}
        Using form = OnAForm(link)
            WhileModal(Sub() Click(link),
                       Sub(dialog)
                           ' The dialog starts from the link's current text.
                           Assert.Equal("3", Find(Of myNumericUpDown)(dialog, "NumericUpDown1").Text)
                           Find(Of myNumericUpDown)(dialog, "NumericUpDown1").Text = "2"
                           Click(Find(Of LinkLabel)(dialog, "LinkLabel1"))
                       End Sub)
            Assert.Equal(2, link.Value())
            ' 4 is not above intMaxnumber 4, so it is taken; 7 is above it, so the text stays 4.
            KeyUp(link, Keys.D4)
            Assert.Equal("4", link.Text)
            KeyUp(link, Keys.NumPad7)
            Assert.Equal("4", link.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ValueOfTextThatIsNotANumberIsZeroWithAMessage()
        ' Text that is not a number gives 0 and shows one MsgBox.
        Dim link As New NumericLink With {.Text = "三"}
        Dim value As Integer = -1
        Assert.Single(WhileModal(Sub() value = link.Value()))
        Assert.Equal(0, value)
    End Sub
End Class

Public Class SmallControlTests
    <Fact>
    Public Sub MyNumericUpDownHoldsTypedTextToItsRange()
        Dim upDown As New myNumericUpDown With {.Maximum = 20, .Minimum = 2}
        Dim told As String = Nothing
        AddHandler upDown.TextChanged, Sub() told = upDown.Text
        ' Typed text is held to the range: 25 becomes 20 and 1 becomes 2, while text that is not a
        ' number keeps the last value. TextChanged reports the text after this adjustment.
        upDown.Text = "25"
        Assert.Equal("20", upDown.Text)
        upDown.Text = "1"
        Assert.Equal("2", upDown.Text)
        upDown.Text = "abc"
        Assert.Equal("2", upDown.Text)
        Assert.Equal("2", told)
    End Sub

    <Fact>
    Public Sub CheckPictureBoxShowsTheMatchingImage()
        Dim checkedImage As New Bitmap(1, 1), uncheckedImage As New Bitmap(1, 1)
        Dim box As New CheckPictureBox
        ' Initial takes the checked image first, then the unchecked one, and Checked then swaps
        ' between them.
        box.Initial(checkedImage, uncheckedImage)
        box.Checked = True
        Assert.Same(checkedImage, box.Image)
        box.Checked = False
        Assert.Same(uncheckedImage, box.Image)
    End Sub

    <Fact>
    Public Sub WeekDayGivesTheDaysNameAndNumber()
        ' "3" gives the name 星期三 and the value 3.
        Dim day As New WeekDay With {.GetString = "3"}
        Assert.Equal("星期三", day.ToString())
        Assert.Equal(3, day.GetValue)
    End Sub
End Class
