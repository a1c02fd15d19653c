' A ComboBox subclass that stores one weekday as a number and its Chinese name. Setting GetString
' with "1" to "7" picks the name, Monday through Sunday, and copies the number into GetValue, and
' ToString returns that name.
Option Strict Off
Option Explicit On
Public Class WeekDay
    Inherits System.Windows.Forms.ComboBox
    Private strWeekDay As String
    Public Overrides Function ToString() As String
        ToString = strWeekDay
    End Function
    Private intWeekDay As Integer
    Public Property GetString() As String
        Get
            GetString = strWeekDay
        End Get
        Set(ByVal Value As String)
            ' Any other text leaves the previous name in place yet still reaches GetValue, so "8"
            ' stores 8 beside the old name.
            Select Case Value
                Case "1"
                    strWeekDay = "星期一"
                Case "2"
                    strWeekDay = "星期二"
                Case "3"
                    strWeekDay = "星期三"
                Case "4"
                    strWeekDay = "星期四"
                Case "5"
                    strWeekDay = "星期五"
                Case "6"
                    strWeekDay = "星期六"
                Case "7"
                    strWeekDay = "星期日"
            End Select
            ' GetValue takes the value as an Integer, so text that is not a number
            ' throws here.
            GetValue = Value
        End Set
    End Property
    Public Property GetValue() As Integer
        Get
            GetValue = intWeekDay
        End Get
        Set(ByVal Value As Integer)
            intWeekDay = Value
        End Set
    End Property

End Class
