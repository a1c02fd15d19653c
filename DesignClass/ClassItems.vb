''' <summary>
''' Data holder for one ClassTable row. ToString returns an empty string, so ComboBoxitems overrides
''' it to show the name.
''' </summary>
Public Class ClassItems
    'Declare the Membership
    Protected ClassID As String    'declare a membership class type which can map the database
    Protected ClassName As String
    Protected ClassInfo As String
    'Declare the interface Funciton
    Public Overrides Function ToString() As String
        Return ""
    End Function

    Public Property Class_Name() As String
        Get
            'Get the membership Name
            Return ClassName
        End Get
        Set(ByVal Value As String)
            'Set the membership Name
            ClassName = Value
        End Set
    End Property

    Public Property Class_Info() As String
        Get
            Return ClassInfo
        End Get
        Set(ByVal Value As String)
            ClassInfo = Value
        End Set
    End Property

    ''' <summary>
    ''' The ID is kept as a string, as read from the ClassID column.
    ''' </summary>
    Public Property Class_ID() As String
        Get
            'set the membership's ID
            Return ClassID
        End Get
        Set(ByVal Value As String)
            'Set the membership's ID
            ClassID = Value
        End Set
    End Property

End Class
