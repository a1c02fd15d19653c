Imports System.IO
Imports System.Reflection
Imports Mono.Data.Sqlite

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: the database beside the exe, the modal forms that a job opens, and the
''' mouse and keys that a user would use.
''' </summary>
Module Support
    Public ReadOnly DatabasePath As String = Path.Combine(Application.StartupPath, "LectureTableForClass.mdb")

    ''' <summary>Makes the database anew from the schema; a row is its table's name, then its values, apart by spaces.</summary>
    Public Sub MakeDatabase(ParamArray rows As String())
        File.Delete(DatabasePath)
        Using db As New SqliteConnection("Data Source=" & DatabasePath)
            db.Open()
            Using command As New SqliteCommand(File.ReadAllText(Path.Combine(Application.StartupPath, "schema.sql")), db)
                command.ExecuteNonQuery()
            End Using
            For Each row In rows.Select(Function(line) line.Split(" "c))
                Dim names = Enumerable.Range(1, row.Length - 1).Select(Function(i) "@p" & i)
                Using command As New SqliteCommand("INSERT INTO " & row(0) & " VALUES (" & String.Join(",", names) & ")", db)
                    For i = 1 To row.Length - 1
                        command.Parameters.AddWithValue("@p" & i, row(i))
                    Next
                    command.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub

    ''' <summary>The first column of what the query gives, one value a row.</summary>
    Public Function Query(sql As String, ParamArray values As Object()) As List(Of Long)
        Dim found As New List(Of Long)
        Using db As New SqliteConnection("Data Source=" & DatabasePath)
            db.Open()
            Using command As New SqliteCommand(sql, db)
                For i = 0 To values.Length - 1
                    command.Parameters.AddWithValue("@p" & i, values(i))
                Next
                Using reader = command.ExecuteReader()
                    Do While reader.Read()
                        found.Add(reader.GetInt64(0))
                    Loop
                End Using
            End Using
        End Using
        Return found
    End Function

    ''' <summary>
    ''' Runs job on this thread; each form that it opens and waits on (a dialog or a MsgBox) is
    ''' handed to answer, which must close it. A MsgBox is closed here, and its text kept: gives
    ''' those texts, in order. A form still open five seconds after its answer fails the test.
    ''' </summary>
    Public Function WhileModal(job As Action, Optional answer As Action(Of Form) = Nothing) As List(Of String)
        Dim messages As New List(Of String)
        Dim failure As Exception = Nothing
        Dim answered As New Dictionary(Of Form, Date)
        For Each form In Application.OpenForms.Cast(Of Form)
            answered(form) = Date.MaxValue
        Next
        Dim timer As New Timer With {.Interval = 20}
        AddHandler timer.Tick,
            Sub()
                For Each form In Application.OpenForms.Cast(Of Form).ToList()
                    If Not form.Visible Then Continue For
                    If Not answered.ContainsKey(form) Then
                        answered(form) = Now
                        Dim text = form.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                        Try
                            If text IsNot Nothing Then
                                messages.Add(text.GetValue(form))
                                form.Close()
                            Else
                                answer(form)
                            End If
                        Catch e As Exception
                            failure = e
                        End Try
                    ElseIf Now - answered(form) > TimeSpan.FromSeconds(5) Then
                        failure = If(failure, New Exception(form.Text & " stayed open"))
                        form.Close()
                    End If
                Next
            End Sub
        timer.Start()
        Try
            job()
        Finally
            timer.Dispose()
        End Try
        If failure IsNot Nothing Then Throw failure
        Return messages
    End Function

    ''' <summary>A left click at the middle of control, as the window system sends it.</summary>
    Public Sub Click(control As Control)
        Dim where As New IntPtr((control.Height \ 2) << 16 Or (control.Width \ 2))
        Send(control, Message.Create(control.Handle, &H201, New IntPtr(1), where))
        Send(control, Message.Create(control.Handle, &H202, IntPtr.Zero, where))
    End Sub

    ''' <summary>A key let go on control, as the window system sends it.</summary>
    Public Sub KeyUp(control As Control, key As Keys)
        Send(control, Message.Create(control.Handle, &H101, New IntPtr(key), IntPtr.Zero))
    End Sub

    Private Sub Send(control As Control, message As Message)
        GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, {message})
        Application.DoEvents()
    End Sub

    ''' <summary>Shows control on a form of its own, as a caller places it.</summary>
    Public Function OnAForm(control As Control) As Form
        OnAForm = New Form
        OnAForm.Controls.Add(control)
        OnAForm.Show()
    End Function

    Public Function Find(Of T As Control)(parent As Control, name As String) As T
        Return parent.Controls.Find(name, True).Single()
    End Function
End Module
