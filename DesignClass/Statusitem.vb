' A plain data holder for one status entry: StatusID and StatusName are read-write string
' properties over private fields. They do no checks or conversion, so each reads back Nothing
' until it is first set.
Option Strict Off
Option Explicit On 
Imports System.Data.OleDb
Public Class Statusitem
    Private strStatusID As String                                   '状态ID
    Public Property StatusID() As String
        Get
            Return strStatusID
        End Get
        Set(ByVal Value As String)
            strStatusID = Value
        End Set
    End Property

    Private strStatusName As String                              '状态名称
    Public Property StatusName() As String
        Get
            Return strStatusName
        End Get
        Set(ByVal Value As String)
            strStatusName = Value
        End Set
    End Property

    Private strStatusValue As String                            '状态值
    Private strStatusValueName As String                        '状态值名称

End Class
