Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports Consts_Variables
Imports FunctionClass

''' <summary>
''' Class 1 (一班) has the lectures 11 语文 (teacher 1, status 1), 12 数学 (teacher 2) and 13 英语
''' (teacher 3); class 2 has 21 数学 (teacher 2). Each test gives the week's shape, the weekly
''' counts, per-day maxima and lengths of the first lectures, and its own condition rows.
''' </summary>
Public Class CreateTableTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so the shared Consts values are saved here and
    ''' restored in Dispose after each test changes them.
    ''' </summary>
    Private ReadOnly workDays As Integer = Consts.intWorkDay, periods As Integer = Consts.intDayLectureNum

    Public Sub Dispose() Implements IDisposable.Dispose
        Consts.intWorkDay = workDays
        Consts.intDayLectureNum = periods
    End Sub

    ''' <summary>Runs GenerateLectureTable for class 1; gives its messages.</summary>
    Private Function Generate(days As Integer, dayPeriods As Integer, weekly As Integer(), dayMost As Integer(), lengths As Integer(),
                              table As Integer(,), ParamArray conditions As String()) As List(Of String)
        ' MakeDatabase rebuilds the file on every call, so a second Generate in the same test
        ' starts again from these seed rows plus its own conditions.
        MakeDatabase({"ClassTable 1 一班 一楼", "ClassTable 2 二班 二楼", "Teacher 1 1", "Teacher 2 2", "Teacher 3 2",
                      "TeacherClass 1 1", "TeacherClass 2 1", "TeacherClass 3 1", "TeacherClass 2 2",
                      "Lecture 11 语文 1 1", "Lecture 12 数学 2 1", "Lecture 13 英语 3 1", "Lecture 21 数学 2 2"}.Concat(conditions).ToArray())
        ' Entry i describes lecture 10 + i, so the first items of weekly, dayMost and lengths
        ' belong to 语文 (11). There are only three names, so at most three lectures can be passed.
        Dim counts(100), most(100), ids(100), blocks(100) As Integer
        Dim names(100) As String
        For i = 1 To weekly.Length
            counts(i) = weekly(i - 1)
            most(i) = dayMost(i - 1)
            blocks(i) = lengths(i - 1)
            ids(i) = 10 + i
            names(i) = {"语文", "数学", "英语"}(i - 1)
        Next
        ' Passing Nothing gives a fresh all-zero 7 by 14 table, in which no cell is preset.
        Dim maker As New CreateTable(If(table, New Integer(7, 14) {}), counts, most, names, ids, blocks)
        maker.ClassID = "1"
        maker.WorkDayNo = days
        maker.DayLecNo = dayPeriods
        ' Every MsgBox that the generation opens is closed and its text returned, so the tests can
        ' count and read the messages.
        Return WhileModal(AddressOf maker.GenerateLectureTable)
    End Function

    ''' <summary>The written timetable of class 1: a row a period, its cells a day each, apart by spaces.</summary>
    Private Function Written() As String()
        ' The page is read in code page 936, the encoding in which its Chinese text is written.
        Dim html = File.ReadAllText(Path.Combine(Application.StartupPath, "已生成的课表", "一班.html"), Encoding.GetEncoding(936))
        ' Each <tr> becomes one string made of its <td> contents joined by spaces, so a row lists
        ' a period across the days.
        Return Regex.Matches(html, "<tr>(.*?)</tr>").Cast(Of Match).Select(
            Function(row) String.Join(" ", Regex.Matches(row.Groups(1).Value, "<td>(.*?)</td>").Cast(Of Match).Select(Function(cell) cell.Groups(1).Value))).ToArray()
    End Function

    Private Function Booked(teacher As Integer) As List(Of Long)
        Return Query("Select TimeNumber from TeacherOccupy where TeacherID=@p0 order by TimeNumber", teacher)
    End Function

    <Fact>
    Public Sub WritesTheClassesTimetableAndBooksItsTeachers()
        Dim messages = Generate(Consts.intWorkDay, Consts.intDayLectureNum, {20, 20}, {4, 4}, {1, 1}, Nothing)
        Assert.Single(messages)
        Assert.Equal(Enumerable.Repeat("语文 语文 语文 语文 语文", 4).Concat(Enumerable.Repeat("数学 数学 数学 数学 数学", 4)), Written())
        ' The first four bookings are 101 to 104, then 201, matching the four rows of 语文 each day.
        ' As the later tests confirm, a time number reads as the day times 100 plus the period.
        Assert.Equal({101L, 102, 103, 104, 201}, Booked(1).Take(5))
        Assert.Equal(20, Booked(1).Count)
        Assert.Equal({105L, 106, 107, 108, 205}, Booked(2).Take(5))
        Assert.Equal(20, Booked(2).Count)
    End Sub

    <Fact>
    Public Sub EveryKindOfConditionHoldsAndOverlapsAreTold()
        ' There are 2 days of 3 periods. Teacher 1's status bars 101, teacher 3 must teach at 202,
        ' and 英语 is also fixed at 202. 数学 is barred from 102, and teacher 2 is busy at 201.
        Dim messages = Generate(2, 3, {2, 2, 2}, {1, 1, 1}, {1, 1, 1}, Nothing,
            "StatusTeacherCondition 1 101 不能上", "TeacherCondition 3 202 要求一定要上", "LectureTable 13 202 1",
            "LectureTable 12 102 -1", "TeacherOccupy 2 201 1")
        ' 数学 takes 101 because 语文 is barred there, and 语文 takes 201 because teacher 2 is busy. 英语
        ' sits at 202 and 数学 at 203.
        Assert.Equal({"数学 语文", "语文 英语", "英语 数学"}, Written())
        ' The one message is about the overlap: Tuesday's second period was already set by an
        ' earlier condition, the teacher's requirement for 英语.
        Assert.StartsWith("星期二的第2节课,曾经被上一个条件设定过." & vbCrLf & "上一个条件是直接通过教师的需求来安排课程" & vbCrLf & "该时段被设定为必须上 :英语", messages.Single())
    End Sub

    <Fact>
    Public Sub NoClassCellShowsAndBooksNobody()
        Dim table(7, 14) As Integer
        ' The table is indexed as (day, period), so this -1 marks day 1, period 2.
        table(1, 2) = -1
        Generate(2, 2, {2, 1}, {1, 1}, {1, 1}, table)
        ' The marked cell is written as 没课, and no teacher is booked for 102.
        Assert.Equal({"语文 语文", "没课 数学"}, Written())
        Assert.Equal({101L, 201}, Booked(1))
        Assert.Equal({202L}, Booked(2))
    End Sub

    <Fact>
    Public Sub TwoPeriodLecturesFillTwoFreePeriodsOfADayAndDayLecNoGivesTheRows()
        ' With 语文's length of 2, its two weekly lectures fill four periods of the single day, and
        ' 数学 fills the remaining two.
        Generate(1, 6, {2, 2}, {2, 2}, {2, 1}, Nothing)
        Assert.Equal({"语文", "语文", "语文", "语文", "数学", "数学"}, Written())
        ' 数学 is fixed at period 2, so 语文's two-period block can only fit at periods 3 and 4, which
        ' leaves period 1 for 英语.
        Generate(1, 4, {1, 1, 1}, {1, 1, 1}, {2, 1, 1}, Nothing, "LectureTable 12 102 1")
        Assert.Equal({"英语", "数学", "语文", "语文"}, Written())
    End Sub

    <Fact>
    Public Sub CountsHoldAndALastCellThatNothingFillsGivesThePartialTableAndTheNotice()
        ' There are 6 cells. 数学 allows one lecture a day, so it reaches only 2 of its 3. 语文 fills
        ' its 3, and the last cell stays as 没有安排.
        Dim messages = Generate(2, 3, {3, 3}, {2, 1}, {1, 1}, Nothing)
        Assert.Equal({"语文 语文", "语文 数学", "数学 没有安排"}, Written())
        Assert.StartsWith("课程表无法完全排出", messages.Last())
        ' When the table is incomplete, it is still written but no teacher time is booked.
        Assert.Empty(Booked(1))
    End Sub
End Class
