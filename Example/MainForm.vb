Imports DesignClass

''' <summary>
''' The libraries' caller: one of each DesignClass control, and a link that picks a class and
''' makes its timetable beside the exe, in 已生成的课表.
''' </summary>
Public Class MainForm
    Inherits Form

    ''' <summary>
    ''' Application.Run shows the form and keeps the message loop going until the form closes.
    ''' </summary>
    Public Shared Sub Main()
        Application.Run(New MainForm)
    End Sub

    Public Sub New()
        Text = "排课示例"
        ClientSize = New Size(360, 250)
        ' With the DateTime format, a click on the box opens a calendar just below it and writes
        ' the chosen date back into the box.
        Dim dateBox As New TextPro With {.Text = "yyyy-mm-dd", .Format = TextPro.FormStyle.DateTime}
        Dim numberBox As New TextPro With {.Format = TextPro.FormStyle.Number, .BorderStyle = TextPro.TextProStyle.FlatLine}
        ' A click opens a number dialog that starts from the link's text; a digit key sets the
        ' text only when the digit is not above intMaxnumber.
        Dim numberLink As New NumericLink With {.Text = "3", .intMaxnumber = 9}
        Dim upDown As New myNumericUpDown With {.Maximum = 20}
        ' Setting GetString to "1" stores the name 星期一 and the value 1; the combo does not show
        ' the name by itself, so ToString is copied into Text.
        Dim week As New WeekDay With {.GetString = "1"}
        week.Text = week.ToString()
        Dim check As New CheckPictureBox With {.Size = New Size(16, 16)}
        ' Initial takes the checked image first, then the unchecked one. Checked only swaps the
        ' picture, so the click handler toggles it here.
        check.Initial(Swatch(Color.Green), Swatch(Color.Gray))
        check.Checked = False
        AddHandler check.Click, Sub() check.Checked = Not check.Checked
        Dim makeLink As New LinkLabel With {.Text = "选择班级，生成课程表", .AutoSize = True}
        AddHandler makeLink.LinkClicked, AddressOf MakeTimetable
        Dim top As Integer = 10
        ' The controls are stacked 28 pixels apart, starting at y = 10, so the eighth control sits
        ' at y = 206.
        For Each control As Control In {dateBox, numberBox, New ControledTextBoxI, numberLink, upDown, week, check, makeLink}
            control.Location = New Point(20, top)
            Controls.Add(control)
            top += 28
        Next
    End Sub

    ''' <summary>
    ''' Builds a solid 16 by 16 bitmap of one colour, used as a check-box image.
    ''' </summary>
    Private Shared Function Swatch(color As Color) As Bitmap
        Swatch = New Bitmap(16, 16)
        Using paint = Graphics.FromImage(Swatch)
            paint.Clear(color)
        End Using
    End Function

    ''' <summary>
    ''' The day has five periods; each lecture of the chosen class is held five times a week, once
    ''' a day, and the first is a two-period lecture.
    ''' </summary>
    Private Sub MakeTimetable(sender As Object, e As LinkLabelLinkClickedEventArgs)
        Dim chooser As New SelectClass("")
        chooser.ShowDialog(Me)
        ' Cancelling the dialog leaves intReturnName as Nothing, so in that case no timetable is
        ' made.
        If chooser.intReturnName Is Nothing Then Exit Sub
        ' These arrays are used from index 1, and index 0 is left unused. A class with more than
        ' 100 lectures would run past their ends.
        Dim weekly(100), dayMost(100), ids(100), lengths(100) As Integer
        Dim names(100) As String
        Dim count As Integer = 0
        Dim database As New ADODB.Connection
        ' The database is the LectureTableForClass.mdb file next to the exe.
        database.ConnectionString = "DBQ=" & Application.StartupPath & "\LectureTableForClass.mdb;"
        database.Open()
        Dim lectures = database.Execute("Select LectureID,LectureName,ClassID from Lecture")
        Do Until lectures.EOF
            ' ClassID is compared as text against the chosen class's ID string, so each lecture
            ' row of every other class is skipped.
            If CStr(lectures.Fields("ClassID").Value) = chooser.intReturnValue Then
                count += 1
                ids(count) = lectures.Fields("LectureID").Value
                names(count) = lectures.Fields("LectureName").Value
                weekly(count) = 5
                dayMost(count) = 1
                ' Only the first matching lecture gets a two-period length; every later one lasts
                ' a single period.
                lengths(count) = If(count = 1, 2, 1)
            End If
            lectures.MoveNext()
        Loop
        database.Close()
        ' An all-zero table presets no cell; a -1 cell would mark a period with no class.
        Dim table(7, 14) As Integer
        Dim maker As New FunctionClass.CreateTable(table, weekly, dayMost, names, ids, lengths)
        maker.ClassID = chooser.intReturnValue
        ' DayLecNo sets how many period rows each day has, and so how many rows the written table
        ' has.
        maker.DayLecNo = 5
        maker.GenerateLectureTable()
    End Sub
End Class
