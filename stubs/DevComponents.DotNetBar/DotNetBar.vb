' Stand-in for the DevComponents DotNetBar control library, which no registry serves: plain
' Windows Forms controls with the members that the programs' designer files set.
Public Enum eButtonColor
    OrangeWithBackground
End Enum

Public Enum eDotNetBarStyle
    StyleManagerControlled
    Metro
End Enum

Public Enum eCornerType
    Square
End Enum

Public Enum eOrientation
    Horizontal
    Vertical
End Enum

Public Enum eButtonStyle
    ImageAndText
End Enum

Public Enum eHotTrackingStyle
    Color
End Enum

Public Class ButtonX
    Inherits Button
    ''' <summary>
    ''' ColorTable and Style are only stored here and the control draws as a plain Windows Forms
    ''' button, whereas DotNetBar's ButtonX paints itself using them.
    ''' </summary>
    Public Property ColorTable As eButtonColor
    Public Property Style As eDotNetBarStyle
End Class

Public Class ElementStyle
    Public Property [Class] As String
    Public Property CornerType As eCornerType
End Class

''' <summary>An entry of an ItemPanel, shown there as a flat button.</summary>
Public Class BaseItem
    Friend ReadOnly View As New Button With {.FlatStyle = FlatStyle.Flat, .AutoSize = True, .TextAlign = ContentAlignment.MiddleLeft,
        .TextImageRelation = TextImageRelation.ImageBeforeText, .ImageAlign = ContentAlignment.MiddleLeft}
    Public Event Click As EventHandler
    Public Property Name As String

    ''' <summary>A group starts with a gap above the entry.</summary>
    Public Property BeginGroup As Boolean
        Get
            Return View.Margin.Top > 3
        End Get
        Set(value As Boolean)
            View.Margin = New Padding(3, If(value, 15, 3), 3, 3)
        End Set
    End Property

    Public Sub New()
        View.FlatAppearance.BorderSize = 0
        AddHandler View.Click, Sub(s, e) RaiseEvent Click(Me, e)
    End Sub

    Public Property Text As String
        Get
            Return View.Text
        End Get
        Set(value As String)
            View.Text = value
        End Set
    End Property

    Public Property Enabled As Boolean
        Get
            Return View.Enabled
        End Get
        Set(value As Boolean)
            View.Enabled = value
        End Set
    End Property

    Public Property Cursor As Cursor
        Get
            Return View.Cursor
        End Get
        Set(value As Cursor)
            View.Cursor = value
        End Set
    End Property

    Public Property ForeColor As Color
        Get
            Return View.ForeColor
        End Get
        Set(value As Color)
            View.ForeColor = value
        End Set
    End Property
End Class

Public Class ButtonItem
    Inherits BaseItem
    ''' <summary>
    ''' These ButtonItem settings are only stored and the flat button ignores them, whereas
    ''' DotNetBar uses them to draw the item and its hover look.
    ''' </summary>
    Public Property ButtonStyle As eButtonStyle
    Public Property HotFontUnderline As Boolean
    Public Property HotForeColor As Color
    Public Property HotTrackingStyle As eHotTrackingStyle
    Public Property ImageFixedSize As Size
    Public Property AutoExpandOnClick As Boolean

    Public Property Image As Image
        Get
            Return View.Image
        End Get
        Set(value As Image)
            View.Image = value
        End Set
    End Property
End Class

''' <summary>Shows its items one under the other as clickable entries.</summary>
Public Class ItemPanel
    Inherits FlowLayoutPanel
    Public ReadOnly Property BackgroundStyle As New ElementStyle
    Public Property ContainerControlProcessDialogKey As Boolean
    Public Property DragDropSupport As Boolean
    Public Property Style As eDotNetBarStyle
    Public ReadOnly Property Items As New ItemCollection(Me)

    Public Sub New()
        FlowDirection = FlowDirection.TopDown
        WrapContents = False
        AutoScroll = True
    End Sub

    Public Property LayoutOrientation As eOrientation
        Get
            Return If(FlowDirection = FlowDirection.TopDown, eOrientation.Vertical, eOrientation.Horizontal)
        End Get
        Set(value As eOrientation)
            FlowDirection = If(value = eOrientation.Vertical, FlowDirection.TopDown, FlowDirection.LeftToRight)
        End Set
    End Property

    Public Class ItemCollection
        Inherits ObjectModel.Collection(Of BaseItem)
        Private ReadOnly Owner As ItemPanel

        Friend Sub New(Owner As ItemPanel)
            Me.Owner = Owner
        End Sub

        Public Sub AddRange(Items As BaseItem())
            For Each item As BaseItem In Items
                Add(item)
            Next
        End Sub

        ''' <summary>
        ''' Only insertion reaches the panel: removing or clearing items leaves their buttons on
        ''' screen, whereas DotNetBar's ItemPanel drops removed items from view.
        ''' </summary>
        Protected Overrides Sub InsertItem(index As Integer, item As BaseItem)
            MyBase.InsertItem(index, item)
            Owner.Controls.Add(item.View)
            Owner.Controls.SetChildIndex(item.View, index)
        End Sub
    End Class
End Class

Namespace Controls
    Public Class DataGridViewX
        Inherits DataGridView
        Public Property HighlightSelectedColumnHeaders As Boolean
    End Class
End Namespace
