' Extends TextBox with behaviours that share the control's window handle and a hidden
' MonthCalendar. Format picks plain text, digits only (a bit in the native window style) or date
' entry. In date mode, clicks and keystrokes open the calendar below the box instead of editing,
' and picking a day writes it into Text. BorderStyle adds a FlatLine mode that drops the native
' border and draws a bottom line in WndProc.
Option Strict Off
Option Explicit On
Public Class TextPro
    Inherits System.Windows.Forms.TextBox
#Region " Windows 窗体设计器生成的代码 "
    '改写 SetWindowLong 函数
    Declare Auto Function GetWindowLong Lib "user32.dll" Alias "GetWindowLong" _
        (ByVal hwnd As IntPtr, ByVal style As Integer) As Integer
    Declare Auto Function SetWindowLong Lib "user32.dll" Alias "SetWindowLong" _
        (ByVal hwnd As IntPtr, ByVal idx As Integer, ByVal style As Integer) As Integer
    Declare Auto Function SetWindowPos Lib "user32.dll" Alias "SetWindowPos" (
     ByVal hwnd As IntPtr, ByVal hwndafter As Integer, ByVal left As Integer, ByVal top As Integer,
        ByVal width As Integer, ByVal height As Integer, ByVal Uflags As Integer) As Integer


#End Region

#Region "状态"
    Public Enum FormStyle
        None
        Number
        DateTime
    End Enum

    Private FormatStyle As FormStyle
    ''' <summary>
    ''' Setting Number turns the digit restriction on and None turns it off, but DateTime leaves
    ''' NumberOnly untouched, so switching from Number straight to DateTime keeps digits-only.
    ''' </summary>
    Public Property Format() As FormStyle
        Get
            Return FormatStyle
        End Get
        Set(ByVal Value As FormStyle)
            FormatStyle = Value
            Select Case FormatStyle
                Case FormStyle.Number
                    StyleSelection = FormStyle.Number
                    Me.NumberOnly = True
                Case FormStyle.DateTime
                    StyleSelection = FormStyle.DateTime
                Case Else
                    StyleSelection = FormStyle.None
                    Me.NumberOnly = False
            End Select
        End Set
    End Property

#End Region
    '用于控制--数字
    Private m_isnumber As Boolean
    Private Property NumberOnly() As Boolean
        Get
            Return m_isnumber
        End Get
        Set(ByVal Value As Boolean)
            ' 得到当前的文本框的 INT 型数据
            m_isnumber = Value
            ' Reads the style value at index -16, sets or clears bit &H2000 (the bit the code's
            ' comments treat as digits-only), and writes it back. Using Me.Handle forces the
            ' window handle to be created, and this also happens from the constructor.
            Dim lngCur As Integer = GetWindowLong(Me.Handle, -16)
            If m_isnumber = True Then

                ' 做或运算  获得只接收数字符号的INT型数据
                lngCur = lngCur Or &H2000
                ' 更改限制文本框
                SetWindowLong(Me.Handle, -16, lngCur)
            Else

                ' 做与运算 获得可接受任意符号的 INT 型数据
                lngCur = lngCur And Not &H2000
                '还原文本框
                SetWindowLong(Me.Handle, -16, lngCur)
            End If
        End Set
    End Property

#Region "边框设置2007-8-28 不用修改"
    ''' <summary>
    ''' The first three members share their numbers with Forms.BorderStyle (0, 1, 2), so under
    ''' Option Strict Off the two convert into each other; FlatLine (3) has no match and is handled
    ''' by hand.
    ''' </summary>
    Enum TextProStyle
        None
        FixedSingle
        Fixed3D
        FlatLine
    End Enum
    Private m_pen As System.Drawing.Pen
    Private m_color(2) As Drawing.Color
    Private m_style As TextProStyle
    Private m_active As Boolean
    Public Sub New()
        MyBase.New()
        m_pen = System.Drawing.Pens.Black
        m_style = MyBase.BorderStyle
        m_color(0) = Drawing.Color.Black
        m_color(1) = Drawing.Color.Blue
        m_color(2) = Drawing.Color.Red
        m_active = False
        Me.NumberOnly = False
        ' The calendar starts hidden inside this box's own Controls; a click in date mode moves it
        ' to the parent so it can show beyond the box's bounds.
        myMonthCalendar = New MonthCalendar
        myMonthCalendar.Hide()
    End Sub
    Public Property LineColor() As Drawing.Color()
        Get
            Return m_color
        End Get
        Set(ByVal Value As Drawing.Color())
            m_color = Value
        End Set
    End Property
    Public Property BorderStyle() As TextProStyle
        Get
            Return m_style
        End Get
        Set(ByVal Value As TextProStyle)
            m_style = Value
            If m_style = TextProStyle.FlatLine Then
                MyBase.BorderStyle = System.Windows.Forms.BorderStyle.None
            Else
                MyBase.BorderStyle = m_style
            End If
        End Set
    End Property
    Protected Overrides Sub OnBorderStyleChanged(ByVal e As System.EventArgs)
        If m_style <> TextProStyle.FlatLine Then
            m_style = MyBase.BorderStyle
        End If
        MyBase.OnBorderStyleChanged(e)
    End Sub
    Private Sub DrawLine()
        Dim newGraphics As Drawing.Graphics
        If (m_style = TextProStyle.FlatLine) Then
            newGraphics = Drawing.Graphics.FromHwnd(Handle)
            ' Draws one pixel row along the bottom edge: for a box 20 high, the line runs at y 19
            ' from x 0 to Width.
            newGraphics.DrawLine(m_pen, 0, Height - 1, Width, Height - 1)
            newGraphics.Dispose()
        End If
    End Sub
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        MyBase.WndProc(m)
        If m.Msg = 15 Then
            DrawLine()
        End If
    End Sub
#End Region

#Region "用于控制颜色与格式，请不要修改"
    ''' <summary>
    ''' Holds Format's FormStyle value; only DateTime changes click and key handling.
    ''' </summary>
    Dim StyleSelection As Integer = 0
