' Stand-in for the PureComponents ActionSet OutlookNavigator: group header buttons above the expanded group's control.
Namespace PureComponents.ActionSet

    Public Class Licensing
        Public Shared Property RunTimeLicenseKey As String
    End Class

End Namespace

Namespace PureComponents.ActionSet.Controls
    Public Class ActionScreenTip
        Inherits EntrySet.StyleBase
        Public Property Text As String
    End Class
End Namespace

Namespace PureComponents.ActionSet.Navigators.Items
    Public Class NavigatorControlGroup
        Inherits Component
        Friend Navigator As OutlookNavigator
        Private _expanded As Boolean
        Public Property Control As Control
        Public Property Image As Image
        Public Property ScreenTip As Controls.ActionScreenTip
        Public Property Text As String
        Public Property Expanded As Boolean
            Get
                Return _expanded
            End Get
            Set(value As Boolean)
                _expanded = value
                If value AndAlso Navigator IsNot Nothing Then Navigator.Expand(Me)
            End Set
        End Property
    End Class
End Namespace

Namespace PureComponents.ActionSet.Navigators

    Public Class GroupEventArgs
        Inherits EventArgs
        Public ReadOnly Property Group As Items.NavigatorControlGroup
        Public Sub New(g As Items.NavigatorControlGroup)
            Group = g
        End Sub
    End Class

    Public Class GroupCollection
        Inherits ObjectModel.Collection(Of Items.NavigatorControlGroup)
        Private ReadOnly _nav As OutlookNavigator
        Friend Sub New(n As OutlookNavigator)
            _nav = n
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As Items.NavigatorControlGroup)
            MyBase.InsertItem(index, item)
            item.Navigator = _nav
            If item.Expanded OrElse _nav.ExpandedGroup Is Nothing Then _nav.Expand(item) Else _nav.Arrange()
        End Sub
    End Class

    ''' <summary>Shows one header button per group; the expanded group's Control fills the space between them.</summary>
    Public Class OutlookNavigator
        Inherits UserControl
        Implements ISupportInitialize
        Private _expanded As Items.NavigatorControlGroup
        Public ReadOnly Property Groups As GroupCollection
        Public Property AllowAnimations As Boolean
        Public Property Maximalized As Boolean
        Public Property NavigatorMinimalizable As Boolean
        Public Property VisibleGroupCount As Integer
        ''' <summary>Kept, not passed on to the child controls: the settings window sets it False and still takes clicks on the group headers and trees.</summary>
        Public Shadows Property Enabled As Boolean = True
        Public Event GroupClick(sender As Object, e As GroupEventArgs)

        Public Sub New()
            Groups = New GroupCollection(Me)
        End Sub

        Public ReadOnly Property ExpandedGroup As Items.NavigatorControlGroup
            Get
                Return _expanded
            End Get
        End Property

        Friend Sub Expand(g As Items.NavigatorControlGroup)
            _expanded = g
            For Each o In Groups
                If o IsNot g Then o.Expanded = False
            Next
            Arrange()
        End Sub

        ''' <summary>Docks the expanded control first (Fill), then the lower headers upwards and the upper headers downwards.</summary>
        Friend Sub Arrange()
            SuspendLayout()
            Controls.Clear()
            Dim x = Groups.IndexOf(_expanded)
            If _expanded?.Control IsNot Nothing Then
                _expanded.Control.Dock = DockStyle.Fill
                Controls.Add(_expanded.Control)
            End If
            For Each i In Enumerable.Range(x + 1, Groups.Count - x - 1).Concat(Enumerable.Range(0, x + 1).Reverse)
                Dim g = Groups(i)
                Dim b As New System.Windows.Forms.Button With {.Text = g.Text, .Image = g.Image, .ImageAlign = ContentAlignment.MiddleLeft, .Height = 28, .Dock = If(i > x, DockStyle.Bottom, DockStyle.Top), .FlatStyle = FlatStyle.Flat}
                AddHandler b.Click, Sub()
                                        g.Expanded = True
                                        RaiseEvent GroupClick(Me, New GroupEventArgs(g))
                                    End Sub
                Controls.Add(b)
            Next
            ResumeLayout()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Arrange()
        End Sub
    End Class

End Namespace
