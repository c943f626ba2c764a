Namespace Global.ZenvaVex.CustomControl
    ''' <summary>
    ''' The login dialog's entry box. In 数値モード制御 only digits can be typed, at most MaxFigure of
    ''' them, and Value is the number the text holds; in IMEモード制御 the text is taken as it is and
    ''' Value is the text. WhiteList and BlackList, when not empty, limit the characters typed.
    ''' </summary>
    Public Class cctTextBox
        Inherits TextBox

        ''' <summary>
        ''' The two ways the box works. The first, IMEモード制御, is the default held in m_enmStyleMode.
        ''' </summary>
        Public Enum genm_StyleMode
            IMEモード制御
            数値モード制御
        End Enum

        Private m_enmStyleMode As genm_StyleMode = genm_StyleMode.IMEモード制御
        Private m_clrGotFocus As Color = Color.Yellow
        Private m_clrError As Color = Color.Pink
        Private m_clrBackColor As Color ' the box's own colour while clrGotFocus is shown
        Private m_strWhiteList As String = ""
        Private m_strBlackList As String = ""
        Private m_strFormatString As String = ""
        ''' <summary>
        ''' The most digits that can be typed in 数値モード制御. OnKeyPress checks it only while typing, so
        ''' text set through Text or Value is not limited by it.
        ''' </summary>
        Private m_intMaxFigure As Integer = 7
        ''' <summary>
        ''' This is the range for the error colour in OnLostFocus. The Integer limits widen to
        ''' Decimal, so by default any value from -2147483648 to 2147483647 passes.
        ''' </summary>
        Private m_decMaxValue As Decimal = Integer.MaxValue
        Private m_decMinValue As Decimal = Integer.MinValue
        ' No screen uses a date or time mode: these only hold what the designer sets.
        Private m_datMaxDate As Date
        Private m_datMinDate As Date
        Private m_datMaxTime As Date
        Private m_datMinTime As Date

        ''' <summary>
        ''' A key is rejected by setting e.Handled before the base call, which still raises KeyPress
        ''' for other handlers. Control characters such as Backspace are never filtered, so text can
        ''' always be deleted.
        ''' </summary>
        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            If Not Char.IsControl(e.KeyChar) Then
                ' An empty WhiteList allows every character. A BlackList match is rejected even
                ' when the WhiteList allows it, and an empty BlackList matches nothing.
                If m_strWhiteList.Length > 0 AndAlso m_strWhiteList.IndexOf(e.KeyChar) < 0 Then e.Handled = True
                If m_strBlackList.IndexOf(e.KeyChar) >= 0 Then e.Handled = True
                ' Example with MaxFigure 4 and text 1234. With nothing selected, 4 - 0 >= 4
                ' rejects a fifth digit. With 34 selected, 4 - 2 = 2, so the digit is taken and
                ' replaces them.
                If m_enmStyleMode = genm_StyleMode.数値モード制御 Then
                    ' The typed digit replaces the selection, so the selected digits do not count.
                    If "0123456789".IndexOf(e.KeyChar) < 0 OrElse Me.TextLength - Me.SelectionLength >= m_intMaxFigure Then e.Handled = True
                End If
            End If
            MyBase.OnKeyPress(e)
        End Sub

        ''' <summary>
        ''' Keeps the colour to put back on losing focus. When the box is still showing the error
        ''' colour, the colour kept earlier is left as it is, so the box returns to its own colour
        ''' rather than staying in the error colour.
        ''' </summary>
        Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
            If Me.BackColor <> m_clrError Then m_clrBackColor = Me.BackColor
            Me.BackColor = m_clrGotFocus
            MyBase.OnGotFocus(e)
        End Sub

        ''' <summary>
        ''' The saved colour is restored first; then, in numeric mode only, the error colour is
        ''' painted when Value lies outside MinValue to MaxValue. AndAlso keeps the Decimal
        ''' comparison from running on the text Value of the other mode. Example: MaxValue 1000 and
        ''' text 3306 leave the box in clrError.
        ''' </summary>
        Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
            Me.BackColor = m_clrBackColor
            If m_enmStyleMode = genm_StyleMode.数値モード制御 AndAlso (Me.Value > m_decMaxValue OrElse Me.Value < m_decMinValue) Then
                Me.BackColor = m_clrError
            End If
            MyBase.OnLostFocus(e)
        End Sub

        Public Property StyleMode() As genm_StyleMode
            Get
                Return m_enmStyleMode
            End Get
            Set(ByVal Value As genm_StyleMode)
                m_enmStyleMode = Value
            End Set
        End Property

        ''' <summary>
        ''' In 数値モード制御 the number the text holds (0 when it is empty), written back through
        ''' FormatString when set; in IMEモード制御 the text.
        ''' </summary>
        Public Property Value() As Object
            Get
                ' Val reads the leading number and ignores what follows, so 12a reads as 12 and
                ' empty text reads as 0.
                If m_enmStyleMode = genm_StyleMode.数値モード制御 Then Return CDec(Val(Me.Text))
                Return Me.Text
            End Get
            Set(ByVal Value As Object)
                If m_enmStyleMode = genm_StyleMode.数値モード制御 Then
                    ' An empty FormatString gives the plain Decimal form. With FormatString 0000,
                    ' 42 is written as 0042 and reads back as 42.
                    Me.Text = CDec(Value).ToString(m_strFormatString)
                Else
                    Me.Text = CStr(Value)
                End If
            End Set
        End Property

        Public Property clrGotFocus() As Color
            Get
                Return m_clrGotFocus
            End Get
            Set(ByVal Value As Color)
                m_clrGotFocus = Value
            End Set
        End Property

        Public Property clrError() As Color
            Get
                Return m_clrError
            End Get
            Set(ByVal Value As Color)
                m_clrError = Value
            End Set
        End Property

        Public Property WhiteList() As String
            Get
                Return m_strWhiteList
            End Get
            Set(ByVal Value As String)
                m_strWhiteList = Value
            End Set
        End Property

        Public Property BlackList() As String
            Get
                Return m_strBlackList
            End Get
            Set(ByVal Value As String)
                m_strBlackList = Value
            End Set
        End Property

        Public Property FormatString() As String
            Get
                Return m_strFormatString
            End Get
            Set(ByVal Value As String)
                m_strFormatString = Value
            End Set
        End Property

        Public Property MaxFigure() As Integer
            Get
                Return m_intMaxFigure
            End Get
            Set(ByVal Value As Integer)
                m_intMaxFigure = Value
            End Set
        End Property

        ''' <summary>
        ''' Only colours the box on losing focus. It neither stops typing nor stops a value outside
        ''' the range from being set.
        ''' </summary>
        Public Property MaxValue() As Decimal
            Get
                Return m_decMaxValue
            End Get
            Set(ByVal Value As Decimal)
                m_decMaxValue = Value
            End Set
        End Property

        Public Property MinValue() As Decimal
            Get
                Return m_decMinValue
            End Get
            Set(ByVal Value As Decimal)
                m_decMinValue = Value
            End Set
        End Property

        Public Property MaxDate() As Date
            Get
                Return m_datMaxDate
            End Get
            Set(ByVal Value As Date)
                m_datMaxDate = Value
            End Set
        End Property

        Public Property MinDate() As Date
            Get
                Return m_datMinDate
            End Get
            Set(ByVal Value As Date)
                m_datMinDate = Value
            End Set
        End Property

        Public Property MaxTime() As Date
            Get
                Return m_datMaxTime
            End Get
            Set(ByVal Value As Date)
                m_datMaxTime = Value
            End Set
        End Property

        Public Property MinTime() As Date
            Get
                Return m_datMinTime
            End Get
            Set(ByVal Value As Date)
                m_datMinTime = Value
            End Set
        End Property
    End Class
End Namespace