#End Region

#Region "用于控制日历"
    Friend WithEvents myMonthCalendar As MonthCalendar

    Private Sub myMonthCalendar_DateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles myMonthCalendar.DateSelected
        ' Writes the chosen start date into Text, hides the calendar and moves it back into this
        ' box's Controls, which requires Parent to be set.
        Me.Text = e.Start
        myMonthCalendar.Hide()
        Me.Parent.Controls.Remove(myMonthCalendar)
        Me.Controls.Add(myMonthCalendar)
        '选择后要转移焦点  要不有时会丢失焦点
        Me.Focus()
    End Sub

    Private YearLen As Integer
    Private MonthLen As Integer
    Private DayLen As Integer
    Private InputYear As Integer
    Private InputMonth As Integer
    Private InputDay As Integer
#End Region
#Region "双击时选择  2009-11-30"
    Private Sub TextPro_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
        '唉   为了不让这些事件冲突 ，只好用这种烦琐的事情啦
        If (Me.StyleSelection <> FormStyle.DateTime) Then
            '将全部选中
            Me.SelectionStart = 0
            Me.SelectionLength = Text.Length
        Else
            Me.Controls.Remove(myMonthCalendar)
            Me.Parent.Controls.Add(myMonthCalendar)
            '有值之后不按空格键
            If (Me.Text.Length > 1 AndAlso Me.Text.Substring(1, 1) <> "y") Then
                myMonthCalendar.SelectionStart = Me.Text
                myMonthCalendar.SelectionEnd = Me.Text
            Else
                myMonthCalendar.SelectionStart = Now
                myMonthCalendar.SelectionEnd = Now
            End If
            myMonthCalendar.Show()
            ' After the native call places and sizes the calendar, Left and Top put it directly
            ' below the box: a box at (10, 40) that is 20 high gives a calendar at (10, 60).
            SetWindowPos(myMonthCalendar.Handle, 0, Me.Left, Me.Top, myMonthCalendar.Width, myMonthCalendar.Height, &H40)
            myMonthCalendar.Left = Me.Left
            myMonthCalendar.Top = Me.Top + Me.Height
        End If
    End Sub

    Private Sub TextPro_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' In date mode every key except Tab is swallowed and reopens the calendar, so Tab can
        ' still leave the box. KeyPress and KeyUp repeat the same step, so one keystroke runs
        ' TextPro_Click more than once.
        If Me.StyleSelection = FormStyle.DateTime And e.KeyCode <> Keys.Tab Then
            '屏蔽掉所有的键盘输入
            e.Handled = True
            TextPro_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub TextPro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        If Me.StyleSelection = FormStyle.DateTime Then
            '屏蔽掉所有的键盘输入
            e.Handled = True
            TextPro_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub TextPro_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        If Me.StyleSelection = FormStyle.DateTime And e.KeyCode <> Keys.Tab Then
            '屏蔽掉所有的键盘输入
            e.Handled = True
            TextPro_Click(Nothing, Nothing)
        End If
    End Sub
#End Region

    '用于实现日历结束日期不可设置
#Region "实现日历结束日期不可设置的代码"
    Private Sub myMonthCalendar_DateChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles myMonthCalendar.DateChanged
        ' Forces every selection down to a single day by pulling its end back to its start.
        myMonthCalendar.SelectionEnd = myMonthCalendar.SelectionStart
    End Sub

#End Region
End Class
