' Dialog that lists every row of ClassTable in a combo box and hands the chosen class back through
' public fields. Load opens an ODBC connection to an Access file beside the executable, fills the
' combo, then closes the connection, so the connection is open only during Load. After the dialog
' closes, the caller reads intReturnValue, intReturnName and intReturnInfo. The first link copies
' the current selection into those fields and closes; the second link only closes.
Option Strict Off
Option Explicit On 
Imports ADODB
Public Class SelectClass

    Public Sub New()
        MyBase.New()

        '该调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        '在 InitializeComponent() 调用之后添加任何初始化

    End Sub

    Private mdbConnection As New ADODB.Connection
    Private rs_Class As ADODB.Recordset
    Public intReturnValue As String
    Public intReturnName As String
    Public intReturnInfo As String

    ''' <summary>
    ''' Seeds intReturnValue with the caller's current class ID, so closing without confirming a
    ''' selection returns that same ID.
    ''' </summary>
    Public Sub New(ByVal ClassID)
        MyBase.New()

        '该调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        '在 InitializeComponent() 调用之后添加任何初始化
        intReturnValue = ClassID
    End Sub

    Private Sub SelectClass_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strConnection As String
        strConnection = "Provider=MSDASQL.1;Persist Security Info=False;Extended Properties=""DBQ=" _
                      & Application.StartupPath & "\LectureTableForClass.mdb;" _
                      & "Driver={Driver do Microsoft Access (*.mdb)};DriverId=25;" _
                      & "FIL=MS Access;FILEDSN=C:\Program Files\Common Files\ODBC\Data Sources\Lecture.dsn;" _
                      & "MaxBufferSize=2048;MaxScanRows=8;PageTimeout=5;" _
                      & "SafeTransactions=0;Threads=3;UID=admin;UserCommitSync=Yes;"""
        mdbConnection.ConnectionString = strConnection
        mdbConnection.Open()
        Call InitComboBox()
        mdbConnection.Close()
    End Sub

    Private Sub InitComboBox()
        Dim ClassItem As ComboBoxitems
        rs_Class = mdbConnection.Execute("Select ClassID,ClassName,TipsForClass from ClassTable")
        Do Until rs_Class.EOF
            ClassItem = New ComboBoxitems
            ClassItem.Class_ID = rs_Class.Fields(0).Value
            ClassItem.Class_Name = rs_Class.Fields(1).Value
            ' Appending an empty string turns a null tips value into an empty string, so the
            ' assignment does not fail.
            ClassItem.Class_Info = rs_Class.Fields(2).Value & ""
            ComboBox1.Items.Add(ClassItem)
            rs_Class.MoveNext()
        Loop
        rs_Class.Close()
        rs_Class = Nothing
        ' Preselecting the first class lets the first link return it even if the user never opens
        ' the list. An empty table leaves nothing selected.
        If ComboBox1.Items.Count > 0 Then
            ComboBox1.SelectedIndex = 0
        End If
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Dim ClassItem As ComboBoxitems
        ClassItem = ComboBox1.SelectedItem
        ' Only this path fills the name and info fields. Cancel, or an empty class table, leaves
        ' them as they were.
        If ClassItem IsNot Nothing Then
            intReturnValue = ClassItem.Class_ID
            intReturnName = ClassItem.Class_Name
            intReturnInfo = ClassItem.Class_Info
        End If
        Me.Close()
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        Me.Close()
    End Sub
End Class

'Inherits for ComboBoxitems
Public Class ComboBoxitems
    Inherits ClassItems
    Public Overrides Function ToString() As String
        Return ClassName
    End Function
End Class
