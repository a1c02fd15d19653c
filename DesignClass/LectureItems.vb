''' <summary>
''' Plain data holder for one lecture and its teacher, where each property reads or writes one
''' protected field. Only the lecture ID is converted: it is stored as a Long but exposed as a
''' String. ToString returns an empty string, so a list that shows these items directly displays
''' blank entries unless a subclass overrides it.
''' </summary>
Public Class LectureItems
    'Declare the Membership
    Protected LecID As Long 'declare a membership class type which can map the database
    Protected LecName As String
    Protected LecInfo As String
    Protected TeaID As String
    Protected TeaName As String
    Protected TeaInfo As String
    Protected TeaStatus As String
    'Declare the interface Funciton
    Public Overrides Function ToString() As String
        Return ""
    End Function

    Public Property LectureName() As String
        Get
            'Get the membership Name
            Return LecName
        End Get
        Set(ByVal Value As String)
            'Set the membership Name
            LecName = Value
        End Set
    End Property

    Public Property LectureInfo() As String
        Get
            Return LecInfo
        End Get
        Set(ByVal Value As String)
            LecInfo = Value
        End Set
    End Property

    ''' <summary>
    ''' The ID round-trips through Long, so setting "007" stores 7 and reading it back returns "7".
    ''' An empty or non-numeric value makes CLng throw, and the previous ID is kept.
    ''' </summary>
    Public Property LectureID() As String
        Get
            'set the membership's ID
            Return CStr(LecID)
        End Get
        Set(ByVal Value As String)
            LecID = CLng(Value)
        End Set
    End Property

    ''' <summary>
    ''' The teacher fields are stored exactly as given, with no conversion or checks, unlike the
    ''' lecture ID.
    ''' </summary>
    Public Property TeacherID() As String
        Get
            'set the membership's ID
            Return TeaID
        End Get
        Set(ByVal Value As String)
            TeaID = Value
        End Set
    End Property

    Public Property TeacherName() As String
        Get
            Return TeaName
        End Get
        Set(ByVal Value As String)
            TeaName = Value
        End Set
    End Property

    Public Property TeacherInfo() As String
        Get
            Return TeaInfo
        End Get
        Set(ByVal Value As String)
            TeaInfo = Value
        End Set
    End Property

    Public Property TeacherStatus() As String
        Get
            Return TeaStatus
        End Get
        Set(ByVal Value As String)
            TeaStatus = Value
        End Set
    End Property
End Class
