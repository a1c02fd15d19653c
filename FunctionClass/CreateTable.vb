' Builds one class's weekly timetable from a preset table and per-lecture counts, reading
' scheduling conditions from an Access database over ODBC and writing the result to an HTML file
' and to teacher-occupancy rows. GenerateLectureTable drives the run in three steps.
' InitialLectureTable marks each (day, period, lecture) as required, forbidden or open.
' OrderLecture sorts lectures by weekly count and renumbers table cells to sorted positions.
' CreateTable then fills open cells recursively, period by period across the days, while
' intNewLecture maps sorted positions back to the original indexes used by the status, name, ID
' and daily-limit arrays.
Imports System.IO
Imports System.Windows.Forms
Imports Consts_Variables.Consts

Public Class CreateTable
    ''' <summary>
    ''' Preset table indexed (day, period): positive values are lecture indexes, -1 is a period
    ''' shown as no class, and 0 is an open cell. It holds original indexes until OrderLecture
    ''' renumbers them to sorted positions, and after the constructor it is the caller's own array.
    ''' </summary>
    Dim intFirstTable(7, 14) As Integer
    Dim intLecture(100) As Integer
    Dim intLectureLength(100) As Integer
    ''' <summary>
    ''' Column 1 holds each lecture's weekly count sorted descending, and column 2 holds the
    ''' original index of the lecture at that sorted position; row 0 is never filled.
    ''' </summary>
    Dim intNewLecture(100, 2) As Integer
    Dim intDayLectureNumber(20) As Integer
    ''' <summary>
    ''' Counts finished tables; CreateTable stops working once this reaches CreatedTableNumber.
    ''' </summary>
    Dim intCreateTableNumber As Integer
    Dim strLectureName(100) As String
    Dim strConnection As String
    ''' <summary>
    ''' Per cell and original lecture index: 1 is required, -1 forbidden, and 0 or unset allowed;
    ''' only -1 blocks a placement.
    ''' </summary>
    Dim intLectureTableStatus(7, 14, 100)

    Dim mdbConnection As New ADODB.Connection
    Dim rs_Lecture As ADODB.Recordset
    Dim strClassID As String
    ''' <summary>
    ''' Read by ClassIDLiteral for every class-filtered query and for the output file's class name,
    ''' so it must be set before GenerateLectureTable.
    ''' </summary>
    Public Property ClassID() As String
        Get
            ClassID = strClassID
        End Get
        Set(ByVal Value As String)
            strClassID = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes intWorkDay, which is not a field of this class; every loop here uses it as
    ''' the number of days, that is, the table columns.
    ''' </summary>
    Public Property WorkDayNo() As Integer
        Get
            Return intWorkDay
        End Get
        Set(ByVal Value As Integer)
            intWorkDay = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes intDayLectureNum, the number of periods per day; the block overload of
    ''' CheckCondition uses it to keep multi-period lectures inside one day.
    ''' </summary>
    Public Property DayLecNo() As Integer
        Get
            Return intDayLectureNum
        End Get
        Set(ByVal Value As Integer)
            intDayLectureNum = Value
        End Set
    End Property

    ''' <summary>
    ''' Counts CreateTable visits; the code here only increments it.
    ''' </summary>
    Dim lngStepNumber As Int64
    Dim intLectureID(100) As Integer
    ''' <summary>
    ''' Accumulates conflict notes from WriteMinorityReport; InitialLectureTable shows it once.
    ''' </summary>
    Dim MinorityReport As String
    Public Sub New(ByVal InitialedTable As Integer(,), ByVal intLecture As Integer(), _
    ByVal intDayLectureNumber As Integer(), ByVal strLectureName As String(), ByVal LectureID As Integer(), ByVal LectureLength As Integer())

        ' Opens the Access file in the application folder through the ODBC driver; the connection
        ' serves every query until GenerateLectureTable closes it.
        strConnection = "Provider=MSDASQL.1;Persist Security Info=False;Extended Properties=""DBQ=" & Application.StartupPath & _
            "\LectureTableForClass.mdb;Driver={Driver do Microsoft Access (*.mdb)};DriverId=25;FIL=MS Access;FILEDSN=C:\Program Files" & _
            "\Common Files\ODBC\Data Sources\Lecture.dsn;MaxBufferSize=2048;MaxScanRows=8;PageTimeout=5;SafeTransactions=0;Threads=3;" & _
            "UID=admin;UserCommitSync=Yes;"""
        mdbConnection.ConnectionString = strConnection
        mdbConnection.Open()

        ' The arrays are stored by reference, so the caller's arrays are read and, for the table
        ' and the lengths, changed in place. Index 0 is skipped everywhere, and lectures are
        ' numbered from 1.
        Me.intLecture = intLecture
        Me.intDayLectureNumber = intDayLectureNumber
        Me.strLectureName = strLectureName
        intFirstTable = InitialedTable
        intLectureID = LectureID

        Me.intLectureLength = LectureLength
    End Sub

    Public Sub GenerateLectureTable()
        ' Order matters: InitialLectureTable writes original lecture indexes into intFirstTable,
        ' OrderLecture then renumbers them, and only after that can CreateTable compare cells with
        ' sorted positions.
        InitialLectureTable()
        OrderLecture(intLecture)
        Call CreateTable(intFirstTable, 1, 1)
        ' Once closed here, a second call on the same instance would query a closed connection.
        mdbConnection.Close()
    End Sub

    Private Sub InitialLectureTable()
        Dim intWorkdayID, intLectureNo, intLectureIndex As Integer
        Dim strSQLStatement As String
        ' Three sources are read in turn for each lecture: teacher-status conditions, then the
        ' teacher's own conditions, then stored LectureTable statuses. Each one overwrites the
        ' cell statuses of the one before, so the later source wins.
        For intLectureIndex = 1 To UBound(intLecture)
            strSQLStatement = "Select c.LectureID,b.TimeNumber,b.Condition from Teacher a,StatusTeacherCondition b,Lecture c,TeacherClass d where"
            strSQLStatement &= " a.Teacher_Status=b.StatusID and a.TeacherID=c.TeacherID and"
            strSQLStatement &= " a.TeacherID=d.TeacherID and d.ClassID=" & ClassIDLiteral() & " and c.LectureID=" & _
            Me.intLectureID(intLectureIndex)
            rs_Lecture = mdbConnection.Execute(strSQLStatement)
            Do While rs_Lecture.EOF = False
                ' TimeNumber packs day and period as day*100+period; 305 gives day 3, period 5.
                intWorkdayID = rs_Lecture.Fields("TimeNumber").Value \ 100
                intLectureNo = rs_Lecture.Fields("TimeNumber").Value Mod 100

                If rs_Lecture.Fields("Condition").Value = "要求一定要上" Then       '课程必须在此一时间上课
                    intLectureTableStatus(intWorkdayID, intLectureNo, intLectureIndex) = 1
                    ' A required time also presets the cell with the original lecture index, which
                    ' OrderLecture later renumbers.
                    intFirstTable(intWorkdayID, intLectureNo) = intLectureIndex
                Else                                                                   '课程不能在此时间上课
                    intLectureTableStatus(intWorkdayID, intLectureNo, intLectureIndex) = -1
                End If
                rs_Lecture.MoveNext()
            Loop
            rs_Lecture = mdbConnection.Execute("Select a.LectureID,b.TimeNumber,b.DetailCondition from Lecture a,TeacherCondition b where ClassID=" & _
                ClassIDLiteral() & " and a.LectureID=" & Me.intLectureID(intLectureIndex) & " and a.TeacherID=b.TeacherID")
            Do While rs_Lecture.EOF = False                                         '一个老师交待必须的上课条件
                intWorkdayID = rs_Lecture.Fields(1).Value \ 100
                intLectureNo = rs_Lecture.Fields(1).Value Mod 100
                ' An already preset cell is about to be overwritten, so the earlier setting is
                ' recorded; the 1 selects the teacher-status wording in the report.
                If intFirstTable(intWorkdayID, intLectureNo) > 0 Then
                    WriteMinorityReport(1, intWorkdayID, intLectureNo, intFirstTable(intWorkdayID, intLectureNo))
                End If
                If rs_Lecture.Fields(2).Value = "要求一定要上" Then       '课程必须在此一时间上课
                    intLectureTableStatus(intWorkdayID, intLectureNo, intLectureIndex) = 1
                    intFirstTable(intWorkdayID, intLectureNo) = intLectureIndex
                Else                                                                   '课程不能在此时间上课
                    intLectureTableStatus(intWorkdayID, intLectureNo, intLectureIndex) = -1
                End If
                rs_Lecture.MoveNext()
            Loop
            rs_Lecture = Nothing
            rs_Lecture = mdbConnection.Execute("Select * from LectureTable where LectureID=" & Me.intLectureID(intLectureIndex))     '上课时间有冲突的直接设为“不能上”
            Do While rs_Lecture.EOF = False
                intWorkdayID = rs_Lecture.Fields("TimeNumber").Value \ 100
                intLectureNo = rs_Lecture.Fields("TimeNumber").Value Mod 100
                ' Same note with wording 2, for a cell that one of the two earlier sources had
                ' set.
                If intFirstTable(intWorkdayID, intLectureNo) > 0 Then
                    WriteMinorityReport(2, intWorkdayID, intLectureNo, intFirstTable(intWorkdayID, intLectureNo))
                End If
                ' Only -1 and 1 are kept; any other stored value resets the status to 0, undoing a
                ' -1 set by the earlier sources.
                If rs_Lecture.Fields("LectureStatus").Value = -1 Or rs_Lecture.Fields("LectureStatus").Value = 1 Then
                    intLectureTableStatus(intWorkdayID, intLectureNo, intLectureIndex) = rs_Lecture.Fields("LectureStatus").Value
                    If rs_Lecture.Fields("LectureStatus").Value = 1 Then
                        intFirstTable(intWorkdayID, intLectureNo) = intLectureIndex
                    End If
                Else
                    intLectureTableStatus(intWorkdayID, intLectureNo, intLectureIndex) = 0
                End If
                rs_Lecture.MoveNext()
            Loop
            rs_Lecture = Nothing
        Next
        ' Runs once after the loop, so occupancy wins over every other source: any time at which a
        ' lecture's teacher is booked, as in the rows DealWithTeacherOccupy inserts, becomes
        ' forbidden.
        strSQLStatement = "Select b.LectureID,a.Occupied,a.TimeNumber from TeacherOccupy a,Lecture b where a.Occupied=1"
        strSQLStatement &= " and a.TeacherID = b.TeacherID"
        rs_Lecture = mdbConnection.Execute(strSQLStatement)
        Do Until rs_Lecture.EOF = True
            intWorkdayID = rs_Lecture.Fields("TimeNumber").Value \ 100
            intLectureNo = rs_Lecture.Fields("TimeNumber").Value Mod 100
            If rs_Lecture.Fields("Occupied").Value = 1 Then
                ' Scans the ID array for the lecture's index; only the first matching index is
                ' marked.
                For intLectureIndex = 1 To 100
                    If Me.intLectureID(intLectureIndex) = rs_Lecture.Fields("LectureID").Value Then
                        intLectureTableStatus(intWorkdayID, intLectureNo, intLectureIndex) = -1
                        Exit For
                    End If
                Next
            End If
            rs_Lecture.MoveNext()
        Loop
        ' Appends the priority explanation and shows the whole report, even when no conflict was
        ' recorded.
        MinorityReport = MinorityReport & "条件的优先级次序,是以教师被其他班级占用与基本条件为最高,其次是考虑针对某个教师的条件,再次则是考虑某类状态老师的条件."
        MsgBox(MinorityReport)
    End Sub

    ''' <summary>
    ''' Visits cells day by day within a period. Once intI passes the last day, it wraps to day 1 of
    ''' the next period. Only the first complete table is shown and saved, because
    ''' intCreateTableNumber stops all further work once it reaches CreatedTableNumber (1).
    ''' </summary>
    Private Sub CreateTable(ByVal TempTable, ByVal intI, ByVal intJ)
        If intCreateTableNumber < CreatedTableNumber Then
            ' Completion test: one day past the last day, in the last period. With 5 days and 8
            ' periods, a call at (6, 8) shows and saves the table, while a call at (6, 3) instead
            ' wraps to (1, 4).
            If intI = intWorkDay + 1 And intJ = intDayLectureNum Then
                intCreateTableNumber += 1
                DisplayTable(TempTable)
                DealWithTeacherOccupy(TempTable)
                Exit Sub
            ElseIf intI = intWorkDay + 1 Then
                intJ += 1
                intI = 1
            End If
            lngStepNumber += 1
            '--------------------------如果已经有课的上，直接找下一个课--------------------------------
            If TempTable(intI, intJ) = -1 Then             '上课情况已经定死，我们转到下一节课
                CreateTable(TempTable, intI + 1, intJ)
            End If
            '------------------------如果这课还没有定，那么我们把所有的课列入上课-------------------
            If TempTable(intI, intJ) = 0 Then
                Dim intK As Integer
                ' intK is a sorted position, so lectures with more weekly periods are tried first.
                ' Each one that passes the checks is written into the cell, and the search
                ' recurses from the next day.
                For intK = 1 To UBound(intLecture)
                    DealWithTableConition(TempTable, intI, intJ, intK, intLectureLength(intK))
                Next
            Else
                ' A preset cell is kept as it is, and the search moves on to the next day.
                CreateTable(TempTable, intI + 1, intJ)
            End If
            ' Reached when the cells after this one were walked without producing a table. At the
            ' last cell the partly filled table is saved anyway and the user is told to drop
            ' conditions; elsewhere the walk continues, with this cell left as it is.
            If intCreateTableNumber < CreatedTableNumber Then
                If intI = intWorkDay And intJ = intDayLectureNum Then
                    intCreateTableNumber += 1
                    DisplayTable(TempTable)
                    MsgBox("课程表无法完全排出，可能是因为课程表的条件太过苛刻。程序无法指出到底什么条件影响着这最后结果，请您删除一些条件然后再试一次。谢谢!", , "系统通知")
                Else
                    CreateTable(TempTable, intI + 1, intJ)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Receives intLecture, so intWeekCount(i) is lecture i's weekly count.
    ''' </summary>
    Private Sub OrderLecture(ByVal intWeekCount() As Integer)
        Dim intI, intJ, intK As Integer
        Dim intX, intY As Integer
        For intI = 1 To UBound(intLecture)
            intNewLecture(intI, 1) = intWeekCount(intI)
            intNewLecture(intI, 2) = intI
        Next
        ' Exchange sort, descending by weekly count. intLectureLength is swapped alongside, so
        ' from here on it is indexed by sorted position, while column 2 keeps the original index.
        ' Counts 2, 4, 3 end as 4, 3, 2, with original indexes 2, 3, 1.
        For intI = 1 To UBound(intLecture) - 1
            For intJ = intI + 1 To UBound(intLecture)
                If intNewLecture(intI, 1) < intNewLecture(intJ, 1) Then
                    intX = intNewLecture(intI, 1)
                    intNewLecture(intI, 1) = intNewLecture(intJ, 1)
                    intNewLecture(intJ, 1) = intX
                    intY = intLectureLength(intI)
                    intLectureLength(intI) = intLectureLength(intJ)
                    intLectureLength(intJ) = intY
                    intK = intNewLecture(intI, 2)
                    intNewLecture(intI, 2) = intNewLecture(intJ, 2)
                    intNewLecture(intJ, 2) = intK
                End If
            Next
        Next
        ' Renumbers preset lecture cells to sorted positions and leaves -1 and 0 alone. In the
        ' example above, a cell holding lecture 1 becomes 3.
        For intI = 1 To intWorkDay
            For intJ = 1 To intDayLectureNum
                If intFirstTable(intI, intJ) > 0 Then
                    intFirstTable(intI, intJ) = GetNewLecNo(intFirstTable(intI, intJ))
                End If
            Next
        Next
    End Sub


    ''' <summary>
    ''' Linear search for the sorted position whose original index is intK; the last match wins, and
    ''' 0 is returned when none matches.
    ''' </summary>
    Private Function GetNewLecNo(ByVal intK As Integer) As Integer
        Dim intI As Integer
        For intI = 1 To UBound(intLecture)
            If intNewLecture(intI, 2) = intK Then
                GetNewLecNo = intI
            End If
        Next
    End Function

    ''' <summary>
    ''' Arrays are reference types, so these writes change the caller's table directly. A
    ''' multi-period lecture fills intLectureLength consecutive free periods of the same day.
    ''' </summary>
    Private Sub DealWithTableConition(ByVal Temptable(,) As Integer, ByVal intI As Integer, ByVal intJ As Integer, ByVal intK As Integer, ByVal intLectureLength As Integer)
        Dim intM As Integer
        If intLectureLength > 1 Then
            If CheckCondition(Temptable, intI, intJ, intK, intLectureLength) Then
                ' A length-2 lecture placed at (3, 4) fills (3, 4) and (3, 5); when the walk later
                ' reaches (3, 5), it finds the cell filled and moves past it.
                For intM = intJ To intJ + intLectureLength - 1
                    Temptable(intI, intM) = intK
                Next
                CreateTable(Temptable, intI + 1, intJ)
            End If
        Else
            If CheckCondition(Temptable, intI, intJ, intK) Then         '检查条件
                Temptable(intI, intJ) = intK
                CreateTable(Temptable, intI + 1, intJ)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks run in order and stop at the first failure: the cell must not be forbidden for this
    ''' lecture, then the daily limit, then the weekly limit.
    ''' </summary>
    Private Function CheckCondition(ByVal temptable(,) As Integer, ByVal intI As Integer, ByVal intJ As Integer, ByVal intK As Integer) As Boolean
        Dim Flag As Boolean = True
        If DealWithLectureTableCellCondition(intI, intJ, intK) = False Then 'Flag为假，表示此课不宜上此一时段
            Flag = False
        ElseIf DealwithDayNumberCondition(temptable, intI, intJ, intK) = False Then
            Flag = False
        ElseIf DealwithLectureNumberCondition(temptable, intI, intJ, intK) = False Then
            Flag = False
        End If
        Return Flag
    End Function

    ''' <summary>
    ''' Parameters are untyped, so comparisons here are late-bound. A block must end inside the day:
    ''' with 8 periods, length 2 fits from period 7 but not from period 8. Each covered cell must
    ''' also be empty and not forbidden, and Exit Function returns the default False.
    ''' </summary>
    Private Function CheckCondition(ByVal TempTable, ByVal intI, ByVal intJ, ByVal intK, ByVal intLectureLength) As Boolean
        Dim intN As Integer
        Dim Flag As Boolean = True
        If intJ + intLectureLength - 1 > intDayLectureNum Then
            Flag = False
            Exit Function
        End If
        For intN = intJ To intJ + intLectureLength - 1
            If DealWithLectureTableCellCondition(intI, intN, intK) = False Or TempTable(intI, intN) <> 0 Then
                Flag = False
                Exit Function
            End If
        Next
        If DealwithDayNumberCondition(TempTable, intI, intJ, intK, intLectureLength) = False Then
            Flag = False
        ElseIf DealwithLectureNumberCondition(TempTable, intI, intJ, intK, intLectureLength) = False Then
            Flag = False
        End If
        Return Flag
    End Function

    Private Function DealWithLectureTableCellCondition(ByVal intI As Integer, ByVal intJ As Integer, ByVal intK As Integer) As Boolean
        ' Cells hold sorted positions but statuses are stored by original index, so the position
        ' is converted first; 1 and 0 both allow the placement.
        intK = intNewLecture(intK, 2)
        If intLectureTableStatus(intI, intJ, intK) <> -1 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' intLecture here is the current period and hides the field. The lecture's cells in the day's
    ''' earlier periods, already visited because the walk goes period by period, are counted against
    ''' the daily limit of the original lecture.
    ''' </summary>
    Private Function DealwithDayNumberCondition(ByVal TempTable(,) As Integer, ByVal intDay As Integer, ByVal intLecture As Integer, ByVal intLectureKind As Integer) As Boolean                       'True 表示此节课在此一天上课的节数不到你所要求的范围中，允许继续.
        Dim intI, intCount As Integer
        intCount = 0
        For intI = 1 To intLecture - 1
            If TempTable(intDay, intI) = intLectureKind Then
                intCount += 1
            End If
        Next
        If intCount >= intDayLectureNumber(intNewLecture(intLectureKind, 2)) Then
            Return False
        Else
            Return True
        End If
    End Function

    Private Function DealwithDayNumberCondition(ByVal TempTable(,) As Integer, ByVal intDay As Integer, ByVal intLecture As Integer, ByVal intLectureKind As Integer, ByVal intLectureLength As Integer) As Boolean                       'True 表示此节课在此一天上课的节数不到你所要求的范围中，允许继续.
        Dim intI, intCount As Integer
        intCount = 0
        For intI = 1 To intLecture - 1
            If TempTable(intDay, intI) = intLectureKind Then
                intCount += 1
            End If
        Next
        ' Cells become blocks by dividing by the length, and CInt rounds the result: 4 cells of a
        ' 2-period lecture are 2 blocks, and 3 cells also round to 2.
        If CInt(intCount / intLectureLength) >= intDayLectureNumber(intNewLecture(intLectureKind, 2)) Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Counts the lecture's cells over the whole table against its weekly count in column 1; a
    ''' weekly count of 3 with 3 cells already placed rejects a fourth.
    ''' </summary>
    Private Function DealwithLectureNumberCondition(ByVal temptable(,) As Integer, ByVal intI As Integer, ByVal intJ As Integer, ByVal intK As Integer) As Boolean
        Dim intL, intM, intX As Integer
        intX = 0
        For intL = 1 To intWorkDay
            For intM = 1 To intDayLectureNum
                If temptable(intL, intM) = intK Then
                    intX += 1
                End If
            Next
        Next
        If intX >= intNewLecture(intK, 1) Then
            Return False
        Else
            Return True
        End If
    End Function

    Private Function DealwithLectureNumberCondition(ByVal temptable(,) As Integer, ByVal intI As Integer, ByVal intJ As Integer, ByVal intK As Integer, ByVal intLectureLength As Integer) As Boolean
        Dim intL, intM, intX As Integer
        intX = 0
        For intL = 1 To intWorkDay
            For intM = 1 To intDayLectureNum
                If temptable(intL, intM) = intK Then
                    intX += 1
                End If
            Next
        Next
        ' Same check in blocks: with a weekly count of 2 and length 2, placement is rejected once
        ' 4 cells are filled.
        If CInt(intX / intLectureLength) >= intNewLecture(intK, 1) Then
            Return False
        Else
            Return True
        End If
    End Function



    Private Sub DisplayTable(ByVal TempTable(,) As Integer)
        Dim strClassName As String
        Dim intI, intJ As Integer
        Dim strCellText, strHtml As String
        Dim bytHtml() As Byte
        Dim objStream As FileStream
        ' The class name becomes both the header text and the file name.
        rs_Lecture = mdbConnection.Execute("Select ClassName from ClassTable where ClassID=" & ClassIDLiteral())
        strClassName = rs_Lecture.Fields("ClassName").Value
        rs_Lecture = Nothing
        ' The header row spans one column per day; each following row is one period, with the days
        ' across.
        strHtml = "<table border=1><tr align=center><td colSpan=" & intWorkDay & " bgcolor=""#0080C0""><font color=white>" & strClassName & "课程表</font></td></tr>"              '表的第一行表现为该课程表是关于哪一个班级
        For intJ = 1 To intDayLectureNum
            strHtml = strHtml & "<tr>"
            For intI = 1 To intWorkDay
                If TempTable(intI, intJ) = -1 Then
                    strHtml = strHtml & "<td>" & "没课" & "</td>"
                Else
                    ' Cells hold sorted positions, which are mapped back to the original index to
                    ' get the name. A 0 cell reads intNewLecture(0, 2), which OrderLecture never
                    ' sets, so it shows the name at index 0, or the not-arranged text when that
                    ' name is empty.
                    strCellText = strLectureName(intNewLecture(TempTable(intI, intJ), 2))
                    If strCellText = "" Then
                        strCellText = "没有安排"
                    End If
                    strHtml = strHtml & "<td>" & strCellText & "</td>"
                End If
            Next
            strHtml = strHtml & "</tr>" & vbCrLf
        Next
        strHtml = strHtml & "</table>"
        ' CreateDirectory does nothing if the folder already exists; an existing file of the same
        ' name is emptied and rewritten.
        Directory.CreateDirectory(Application.StartupPath & "\已生成的课表")
        If File.Exists(Application.StartupPath & "\已生成的课表\" & strClassName & ".html") = True Then
            objStream = File.Open(Application.StartupPath & "\已生成的课表\" & strClassName & ".html", FileMode.Truncate)
        Else
            objStream = File.Open(Application.StartupPath & "\已生成的课表\" & strClassName & ".html", FileMode.Create)
        End If
        ' Code page 936 is the Simplified Chinese GBK encoding, matching the Chinese text in the
        ' page.
        bytHtml = System.Text.Encoding.GetEncoding(936).GetBytes(strHtml)
        objStream.Write(bytHtml, 0, bytHtml.Length)
        objStream.Close()
    End Sub

    Private Sub DealWithTeacherOccupy(ByVal TempTable(,) As Integer)          '将每一个教师的空余时间在数据库中排定
        Dim intI, intJ As Integer
        Dim strTemp As String
        Dim intTempLectureID As Integer
        For intJ = 1 To intDayLectureNum
            For intI = 1 To intWorkDay
                If TempTable(intI, intJ) = -1 Then Continue For
                ' Maps the cell to its original index and then to the database lecture ID; the
                ' insert copies that lecture's teacher.
                intTempLectureID = intLectureID(intNewLecture(TempTable(intI, intJ), 2))
                strTemp = "Insert Into TeacherOccupy (TeacherID,TimeNumber,Occupied) "
                ' Uses the same day*100+period packing that InitialLectureTable reads, so day 2,
                ' period 3 is stored as 203. These rows make the teacher forbidden at those times
                ' on later runs.
                strTemp &= "Select TeacherID,'" & 100 * intI + intJ & "','1' from Lecture where LectureID=" & intTempLectureID
                rs_Lecture = mdbConnection.Execute(strTemp)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Maps day numbers 1 to 7 to weekday labels for the report; any other number returns Nothing.
    ''' </summary>
    Private Function WeekDayReturn(ByVal intI As Integer) As String
        Dim strTemp As String
        Select Case intI
            Case 1
                strTemp = "星期一"
            Case 2
                strTemp = "星期二"
            Case 3
                strTemp = "星期三"
            Case 4
                strTemp = "星期四"
            Case 5
                strTemp = "星期五"
            Case 6
                strTemp = "星期六"
            Case 7
                strTemp = "星期七"
        End Select
        Return strTemp
    End Function

    ''' <summary>
    ''' intI chooses which earlier source the note names: 1 for teacher-status conditions, otherwise
    ''' a teacher's own conditions. intK is the original lecture index now in the cell and is used
    ''' to look up its name. Each call adds three lines to MinorityReport.
    ''' </summary>
    Private Sub WriteMinorityReport(ByVal intI As Integer, ByVal intM As Integer, ByVal intN As Integer, ByVal intK As Integer)
        Dim Temp As ADODB.Recordset, TempString As String
        If intI = 1 Then
            TempString = "上一个条件是通过分析教师状态来决定某一类型的老师的上课需求."
        Else
            TempString = "上一个条件是直接通过教师的需求来安排课程"
        End If
        Temp = mdbConnection.Execute("Select LectureName from Lecture where LectureID=" & intLectureID(intK))
        MinorityReport &= WeekDayReturn(intM) & "的第" & intN & "节课,曾经被上一个条件设定过." & vbCrLf
        MinorityReport &= TempString & vbCrLf
        MinorityReport = MinorityReport + "该时段被设定为必须上 :" + Temp.Fields(0).Value + vbCrLf
        Temp = Nothing
    End Sub

    Private Function ClassIDLiteral() As String
        ' Val reads the leading number, Str formats it with a leading space for non-negative
        ' values, and Trim drops that space. "7" gives "7", "12ab" gives "12", and text with no
        ' leading digits gives "0", so class-filtered queries get a plain number.
        Return Trim(Str(Val(strClassID)))
    End Function

End Class
