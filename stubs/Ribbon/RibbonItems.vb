' Stand-in for the third-party WinForms ribbon library (no registry serves it): the ribbon's items,
' panels, tabs, collections, orb menu, quick-access toolbar and colour tables. The Ribbon control
' in Ribbon.vb lays them out, draws them and raises their events.
Namespace System.Windows.Forms

    Public Enum RibbonArrowDirection
        Up
        Down
        Left
        Right
    End Enum

    Public Enum RibbonElementSizeMode
        Compact
        Medium
        Large
    End Enum

    Public Enum RibbonButtonStyle
        Normal
        DropDown
        SplitDropDown
    End Enum

    ''' <summary>Anything held in a ribbon collection knows its owner, so a change can reach the ribbon.</summary>
    Friend Interface IRibbonNode
        Property Owner As Object
    End Interface

    Friend Module RibbonTree
        ''' <summary>Walks up the owners to the ribbon and has it lay out and repaint.</summary>
        Sub Notify(ByVal node As Object)
            Do While node IsNot Nothing
                If TypeOf node Is Ribbon Then
                    DirectCast(node, Ribbon).NodeChanged()
                    Exit Do
                End If
                Dim n As IRibbonNode = TryCast(node, IRibbonNode)
                If n Is Nothing Then Exit Do
                node = n.Owner
            Loop
        End Sub
    End Module

    ''' <summary>The one collection type behind Tabs, Panels, Items, Buttons and DropDownItems.</summary>
    Public Class RibbonCollection(Of T)
        Inherits ObjectModel.Collection(Of T)

        Private ReadOnly m_owner As Object

        Friend Sub New(ByVal owner As Object)
            m_owner = owner
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As T)
            MyBase.InsertItem(index, item)
            Dim n As IRibbonNode = TryCast(item, IRibbonNode)
            If n IsNot Nothing Then n.Owner = m_owner
            Notify(m_owner)
        End Sub

        Protected Overrides Sub SetItem(ByVal index As Integer, ByVal item As T)
            MyBase.SetItem(index, item)
            Dim n As IRibbonNode = TryCast(item, IRibbonNode)
            If n IsNot Nothing Then n.Owner = m_owner
            Notify(m_owner)
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            MyBase.RemoveItem(index)
            Notify(m_owner)
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            Notify(m_owner)
        End Sub
    End Class

    ''' <summary>Base of every ribbon item. Setting a property only repaints; it raises no event.</summary>
    Public Class RibbonItem
        Implements IRibbonNode

        Public Enum RibbonItemTextAlignment
            Left
            Center
            Right
        End Enum

        Private m_text As String
        Private m_image As Image
        Private m_smallImage As Image
        Private m_visible As Boolean = True
        Private m_enabled As Boolean = True
        Private m_checked As Boolean
        Private m_maxSizeMode As RibbonElementSizeMode = RibbonElementSizeMode.Large

        ' Layout results, set by the ribbon.
        Friend Bounds As Rectangle
        Friend ArrowBounds As Rectangle

        Public Property ToolTip As String
        Public Property ToolTipTitle As String
        Public Property CheckedGroup As String
        Public Property MinSizeMode As RibbonElementSizeMode = RibbonElementSizeMode.Compact

        Public Event Click As EventHandler

        Friend Property Owner As Object Implements IRibbonNode.Owner

        Public Property Text As String
            Get
                Return m_text
            End Get
            Set(ByVal value As String)
                m_text = value
                Changed()
            End Set
        End Property

        Public Property Image As Image
            Get
                Return m_image
            End Get
            Set(ByVal value As Image)
                m_image = NoBlankArt(value)
                Changed()
            End Set
        End Property

        Public Property SmallImage As Image
            Get
                Return m_smallImage
            End Get
            Set(ByVal value As Image)
                m_smallImage = NoBlankArt(value)
                Changed()
            End Set
        End Property

        ''' <summary>
        ''' A fully transparent image is a placeholder for missing art: the item is then drawn as one
        ''' with no image, by its text or tooltip.
        ''' </summary>
        Friend Shared Function NoBlankArt(ByVal img As Image) As Image
            ' Unlike the library, whose Image and SmallImage setters store the image as given,
            ' this stub scans every pixel and returns Nothing when none has a non-zero alpha. A
            ' fully transparent bitmap, or one of zero width or height where the loops never run,
            ' is therefore stored as no image, and the item is drawn by its text instead. Any
            ' image that is not a Bitmap is kept unchanged.
            Dim bmp As Bitmap = TryCast(img, Bitmap)
            If bmp Is Nothing Then Return img
            For x As Integer = 0 To bmp.Width - 1
                For y As Integer = 0 To bmp.Height - 1
                    If bmp.GetPixel(x, y).A <> 0 Then Return img
                Next
            Next
            Return Nothing
        End Function

        Public Property Visible As Boolean
            Get
                Return m_visible
            End Get
            Set(ByVal value As Boolean)
                m_visible = value
                Changed()
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return m_enabled
            End Get
            Set(ByVal value As Boolean)
                m_enabled = value
                Changed()
            End Set
        End Property

        Public Property Checked As Boolean
            Get
                Return m_checked
            End Get
            Set(ByVal value As Boolean)
                m_checked = value
                Changed()
            End Set
        End Property

        Public Property MaxSizeMode As RibbonElementSizeMode
            Get
                Return m_maxSizeMode
            End Get
            Set(ByVal value As RibbonElementSizeMode)
                m_maxSizeMode = value
                Changed()
            End Set
        End Property

        ''' <summary>What the ribbon writes for the item: its Text, or its ToolTip when the Text is empty.</summary>
        Friend ReadOnly Property DisplayText As String
            Get
                If String.IsNullOrEmpty(m_text) Then Return If(ToolTip, "")
                Return m_text
            End Get
        End Property

        Friend Sub Changed()
            Notify(Me)
        End Sub

        Friend Sub OnClick()
            RaiseEvent Click(Me, EventArgs.Empty)
        End Sub
    End Class

    Public Class RibbonButton
        Inherits RibbonItem

        Private m_style As RibbonButtonStyle = RibbonButtonStyle.Normal
        Private m_textAlignment As RibbonItemTextAlignment = RibbonItemTextAlignment.Left

        Public Property CheckOnClick As Boolean
        Public Property DrawIconsBar As Boolean = True
        Public Property DropDownArrowDirection As RibbonArrowDirection = RibbonArrowDirection.Down
        Public ReadOnly Property DropDownItems As RibbonCollection(Of RibbonItem)

        Public Event MouseUp As MouseEventHandler

        Public Sub New()
            DropDownItems = New RibbonCollection(Of RibbonItem)(Me)
        End Sub

        Public Sub New(ByVal text As String)
            Me.New()
            Me.Text = text
        End Sub

        Public Property Style As RibbonButtonStyle
            Get
                Return m_style
            End Get
            Set(ByVal value As RibbonButtonStyle)
                m_style = value
                Changed()
            End Set
        End Property

        Public Property TextAlignment As RibbonItemTextAlignment
            Get
                Return m_textAlignment
            End Get
            Set(ByVal value As RibbonItemTextAlignment)
                m_textAlignment = value
                Changed()
            End Set
        End Property

        Friend Sub OnMouseUp(ByVal e As MouseEventArgs)
            RaiseEvent MouseUp(Me, e)
        End Sub
    End Class

    Public Class RibbonOrbMenuItem
        Inherits RibbonButton
    End Class

    Public Class RibbonOrbRecentItem
        Inherits RibbonButton
    End Class

    Public Class RibbonOrbOptionButton
        Inherits RibbonButton
    End Class

    ''' <summary>A few buttons shown inline, with an arrow that opens the drop-down items.</summary>
    Public Class RibbonButtonList
        Inherits RibbonItem

        Private m_buttonsSizeMode As RibbonElementSizeMode = RibbonElementSizeMode.Large
        Private m_flowToBottom As Boolean = True

        Public ReadOnly Property Buttons As RibbonCollection(Of RibbonItem)
        Public ReadOnly Property DropDownItems As RibbonCollection(Of RibbonItem)
        Public Property ItemsSizeInDropwDownMode As Size
        Public Property ItemsWideInLargeMode As Integer
        Public Property ItemsWideInMediumMode As Integer

        Public Sub New()
            Buttons = New RibbonCollection(Of RibbonItem)(Me)
            DropDownItems = New RibbonCollection(Of RibbonItem)(Me)
        End Sub

        Public Property ButtonsSizeMode As RibbonElementSizeMode
            Get
                Return m_buttonsSizeMode
            End Get
            Set(ByVal value As RibbonElementSizeMode)
                m_buttonsSizeMode = value
                Changed()
            End Set
        End Property

        ''' <summary>True fills the inline buttons column by column, False row by row.</summary>
        Public Property FlowToBottom As Boolean
            Get
                Return m_flowToBottom
            End Get
            Set(ByVal value As Boolean)
                m_flowToBottom = value
                Changed()
            End Set
        End Property
    End Class

    ''' <summary>A user click toggles Checked, then raises Click once; setting Checked in code raises nothing.</summary>
    Public Class RibbonCheckBox
        Inherits RibbonItem
    End Class

    Public Class RibbonComboBox
        Inherits RibbonItem

        Private m_textBoxText As String
        Private m_textBoxWidth As Integer = 100

        Public ReadOnly Property DropDownItems As RibbonCollection(Of RibbonItem)

        ''' <summary>Raised before the list opens, so a handler can refill DropDownItems.</summary>
        Public Event DropDownShowing As EventHandler

        Public Sub New()
            DropDownItems = New RibbonCollection(Of RibbonItem)(Me)
        End Sub

        Public Property TextBoxText As String
            Get
                Return m_textBoxText
            End Get
            Set(ByVal value As String)
                m_textBoxText = value
                Changed()
            End Set
        End Property

        Public Property TextBoxWidth As Integer
            Get
                Return m_textBoxWidth
            End Get
            Set(ByVal value As Integer)
                m_textBoxWidth = value
                Changed()
            End Set
        End Property

        Friend Sub OnDropDownShowing()
            RaiseEvent DropDownShowing(Me, EventArgs.Empty)
        End Sub
    End Class

    Public Class RibbonSeparator
        Inherits RibbonItem
    End Class

    Public Class RibbonPanel
        Implements IRibbonNode

        Private m_text As String
        Private m_visible As Boolean = True
        Friend m_bounds As Rectangle
        ''' <summary>Set by the layout when the panel does not fit: it is then one button that lists its items.</summary>
        Friend Collapsed As Boolean

        Public Property Image As Image
        Public Property ButtonMoreVisible As Boolean = True
        Public Property ButtonMoreEnabled As Boolean = True
        Public ReadOnly Property Items As RibbonCollection(Of RibbonItem)

        ''' <summary>Raised for a click on the panel's own area (background or caption), not on an item.</summary>
        Public Event Click As EventHandler

        Friend Property Owner As Object Implements IRibbonNode.Owner

        Public Sub New()
            Items = New RibbonCollection(Of RibbonItem)(Me)
        End Sub

        Public Property Text As String
            Get
                Return m_text
            End Get
            Set(ByVal value As String)
                m_text = value
                Notify(Me)
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return m_visible
            End Get
            Set(ByVal value As Boolean)
                m_visible = value
                Notify(Me)
            End Set
        End Property

        ''' <summary>The panel's rectangle in ribbon coordinates, laid out as if its tab were active.</summary>
        Public ReadOnly Property Bounds As Rectangle
            Get
                Dim tab As RibbonTab = TryCast(Owner, RibbonTab)
                Dim r As Ribbon = If(tab Is Nothing, Nothing, TryCast(tab.Owner, Ribbon))
                If r Is Nothing Then Return Rectangle.Empty
                r.EnsureLayout()
                Return m_bounds
            End Get
        End Property

        Friend Sub OnClick()
            RaiseEvent Click(Me, EventArgs.Empty)
        End Sub
    End Class

    Public Class RibbonTab
        Implements IRibbonNode

        Private m_text As String
        Private m_visible As Boolean = True
        Friend HeaderBounds As Rectangle

        Public ReadOnly Property Panels As RibbonCollection(Of RibbonPanel)

        ''' <summary>Raised on the newly active tab after Ribbon.ActiveTabChanged.</summary>
        Public Event ActiveChanged As EventHandler

        Friend Property Owner As Object Implements IRibbonNode.Owner

        Public Sub New()
            Panels = New RibbonCollection(Of RibbonPanel)(Me)
        End Sub

        Public Property Text As String
            Get
                Return m_text
            End Get
            Set(ByVal value As String)
                m_text = value
                Notify(Me)
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return m_visible
            End Get
            Set(ByVal value As Boolean)
                m_visible = value
                Notify(Me)
            End Set
        End Property

        Friend Sub OnActiveChanged()
            RaiseEvent ActiveChanged(Me, EventArgs.Empty)
        End Sub
    End Class

    Public Class RibbonQuickAccessToolbar
        Implements IRibbonNode

        Friend ArrowBounds As Rectangle

        Public ReadOnly Property Items As RibbonCollection(Of RibbonItem)
        ''' <summary>The items of the menu behind the toolbar's arrow.</summary>
        Public ReadOnly Property DropDownButtonItems As RibbonCollection(Of RibbonItem)

        Friend Property Owner As Object Implements IRibbonNode.Owner

        Friend Sub New(ByVal owner As Ribbon)
            Me.Owner = owner
            Items = New RibbonCollection(Of RibbonItem)(Me)
            DropDownButtonItems = New RibbonCollection(Of RibbonItem)(Me)
        End Sub
    End Class

    ''' <summary>The orb's menu: the ribbon fills it from the three lists each time the orb is clicked.</summary>
    Public Class RibbonOrbDropDown
        Inherits ContextMenuStrip
        Implements IRibbonNode

        Public Property BorderRoundness As Integer
        Public ReadOnly Property MenuItems As RibbonCollection(Of RibbonItem)
        Public ReadOnly Property RecentItems As RibbonCollection(Of RibbonItem)
        Public ReadOnly Property OptionItems As RibbonCollection(Of RibbonItem)

        Friend Property Owner As Object Implements IRibbonNode.Owner

        Friend Sub New(ByVal owner As Ribbon)
            Me.Owner = owner
            ShowItemToolTips = True
            MenuItems = New RibbonCollection(Of RibbonItem)(Me)
            RecentItems = New RibbonCollection(Of RibbonItem)(Me)
            OptionItems = New RibbonCollection(Of RibbonItem)(Me)
        End Sub
    End Class

    Public Class RibbonProfessionalRenderer
        Private m_colorTable As RibbonProfesionalRendererColorTable = New RibbonProfesionalRendererColorTable()

        ''' <summary>Read by the ribbon each time it paints.</summary>
        Public Property ColorTable As RibbonProfesionalRendererColorTable
            Get
                Return m_colorTable
            End Get
            Set(ByVal value As RibbonProfesionalRendererColorTable)
                m_colorTable = value
                If Owner IsNot Nothing Then Owner.Invalidate()
            End Set
        End Property

        Friend Owner As Ribbon
    End Class

    ''' <summary>Light palette.</summary>
    Public Class RibbonProfesionalRendererColorTable
        Public Property RibbonBackground As Color = Color.FromArgb(191, 219, 255)
        Public Property TabBorder As Color = Color.FromArgb(141, 178, 227)
        Public Property PanelTextBackground As Color = Color.FromArgb(194, 217, 240)
        Public Property PanelTextBackgroundSelected As Color = Color.FromArgb(194, 224, 255)
        ' Background of the active tab and its panels.
        Friend Content As Color = Color.FromArgb(219, 231, 247)
    End Class

    ''' <summary>Dark palette.</summary>
    Public Class RibbonProfesionalRendererColorTableBlack
        Inherits RibbonProfesionalRendererColorTable

        Public Sub New()
            RibbonBackground = Color.FromArgb(83, 83, 83)
            TabBorder = Color.FromArgb(190, 190, 190)
            PanelTextBackground = Color.FromArgb(65, 65, 65)
            PanelTextBackgroundSelected = Color.FromArgb(100, 100, 100)
            Content = Color.FromArgb(58, 58, 58)
        End Sub
    End Class

End Namespace
