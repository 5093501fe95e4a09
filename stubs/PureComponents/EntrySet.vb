' Stand-in for the PureComponents EntrySet controls: Windows Forms controls with the members ObveZo uses.
Namespace PureComponents.EntrySet

    Public Enum FillStyle
        None
        Flat
        Gradient
        HorizontalConstant
        Alternating
        [On]
        Solid
    End Enum

    Public Enum BorderStyle
        None
        [Single]
        FixedSingle
        Full
        InsetDouble
        Line
        Rectangle
        RoundedBox
        RoundedRectangle
        RoundOutside
        Bump
        SingleLine
        Solid
        StrongBorder
        Thin
    End Enum

    Public Class Licensing
        Public Shared Property RunTimeLicenseKey As String
    End Class

    ''' <summary>Common look settings; colours and font are passed on to the control that owns the style.</summary>
    Public Class StyleBase
        Friend Owner As Control
        Private _back, _fore As Color
        Private _font As Font
        Public Property BorderColor As Color
        Public Property BorderStyle As BorderStyle
        Public Property FadeColor As Color
        Public Property FillStyle As FillStyle
        Public Property BackColor As Color
            Get
                Return _back
            End Get
            Set(value As Color)
                _back = value : Apply()
            End Set
        End Property
        Public Property ForeColor As Color
            Get
                Return _fore
            End Get
            Set(value As Color)
                _fore = value : Apply()
            End Set
        End Property
        Public Property Font As Font
            Get
                Return _font
            End Get
            Set(value As Font)
                _font = value : Apply()
            End Set
        End Property
        Friend Sub Apply()
            If Owner Is Nothing Then Return
            Try
                If Not _back.IsEmpty Then Owner.BackColor = _back
            Catch ex As ArgumentException ' control without transparent background
            End Try
            If Not _fore.IsEmpty Then Owner.ForeColor = _fore
            If _font IsNot Nothing Then Owner.Font = _font
        End Sub
        Friend Shared Function Attach(Of T As StyleBase)(c As Control, s As T) As T
            If s IsNot Nothing Then s.Owner = c : s.Apply()
            Return s
        End Function
    End Class

    Public Class MarkStyle
        Inherits StyleBase
    End Class

    Public Class Mark
        Public Property Style As New MarkStyle
    End Class

End Namespace

Namespace PureComponents.EntrySet.Controls

    Public Enum ButtonTheme
        Auto
        Custom
        [Default]
        Flat
        Office
        Office2007
        Office2010
        Royale
        Vista
    End Enum
    Public Enum TabControlTheme
        Banana
        Sugar
    End Enum
    Public Enum DividerFading
        None
        [End]
    End Enum
    Public Enum DividerLineStyle
        Solid
        Dashed
    End Enum
    Public Enum DividerOrientation
        Horizontal
        Vertical
    End Enum

    Public Class LabelStyle
        Inherits StyleBase
    End Class
    Public Class ButtonStyle
        Inherits StyleBase
        Public Property Theme As ButtonTheme
    End Class
    Public Class ControlProgressStyle
        Inherits StyleBase
    End Class
    Public Class EditBoxStyle
        Inherits StyleBase
        Public Property ProgressStyle As New ControlProgressStyle
    End Class
    Public Class SpinEditBoxStyle
        Inherits EditBoxStyle
    End Class
    Public Class DatePickerCalendarStyle
        Inherits StyleBase
    End Class
    Public Class DatePickerStyle
        Inherits EditBoxStyle
        Public Property CalendarStyle As New DatePickerCalendarStyle
    End Class
    Public Class CheckSignStyle
        Inherits StyleBase
    End Class
    Public Class CheckBoxLabelStyle
        Inherits StyleBase
    End Class
    Public Class CheckBoxStyle
        Inherits StyleBase
        Public Property CheckStyle As New CheckSignStyle
        Private _label As New CheckBoxLabelStyle
        Public Property LabelStyle As CheckBoxLabelStyle
            Get
                Return _label
            End Get
            Set(value As CheckBoxLabelStyle)
                _label = Attach(Owner, value)
            End Set
        End Property
    End Class
    Public Class GroupBoxHeaderStyle
        Inherits StyleBase
    End Class
    Public Class GroupBoxStyle
        Inherits StyleBase
        Public Property HeaderStyle As New GroupBoxHeaderStyle
    End Class
    Public Class CommandButtonItemStyle
        Inherits StyleBase
    End Class
    Public Class CommandButtonMenuStyle
        Inherits StyleBase
        Public Property ItemStyle As New CommandButtonItemStyle
    End Class
    Public Class CommandButtonStyle
        Inherits ButtonStyle
        Public Property MenuStyle As New CommandButtonMenuStyle
    End Class
    Public Class DividerStyle
        Inherits StyleBase
        Public Property Fading As DividerFading
        Public Property LineColor As Color = Color.Gray
        Public Property LineStyle As DividerLineStyle
    End Class
    Public Class TabButtonStyle
        Inherits StyleBase
    End Class
    Public Class TabControlStyle
        Inherits StyleBase
        Public Property TabButtonStyle As New TabButtonStyle
        Public Property Theme As TabControlTheme
    End Class

    Public Class ScreenTip
        Inherits StyleBase
        Public Property Text As String
    End Class

    ''' <summary>Names the label that belongs to an entry control.</summary>
    Public Class StickyLabel
        Public Property LabelControl As Control
    End Class

    Public Class Label
        Inherits System.Windows.Forms.Label
        Implements ISupportInitialize
        Private _style As LabelStyle
        Public Sub New()
            Style = New LabelStyle
        End Sub
        Public Property Style As LabelStyle
            Get
                Return _style
            End Get
            Set(value As LabelStyle)
                _style = StyleBase.Attach(Me, value)
            End Set
        End Property
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class ButtonBase
        Inherits System.Windows.Forms.Button
        Implements ISupportInitialize
        Public Property Description As String
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class Button
        Inherits ButtonBase
        Private _style As ButtonStyle
        Public Sub New()
            Style = New ButtonStyle
        End Sub
        Public Property Style As ButtonStyle
            Get
                Return _style
            End Get
            Set(value As ButtonStyle)
                _style = StyleBase.Attach(Me, value)
            End Set
        End Property
    End Class

    ''' <summary>One entry of a CommandButton's menu; resources may hold it as its text.</summary>
    <Serializable, TypeConverter(GetType(CommandButtonItemConverter))>
    Public Class CommandButtonItem
        Public Property Text As String
        Public Property Image As Image
        Public Overrides Function ToString() As String
            Return Text
        End Function
    End Class

    Public Class CommandButtonItemConverter
        Inherits TypeConverter
        Public Overrides Function CanConvertFrom(context As ITypeDescriptorContext, sourceType As Type) As Boolean
            Return sourceType Is GetType(String) OrElse MyBase.CanConvertFrom(context, sourceType)
        End Function
        Public Overrides Function ConvertFrom(context As ITypeDescriptorContext, culture As Globalization.CultureInfo, value As Object) As Object
            If TypeOf value Is String Then Return New CommandButtonItem With {.Text = CStr(value)}
            Return MyBase.ConvertFrom(context, culture, value)
        End Function
    End Class

    ''' <summary>Button with a drop-down arrow: choosing an item sets the button's text to the item's.</summary>
    Public Class CommandButton
        Inherits ButtonBase
        Private _style As CommandButtonStyle
        Public ReadOnly Property Items As New List(Of CommandButtonItem)
        Public Sub New()
            Style = New CommandButtonStyle
        End Sub
        Public Property Style As CommandButtonStyle
            Get
                Return _style
            End Get
            Set(value As CommandButtonStyle)
                _style = StyleBase.Attach(Me, value)
            End Set
        End Property
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If Items.Count > 0 Then TextRenderer.DrawText(e.Graphics, "▾", Font, New Rectangle(Width - 14, 0, 12, Height), ForeColor)
        End Sub
        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            If Items.Count > 0 AndAlso e.X >= Width - 16 Then
                Dim m As New ContextMenuStrip
                For Each i In Items.Where(Function(x) x IsNot Nothing)
                    m.Items.Add(i.Text, i.Image, Sub() Text = i.Text)
                Next
                m.Show(Me, New Point(0, Height))
            Else
                MyBase.OnMouseUp(e)
            End If
        End Sub
    End Class

    Public Class EditBox
        Inherits TextBox
        Implements ISupportInitialize
        Private _style As EditBoxStyle
        Public Property Description As String
        Public Property HintText As String
        Public Property LeftMark As New Mark
        Public Property RightMark As New Mark
        Public Property ScreenTip As ScreenTip
        Public Property StickyLabel As StickyLabel
        Public Sub New()
            Style = New EditBoxStyle
        End Sub
        Public Property Style As EditBoxStyle
            Get
                Return _style
            End Get
            Set(value As EditBoxStyle)
                _style = StyleBase.Attach(Me, value)
            End Set
        End Property
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>Numeric entry with optional prefix and suffix around the value.</summary>
    Public Class SpinEditBox
        Inherits NumericUpDown
        Private _style As SpinEditBoxStyle
        Public Property Description As String
        Public Property LeftMark As New Mark
        Public Property RightMark As New Mark
        Public Property ScreenTip As ScreenTip
        Public Property StickyLabel As StickyLabel
        Public Property Prefix As String = ""
        Public Property Suffix As String = ""
        Public Sub New()
            Style = New SpinEditBoxStyle
        End Sub
        Public Property Style As SpinEditBoxStyle
            Get
                Return _style
            End Get
            Set(value As SpinEditBoxStyle)
                _style = StyleBase.Attach(Me, value)
            End Set
        End Property
        Protected Overrides Sub UpdateEditText()
            If Prefix = "" AndAlso Suffix = "" Then MyBase.UpdateEditText() : Return
            ChangingText = True
            Text = Prefix & Value.ToString(If(ThousandsSeparator, "N", "F") & DecimalPlaces) & Suffix
        End Sub
        Protected Overrides Sub ValidateEditText()
            If Prefix = "" AndAlso Suffix = "" Then MyBase.ValidateEditText() : Return
            Dim d As Decimal
            If Decimal.TryParse(Text.Replace(Prefix, "").Replace(Suffix, "").Trim, d) Then Value = Math.Max(Minimum, Math.Min(Maximum, d))
            UserEdit = False
            UpdateEditText()
        End Sub
    End Class

    Public Class CheckBox
        Inherits System.Windows.Forms.CheckBox
        Private _style As CheckBoxStyle
        Public Property Description As String
        Public Sub New()
            Style = New CheckBoxStyle
        End Sub
        Public Property Style As CheckBoxStyle
            Get
                Return _style
            End Get
            Set(value As CheckBoxStyle)
                _style = StyleBase.Attach(Me, value)
                If value IsNot Nothing Then StyleBase.Attach(Me, value.LabelStyle)
            End Set
        End Property
    End Class

    Public Class RadioButton
        Inherits System.Windows.Forms.RadioButton
        Implements ISupportInitialize
        Private _style As CheckBoxStyle
        Public Property Description As String
        Public Sub New()
            Style = New CheckBoxStyle
        End Sub
        Public Property Style As CheckBoxStyle
            Get
                Return _style
            End Get
            Set(value As CheckBoxStyle)
                _style = StyleBase.Attach(Me, value)
                If value IsNot Nothing Then StyleBase.Attach(Me, value.LabelStyle)
            End Set
        End Property
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class GroupBox
        Inherits System.Windows.Forms.GroupBox
        Private _style As GroupBoxStyle
        Public Sub New()
            Style = New GroupBoxStyle
        End Sub
        Public Property Style As GroupBoxStyle
            Get
                Return _style
            End Get
            Set(value As GroupBoxStyle)
                _style = StyleBase.Attach(Me, value)
            End Set
        End Property
    End Class

    ''' <summary>A horizontal or vertical separator line.</summary>
    Public Class Divider
        Inherits Control
        Public Property Orientation As DividerOrientation
        Public Property Style As New DividerStyle
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Using p As New Pen(Style.LineColor)
                If Style.LineStyle = DividerLineStyle.Dashed Then p.DashStyle = Drawing2D.DashStyle.Dash
                If Orientation = DividerOrientation.Vertical Then
                    e.Graphics.DrawLine(p, Width \ 2, 0, Width \ 2, Height)
                Else
                    e.Graphics.DrawLine(p, 0, Height \ 2, Width, Height \ 2)
                End If
            End Using
        End Sub
    End Class

    Public Class TabPage
        Inherits System.Windows.Forms.TabPage
        Public Property Style As TabControlStyle
    End Class

    Public Class TabControl
        Inherits System.Windows.Forms.TabControl
        Implements ISupportInitialize
        Public Property Style As TabControlStyle
        Public ReadOnly Property Pages As TabPageCollection
            Get
                Return TabPages
            End Get
        End Property
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class DatePicker
        Inherits DateTimePicker
        Implements ISupportInitialize
        Public Property Description As String
        Public Property LeftMark As New Mark
        Public Property RightMark As New Mark
        Public Property ScreenTip As ScreenTip
        Public Property StickyLabel As StickyLabel
        Public Property Style As DatePickerStyle
        Public Sub New()
            Format = DateTimePickerFormat.Short
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>Colours the focused entry control of the hosting form.</summary>
    Public Class ControlHighlight
        Inherits Component
        Implements ISupportInitialize
        Private _old As Color
        Public Property DescriptionControl As Control
        Public Property FocusBackColor As Color
        Public Property FocusBorderColor As Color
        Public Property HostingForm As Form
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            If HostingForm IsNot Nothing Then Hook(HostingForm)
        End Sub
        Private Sub Hook(p As Control)
            For Each c As Control In p.Controls
                If TypeOf c Is TextBoxBase OrElse TypeOf c Is NumericUpDown Then
                    AddHandler c.Enter, Sub(s, e)
                                            _old = c.BackColor
                                            If Not FocusBackColor.IsEmpty Then c.BackColor = FocusBackColor
                                        End Sub
                    AddHandler c.Leave, Sub(s, e) c.BackColor = _old
                End If
                Hook(c)
            Next
        End Sub
    End Class

End Namespace
