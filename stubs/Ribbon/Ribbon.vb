' Stand-in for the third-party WinForms ribbon library (no registry serves it): the ribbon control.
' It docks at the top and owner-draws the orb, the quick-access toolbar, the tab row and the panels
' of the active tab; drop-down lists and the orb menu are ContextMenuStrips built on opening. Panels
' that do not fit collapse, the widest first, into one button that lists their items.
Namespace System.Windows.Forms

    Public Class Ribbon
        Inherits Control

        Private ReadOnly m_tabs As RibbonCollection(Of RibbonTab)
        Private ReadOnly m_qat As RibbonQuickAccessToolbar
        Private ReadOnly m_orb As RibbonOrbDropDown
        Private ReadOnly m_renderer As New RibbonProfessionalRenderer()
        Private ReadOnly m_tip As New ToolTip()
        Private m_activeTab As RibbonTab
        Private m_tabsMargin As New Padding(12, 26, 20, 0)
        Private m_orbImage As Image
        Private m_dirty As Boolean = True
        Private m_orbBounds As Rectangle
        Private m_contentTop As Integer
        Private m_captionHeight As Integer
        Private m_hot As Hit
        Private m_pressed As Hit
        Private ReadOnly m_dropDown As New ContextMenuStrip With {.ShowItemToolTips = True}
        Private m_menu As ToolStripDropDown

        ''' <summary>
        ''' In this stub Minimized is only stored; layout, painting and mouse handling never read
        ''' it, so the panels of the active tab stay shown when it is True, unlike the library's
        ''' ribbon, which collapses to its tab row when minimized.
        ''' </summary>
        Public Property Minimized As Boolean

        Public Event ActiveTabChanged As EventHandler
        ''' <summary>Raised before the orb menu is filled and shown.</summary>
        Public Event OrbClicked As EventHandler

        ''' <summary>A spot under the mouse: the thing hit and, for split buttons and lists, its arrow part.</summary>
        Private Class Hit
            Public Target As Object
            Public Arrow As Boolean
            Public Panel As RibbonPanel

            Public Function Same(ByVal other As Hit) As Boolean
                Return other IsNot Nothing AndAlso other.Target Is Target AndAlso other.Arrow = Arrow
            End Function
        End Class

        Public Sub New()
            m_tabs = New RibbonCollection(Of RibbonTab)(Me)
            m_qat = New RibbonQuickAccessToolbar(Me)
            m_orb = New RibbonOrbDropDown(Me)
            m_renderer.Owner = Me
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
            SetStyle(ControlStyles.Selectable, False)
            Dock = DockStyle.Top
        End Sub

        Protected Overrides ReadOnly Property DefaultSize As Size
            Get
                Return New Size(200, 138)
            End Get
        End Property

        Public ReadOnly Property Tabs As RibbonCollection(Of RibbonTab)
            Get
                Return m_tabs
            End Get
        End Property

        Public ReadOnly Property QuickAcessToolbar As RibbonQuickAccessToolbar
            Get
                Return m_qat
            End Get
        End Property

        Public ReadOnly Property OrbDropDown As RibbonOrbDropDown
            Get
                Return m_orb
            End Get
        End Property

        Public ReadOnly Property Renderer As RibbonProfessionalRenderer
            Get
                Return m_renderer
            End Get
        End Property

        Public Property OrbImage As Image
            Get
                Return m_orbImage
            End Get
            Set(ByVal value As Image)
                m_orbImage = RibbonItem.NoBlankArt(value)
                Invalidate()
            End Set
        End Property

        ''' <summary>Left: where the tabs start; Top: height of the caption band above them.</summary>
        Public Property TabsMargin As Padding
            Get
                Return m_tabsMargin
            End Get
            Set(ByVal value As Padding)
                m_tabsMargin = value
                NodeChanged()
            End Set
        End Property

        ''' <summary>Height of the band that holds the orb and the quick-access toolbar.</summary>
        Public ReadOnly Property CaptionBarHeight As Integer
            Get
                Return m_tabsMargin.Top
            End Get
        End Property

        ''' <summary>Setting a different tab raises ActiveTabChanged, then the new tab's ActiveChanged.</summary>
        Public Property ActiveTab As RibbonTab
            Get
                Return m_activeTab
            End Get
            Set(ByVal value As RibbonTab)
                If value Is m_activeTab Then Return
                m_activeTab = value
                NodeChanged()
                RaiseEvent ActiveTabChanged(Me, EventArgs.Empty)
                If value IsNot Nothing Then value.OnActiveChanged()
            End Set
        End Property

        Friend Sub NodeChanged()
            ' The first tab added becomes active without raising events.
            If m_activeTab Is Nothing AndAlso m_tabs.Count > 0 Then m_activeTab = m_tabs(0)
            m_dirty = True
            Invalidate()
        End Sub

        Protected Overrides Sub OnParentChanged(ByVal e As EventArgs)
            ' The designer's Anchor resets Dock, so the ribbon docks again once it has a parent.
            Dock = DockStyle.Top
            MyBase.OnParentChanged(e)
        End Sub

        Protected Overrides Sub OnFontChanged(ByVal e As EventArgs)
            NodeChanged()
            MyBase.OnFontChanged(e)
        End Sub

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            NodeChanged()
            MyBase.OnResize(e)
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                m_tip.Dispose()
                m_orb.Dispose()
                m_dropDown.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub

#Region "Layout"

        Private Iterator Function AllItems() As IEnumerable(Of RibbonItem)
            For Each it As RibbonItem In m_qat.Items
                Yield it
            Next
            For Each t As RibbonTab In m_tabs
                For Each p As RibbonPanel In t.Panels
                    For Each it As RibbonItem In p.Items
                        Yield it
                        Dim list As RibbonButtonList = TryCast(it, RibbonButtonList)
                        If list IsNot Nothing Then
                            For Each b As RibbonItem In list.Buttons
                                Yield b
                            Next
                        End If
                    Next
                Next
            Next
        End Function

        Private Function TextSize(ByVal s As String) As Size
            If String.IsNullOrEmpty(s) Then Return Size.Empty
            Return TextRenderer.MeasureText(s, Font)
        End Function

        Private Shared Function SmallImageOf(ByVal it As RibbonItem) As Image
            Return If(it.SmallImage, it.Image)
        End Function

        Private Shared Function HasArrow(ByVal it As RibbonItem) As Boolean
            Dim b As RibbonButton = TryCast(it, RibbonButton)
            Return b IsNot Nothing AndAlso b.Style <> RibbonButtonStyle.Normal
        End Function

        ''' <summary>Width of a large button: the image above and one line of text below it, or the text alone wrapped.</summary>
        Private Function LargeTextWidth(ByVal it As RibbonItem) As Integer
            Dim noImage As Boolean = it.Image Is Nothing AndAlso it.SmallImage Is Nothing
            Dim s As String = If(noImage, it.DisplayText, it.Text)
            Dim w As Integer = TextSize(s).Width
            If noImage AndAlso w > 70 AndAlso s.Contains(" ") Then
                w = TextRenderer.MeasureText(s, Font, New Size(70, 200), TextFormatFlags.WordBreak).Width
            End If
            Return w
        End Function

        ''' <summary>Width of an item drawn on one row (Medium or Compact mode).</summary>
        Private Function RowWidth(ByVal it As RibbonItem, ByVal mode As RibbonElementSizeMode, ByVal x As Integer) As Integer
            Dim arrow As Integer = If(HasArrow(it), 12, 0)
            If TypeOf it Is RibbonCheckBox Then Return 20 + TextSize(it.Text).Width
            If TypeOf it Is RibbonComboBox Then
                Dim cb As RibbonComboBox = DirectCast(it, RibbonComboBox)
                Dim label As Integer = If(String.IsNullOrEmpty(cb.Text), 0, TextSize(cb.Text).Width + 4)
                ' The box is clamped to the room left on the ribbon.
                Return label + Math.Max(40, Math.Min(cb.TextBoxWidth, Width - x - label - 16))
            End If
            Dim img As Image = SmallImageOf(it)
            If mode = RibbonElementSizeMode.Compact Then
                If img IsNot Nothing Then Return 22 + arrow
                Return TextSize(it.DisplayText).Width + 8 + arrow
            End If
            If img Is Nothing Then Return TextSize(it.DisplayText).Width + 8 + arrow
            Return 24 + TextSize(it.Text).Width + arrow
        End Function

        Private Sub SetArrow(ByVal it As RibbonItem, ByVal large As Boolean)
            Dim b As RibbonButton = TryCast(it, RibbonButton)
            If b Is Nothing OrElse b.Style <> RibbonButtonStyle.SplitDropDown Then
                it.ArrowBounds = Rectangle.Empty
            ElseIf large Then
                it.ArrowBounds = New Rectangle(it.Bounds.X, it.Bounds.Bottom - 14, it.Bounds.Width, 14)
            Else
                it.ArrowBounds = New Rectangle(it.Bounds.Right - 12, it.Bounds.Y, 12, it.Bounds.Height)
            End If
        End Sub

        ''' <summary>Places a panel's items from x on: large items take a column each, others stack three to a column.</summary>
        Private Function LayoutItems(ByVal items As IEnumerable(Of RibbonItem), ByVal x As Integer, ByVal y As Integer, ByVal h As Integer) As Integer
            Dim rowH As Integer = h \ 3
            Dim row As Integer = 0
            Dim colW As Integer = 0
            For Each it As RibbonItem In items
                it.ArrowBounds = Rectangle.Empty
                If Not it.Visible Then
                    it.Bounds = Rectangle.Empty
                    Continue For
                End If
                Dim stacked As Boolean = TypeOf it Is RibbonCheckBox OrElse TypeOf it Is RibbonComboBox OrElse
                    (TypeOf it Is RibbonButton AndAlso it.MaxSizeMode <> RibbonElementSizeMode.Large)
                If row = 3 OrElse (Not stacked AndAlso row > 0) Then
                    x += colW + 2
                    row = 0
                    colW = 0
                End If
                If stacked Then
                    Dim w As Integer = RowWidth(it, it.MaxSizeMode, x)
                    it.Bounds = New Rectangle(x, y + row * rowH, w, rowH)
                    SetArrow(it, False)
                    colW = Math.Max(colW, w)
                    row += 1
                ElseIf TypeOf it Is RibbonSeparator Then
                    it.Bounds = New Rectangle(x, y, 7, h)
                    x += 9
                ElseIf TypeOf it Is RibbonButtonList Then
                    x = LayoutList(DirectCast(it, RibbonButtonList), x, y, h, rowH)
                Else
                    Dim w As Integer = Math.Max(40, LargeTextWidth(it) + 8)
                    it.Bounds = New Rectangle(x, y, w, h)
                    SetArrow(it, True)
                    x += w + 2
                End If
            Next
            If row > 0 Then x += colW + 2
            Return x
        End Function

        Private Function LayoutList(ByVal list As RibbonButtonList, ByVal x As Integer, ByVal y As Integer, ByVal h As Integer, ByVal rowH As Integer) As Integer
            Dim shown As New List(Of RibbonItem)
            For Each b As RibbonItem In list.Buttons
                b.ArrowBounds = Rectangle.Empty
                b.Bounds = Rectangle.Empty
                If b.Visible Then shown.Add(b)
            Next
            Dim cols As Integer = Math.Max(1, (shown.Count + 2) \ 3)
            Dim colW As Integer = 0
            For Each b As RibbonItem In shown
                colW = Math.Max(colW, RowWidth(b, list.ButtonsSizeMode, x))
            Next
            For i As Integer = 0 To shown.Count - 1
                Dim col As Integer = If(list.FlowToBottom, i \ 3, i Mod cols)
                Dim row As Integer = If(list.FlowToBottom, i Mod 3, i \ cols)
                shown(i).Bounds = New Rectangle(x + col * colW, y + row * rowH, colW, rowH)
            Next
            list.Bounds = New Rectangle(x, y, cols * colW + 14, h)
            list.ArrowBounds = New Rectangle(x + cols * colW + 1, y, 13, h)
            Return list.Bounds.Right + 2
        End Function

        Friend Sub EnsureLayout()
            If Not m_dirty Then Return
            m_dirty = False
            Dim band As Integer = m_tabsMargin.Top
            m_orbBounds = New Rectangle(4, 2, 36, Math.Max(band - 4, 16))
            Dim x As Integer = m_orbBounds.Right + 8
            For Each it As RibbonItem In m_qat.Items
                it.ArrowBounds = Rectangle.Empty
                If it.Visible Then
                    it.Bounds = New Rectangle(x, 2, RowWidth(it, RibbonElementSizeMode.Compact, x), m_orbBounds.Height)
                    x = it.Bounds.Right + 2
                Else
                    it.Bounds = Rectangle.Empty
                End If
            Next
            m_qat.ArrowBounds = New Rectangle(x, 2, 14, m_orbBounds.Height)

            Dim tabH As Integer = Font.Height + 8
            x = m_tabsMargin.Left
            For Each t As RibbonTab In m_tabs
                If t.Visible Then
                    t.HeaderBounds = New Rectangle(x, band, TextSize(t.Text).Width + 20, tabH)
                    x = t.HeaderBounds.Right + 2
                Else
                    t.HeaderBounds = Rectangle.Empty
                End If
            Next

            m_contentTop = band + tabH
            m_captionHeight = Font.Height + 4
            Dim top As Integer = m_contentTop + 3
            Dim h As Integer = Math.Max(Height - m_tabsMargin.Bottom - 3 - top, m_captionHeight + 12)
            For Each t As RibbonTab In m_tabs
                ' Panels that do not fit collapse into one button each, the widest first.
                Dim shown As New List(Of RibbonPanel)
                For Each p As RibbonPanel In t.Panels
                    p.Collapsed = False
                    If p.Visible Then shown.Add(p) Else p.m_bounds = Rectangle.Empty
                Next
                If LayoutPanels(shown, top, h) <= Width Then Continue For
                Dim widest As New List(Of RibbonPanel)(shown)
                widest.Sort(Function(a, b) b.m_bounds.Width.CompareTo(a.m_bounds.Width))
                For Each p As RibbonPanel In widest
                    p.Collapsed = True
                    If LayoutPanels(shown, top, h) <= Width Then Exit For
                Next
            Next
        End Sub

        ''' <summary>Places a tab's shown panels from the left; returns the right edge of the last one.</summary>
        Private Function LayoutPanels(ByVal shown As List(Of RibbonPanel), ByVal top As Integer, ByVal h As Integer) As Integer
            Dim x As Integer = 4
            For Each p As RibbonPanel In shown
                Dim w As Integer
                If p.Collapsed Then
                    For Each it As RibbonItem In PanelMenuItems(p)
                        it.Bounds = Rectangle.Empty
                        it.ArrowBounds = Rectangle.Empty
                    Next
                    w = Math.Max(48, TextSize(p.Text).Width + 12)
                Else
                    Dim right As Integer = LayoutItems(p.Items, x + 4, top + 3, h - m_captionHeight - 6)
                    w = Math.Max(right - x + 2, TextSize(p.Text).Width + 12)
                End If
                p.m_bounds = New Rectangle(x, top, w, h)
                x += w + 3
            Next
            Return x
        End Function

        ''' <summary>What a collapsed panel lists: its items, with the buttons of a button list in place of the list.</summary>
        Private Shared Iterator Function PanelMenuItems(ByVal p As RibbonPanel) As IEnumerable(Of RibbonItem)
            For Each it As RibbonItem In p.Items
                Dim list As RibbonButtonList = TryCast(it, RibbonButtonList)
                If list Is Nothing Then
                    Yield it
                Else
                    list.Bounds = Rectangle.Empty
                    list.ArrowBounds = Rectangle.Empty
                    For Each b As RibbonItem In list.Buttons
                        Yield b
                    Next
                End If
            Next
        End Function

#End Region

#Region "Painting"

        Private Shared Function TextColorOn(ByVal back As Color) As Color
            Return If(back.GetBrightness() < 0.5F, Color.White, Color.Black)
        End Function

        Private Shared Sub DrawArrowGlyph(ByVal g As Graphics, ByVal r As Rectangle, ByVal c As Color)
            Dim cx As Integer = r.X + r.Width \ 2
            Dim cy As Integer = r.Y + r.Height \ 2
            Using b As New SolidBrush(c)
                g.FillPolygon(b, New Point() {New Point(cx - 3, cy - 1), New Point(cx + 4, cy - 1), New Point(cx, cy + 3)})
            End Using
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            EnsureLayout()
            Dim g As Graphics = e.Graphics
            Dim ct As RibbonProfesionalRendererColorTable = m_renderer.ColorTable
            g.Clear(ct.RibbonBackground)
            Using b As New SolidBrush(ct.Content), pen As New Pen(ct.TabBorder)
                g.FillRectangle(b, 0, m_contentTop, Width, Height - m_contentTop)
                g.DrawLine(pen, 0, m_contentTop, Width, m_contentTop)
            End Using

            ' Orb
            Dim orbHot As Boolean = m_hot IsNot Nothing AndAlso m_hot.Target Is m_orb
            If m_orbImage IsNot Nothing Then
                g.DrawImage(m_orbImage, m_orbBounds)
            Else
                Dim fill As Color = If(orbHot, ct.PanelTextBackgroundSelected, ct.Content)
                Using b As New SolidBrush(fill), pen As New Pen(ct.TabBorder), glyph As New Pen(TextColorOn(fill), 2)
                    g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                    g.FillEllipse(b, m_orbBounds)
                    g.DrawEllipse(pen, m_orbBounds)
                    g.SmoothingMode = Drawing2D.SmoothingMode.Default
                    Dim cx As Integer = m_orbBounds.X + m_orbBounds.Width \ 2
                    Dim cy As Integer = m_orbBounds.Y + m_orbBounds.Height \ 2
                    For dy As Integer = -5 To 5 Step 5
                        g.DrawLine(glyph, cx - 7, cy + dy, cx + 7, cy + dy)
                    Next
                End Using
            End If

            ' Quick-access toolbar
            For Each it As RibbonItem In m_qat.Items
                If it.Visible Then DrawItem(g, it, RibbonElementSizeMode.Compact, ct.RibbonBackground)
            Next
            Dim qatHot As Boolean = m_hot IsNot Nothing AndAlso m_hot.Target Is m_qat
            DrawHighlight(g, m_qat.ArrowBounds, qatHot, False, False)
            DrawArrowGlyph(g, m_qat.ArrowBounds, If(qatHot, Color.Black, TextColorOn(ct.RibbonBackground)))

            ' Tab row
            For Each t As RibbonTab In m_tabs
                If Not t.Visible Then Continue For
                Dim r As Rectangle = t.HeaderBounds
                Dim back As Color = ct.RibbonBackground
                If t Is m_activeTab Then
                    back = ct.Content
                    Using b As New SolidBrush(back), pen As New Pen(ct.TabBorder)
                        g.FillRectangle(b, r.X, r.Y, r.Width, r.Height + 1)
                        g.DrawLines(pen, New Point() {New Point(r.X, r.Bottom), New Point(r.X, r.Y), New Point(r.Right, r.Y), New Point(r.Right, r.Bottom)})
                    End Using
                ElseIf m_hot IsNot Nothing AndAlso m_hot.Target Is t Then
                    Using pen As New Pen(Color.FromArgb(140, TextColorOn(back)))
                        g.DrawRectangle(pen, r.X, r.Y, r.Width, r.Height - 1)
                    End Using
                End If
                TextRenderer.DrawText(g, t.Text, Font, r, TextColorOn(back), TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine)
            Next

            ' Panels of the active tab
            If m_activeTab Is Nothing Then Return
            For Each p As RibbonPanel In m_activeTab.Panels
                If Not p.Visible Then Continue For
                Dim r As Rectangle = p.m_bounds
                Dim capBack As Color = If(m_hot IsNot Nothing AndAlso m_hot.Panel Is p, ct.PanelTextBackgroundSelected, ct.PanelTextBackground)
                Dim cap As New Rectangle(r.X, r.Bottom - m_captionHeight, r.Width, m_captionHeight)
                Using b As New SolidBrush(capBack), pen As New Pen(ct.TabBorder)
                    g.FillRectangle(b, cap)
                    g.DrawRectangle(pen, r.X, r.Y, r.Width - 1, r.Height - 1)
                End Using
                TextRenderer.DrawText(g, p.Text, Font, cap, TextColorOn(capBack), TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine Or TextFormatFlags.EndEllipsis)
                If p.Collapsed Then
                    Dim body As New Rectangle(r.X + 2, r.Y + 2, r.Width - 4, cap.Y - r.Y - 4)
                    Dim hot As Boolean = m_hot IsNot Nothing AndAlso m_hot.Target Is p
                    DrawHighlight(g, body, hot, hot AndAlso m_pressed IsNot Nothing AndAlso m_pressed.Same(m_hot), False)
                    Dim fore As Color = If(hot, Color.Black, TextColorOn(ct.Content))
                    TextRenderer.DrawText(g, p.Text, Font, New Rectangle(body.X, body.Y, body.Width, body.Height - 14), fore, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.WordBreak Or TextFormatFlags.EndEllipsis)
                    DrawArrowGlyph(g, New Rectangle(body.X, body.Bottom - 14, body.Width, 14), fore)
                    Continue For
                End If
                For Each it As RibbonItem In p.Items
                    If Not it.Visible Then Continue For
                    Dim list As RibbonButtonList = TryCast(it, RibbonButtonList)
                    If list IsNot Nothing Then
                        For Each btn As RibbonItem In list.Buttons
                            If btn.Visible Then DrawItem(g, btn, list.ButtonsSizeMode, ct.Content)
                        Next
                        Dim hot As Boolean = m_hot IsNot Nothing AndAlso m_hot.Target Is list
                        DrawHighlight(g, list.ArrowBounds, hot, hot AndAlso m_pressed IsNot Nothing AndAlso m_pressed.Same(m_hot), False)
                        Using pen As New Pen(ct.TabBorder)
                            g.DrawRectangle(pen, list.ArrowBounds.X, list.ArrowBounds.Y, list.ArrowBounds.Width - 1, list.ArrowBounds.Height - 1)
                        End Using
                        DrawArrowGlyph(g, list.ArrowBounds, If(hot, Color.Black, TextColorOn(ct.Content)))
                    ElseIf TypeOf it Is RibbonSeparator Then
                        Using pen As New Pen(ct.TabBorder)
                            g.DrawLine(pen, it.Bounds.X + 3, it.Bounds.Y + 2, it.Bounds.X + 3, it.Bounds.Bottom - 2)
                        End Using
                    Else
                        DrawItem(g, it, If(TypeOf it Is RibbonButton, it.MaxSizeMode, RibbonElementSizeMode.Medium), ct.Content)
                    End If
                Next
            Next
        End Sub

        ''' <summary>Hover, pressed and checked backgrounds.</summary>
        Private Shared Sub DrawHighlight(ByVal g As Graphics, ByVal r As Rectangle, ByVal hot As Boolean, ByVal pressed As Boolean, ByVal checked As Boolean)
            Dim c As Color
            If pressed Then
                c = Color.FromArgb(251, 181, 80)
            ElseIf checked Then
                c = Color.FromArgb(255, 205, 110)
            ElseIf hot Then
                c = Color.FromArgb(255, 231, 162)
            Else
                Return
            End If
            Using b As New SolidBrush(c), pen As New Pen(Color.FromArgb(194, 150, 80))
                g.FillRectangle(b, r)
                g.DrawRectangle(pen, r.X, r.Y, r.Width - 1, r.Height - 1)
            End Using
        End Sub

        Private Sub DrawItem(ByVal g As Graphics, ByVal it As RibbonItem, ByVal mode As RibbonElementSizeMode, ByVal back As Color)
            Dim r As Rectangle = it.Bounds
            Dim hot As Boolean = it.Enabled AndAlso m_hot IsNot Nothing AndAlso m_hot.Target Is it
            Dim pressed As Boolean = hot AndAlso m_pressed IsNot Nothing AndAlso m_pressed.Same(m_hot)
            Dim checkBox As Boolean = TypeOf it Is RibbonCheckBox
            Dim combo As RibbonComboBox = TryCast(it, RibbonComboBox)
            If combo Is Nothing Then DrawHighlight(g, r, hot, pressed, it.Checked AndAlso Not checkBox)
            If hot OrElse pressed OrElse (it.Checked AndAlso Not checkBox) Then back = Color.FromArgb(255, 231, 162)
            Dim fore As Color = If(it.Enabled, TextColorOn(back), Color.Gray)
            Dim flags As TextFormatFlags = TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine Or TextFormatFlags.EndEllipsis

            If combo IsNot Nothing Then
                Dim label As Integer = 0
                If Not String.IsNullOrEmpty(combo.Text) Then
                    label = TextSize(combo.Text).Width + 4
                    TextRenderer.DrawText(g, combo.Text, Font, New Rectangle(r.X, r.Y, label, r.Height), fore, flags)
                End If
                Dim box As New Rectangle(r.X + label, r.Y + 2, r.Width - label, r.Height - 4)
                Using b As New SolidBrush(If(combo.Enabled, Color.White, SystemColors.Control)), pen As New Pen(m_renderer.ColorTable.TabBorder)
                    g.FillRectangle(b, box)
                    If hot Then DrawHighlight(g, New Rectangle(box.Right - 14, box.Y, 14, box.Height), True, pressed, False)
                    g.DrawRectangle(pen, box.X, box.Y, box.Width - 1, box.Height - 1)
                End Using
                TextRenderer.DrawText(g, combo.TextBoxText, Font, New Rectangle(box.X + 2, box.Y, box.Width - 18, box.Height), If(combo.Enabled, Color.Black, Color.Gray), flags)
                DrawArrowGlyph(g, New Rectangle(box.Right - 14, box.Y, 14, box.Height), Color.Black)
                Return
            End If

            If checkBox Then
                Dim state As ButtonState = If(it.Checked, ButtonState.Checked, ButtonState.Normal) Or If(it.Enabled, ButtonState.Normal, ButtonState.Inactive)
                ControlPaint.DrawCheckBox(g, r.X + 2, r.Y + (r.Height - 13) \ 2, 13, 13, state)
                TextRenderer.DrawText(g, it.Text, Font, New Rectangle(r.X + 18, r.Y, r.Width - 18, r.Height), fore, flags)
                Return
            End If

            Dim arrow As Boolean = HasArrow(it)
            If Not it.ArrowBounds.IsEmpty AndAlso hot Then
                Using pen As New Pen(Color.FromArgb(194, 150, 80))
                    If mode = RibbonElementSizeMode.Large Then
                        g.DrawLine(pen, r.X, it.ArrowBounds.Y, r.Right - 1, it.ArrowBounds.Y)
                    Else
                        g.DrawLine(pen, it.ArrowBounds.X, r.Y, it.ArrowBounds.X, r.Bottom - 1)
                    End If
                End Using
            End If

            If mode = RibbonElementSizeMode.Large Then
                Dim img As Image = If(it.Image, it.SmallImage)
                Dim textRect As Rectangle = New Rectangle(r.X + 2, r.Y + 2, r.Width - 4, r.Height - If(arrow, 16, 4))
                If img IsNot Nothing Then
                    Dim ir As New Rectangle(r.X + (r.Width - 32) \ 2, r.Y + 3, 32, 32)
                    DrawImage(g, img, ir, it.Enabled, back)
                    textRect = New Rectangle(r.X + 2, ir.Bottom + 2, r.Width - 4, textRect.Bottom - ir.Bottom - 2)
                End If
                Dim s As String = If(img Is Nothing, it.DisplayText, it.Text)
                TextRenderer.DrawText(g, s, Font, textRect, fore, TextFormatFlags.HorizontalCenter Or TextFormatFlags.WordBreak Or
                    If(img Is Nothing, TextFormatFlags.VerticalCenter, TextFormatFlags.Top) Or TextFormatFlags.EndEllipsis)
                If arrow Then DrawArrowGlyph(g, New Rectangle(r.X, r.Bottom - 14, r.Width, 14), fore)
                Return
            End If

            Dim inner As New Rectangle(r.X, r.Y, r.Width - If(arrow, 12, 0), r.Height)
            If arrow Then DrawArrowGlyph(g, New Rectangle(inner.Right, r.Y, 12, r.Height), fore)
            Dim small As Image = SmallImageOf(it)
            If small IsNot Nothing Then
                Dim ir As New Rectangle(inner.X + 3, inner.Y + (inner.Height - 16) \ 2, 16, 16)
                If mode = RibbonElementSizeMode.Compact Then ir.X = inner.X + (inner.Width - 16) \ 2
                DrawImage(g, small, ir, it.Enabled, back)
                If mode = RibbonElementSizeMode.Compact Then Return
                inner = New Rectangle(ir.Right + 3, inner.Y, inner.Right - ir.Right - 3, inner.Height)
            End If
            Dim text As String = If(small Is Nothing, it.DisplayText, it.Text)
            Dim align As TextFormatFlags = TextFormatFlags.HorizontalCenter
            Dim b2 As RibbonButton = TryCast(it, RibbonButton)
            If small IsNot Nothing AndAlso b2 IsNot Nothing Then
                Select Case b2.TextAlignment
                    Case RibbonItem.RibbonItemTextAlignment.Left : align = TextFormatFlags.Left
                    Case RibbonItem.RibbonItemTextAlignment.Right : align = TextFormatFlags.Right
                End Select
            End If
            TextRenderer.DrawText(g, text, Font, inner, fore, flags Or align)
        End Sub

        ''' <summary>Draws an image; a disabled item's image is washed out with the background.</summary>
        Private Shared Sub DrawImage(ByVal g As Graphics, ByVal img As Image, ByVal r As Rectangle, ByVal enabled As Boolean, ByVal back As Color)
            g.DrawImage(img, r)
            If Not enabled Then
                Using b As New SolidBrush(Color.FromArgb(150, back))
                    g.FillRectangle(b, r)
                End Using
            End If
        End Sub

#End Region

#Region "Mouse"

        Private Function HitTest(ByVal p As Point) As Hit
            EnsureLayout()
            If m_orbBounds.Contains(p) Then Return New Hit With {.Target = m_orb}
            For Each it As RibbonItem In m_qat.Items
                If it.Visible AndAlso it.Bounds.Contains(p) Then Return New Hit With {.Target = it, .Arrow = it.ArrowBounds.Contains(p)}
            Next
            If m_qat.ArrowBounds.Contains(p) Then Return New Hit With {.Target = m_qat}
            For Each t As RibbonTab In m_tabs
                If t.Visible AndAlso t.HeaderBounds.Contains(p) Then Return New Hit With {.Target = t}
            Next
            If m_activeTab Is Nothing Then Return Nothing
            For Each panel As RibbonPanel In m_activeTab.Panels
                If Not panel.Visible OrElse Not panel.m_bounds.Contains(p) Then Continue For
                For Each it As RibbonItem In panel.Items
                    If Not it.Visible Then Continue For
                    Dim list As RibbonButtonList = TryCast(it, RibbonButtonList)
                    If list IsNot Nothing Then
                        For Each b As RibbonItem In list.Buttons
                            If b.Visible AndAlso b.Bounds.Contains(p) Then Return New Hit With {.Target = b, .Panel = panel}
                        Next
                        If list.ArrowBounds.Contains(p) Then Return New Hit With {.Target = list, .Arrow = True, .Panel = panel}
                    ElseIf Not TypeOf it Is RibbonSeparator AndAlso it.Bounds.Contains(p) Then
                        Return New Hit With {.Target = it, .Arrow = it.ArrowBounds.Contains(p), .Panel = panel}
                    End If
                Next
                Return New Hit With {.Target = panel, .Panel = panel}
            Next
            Return Nothing
        End Function

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim h As Hit = HitTest(e.Location)
            If h Is Nothing AndAlso m_hot Is Nothing Then Return
            If h IsNot Nothing AndAlso h.Same(m_hot) Then Return
            m_hot = h
            m_tip.Hide(Me)
            ResetMouseEventArgs()
            Invalidate()
        End Sub

        ''' <summary>Shows the hovered item's ToolTip under it, titled with its ToolTipTitle.</summary>
        Protected Overrides Sub OnMouseHover(ByVal e As EventArgs)
            MyBase.OnMouseHover(e)
            Dim it As RibbonItem = If(m_hot Is Nothing, Nothing, TryCast(m_hot.Target, RibbonItem))
            If it Is Nothing OrElse String.IsNullOrEmpty(it.ToolTip) Then Return
            m_tip.ToolTipTitle = it.ToolTipTitle
            m_tip.Show(it.ToolTip, Me, it.Bounds.X, it.Bounds.Bottom + 4, 5000)
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            MyBase.OnMouseLeave(e)
            m_tip.Hide(Me)
            m_hot = Nothing
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            m_tip.Hide(Me)
            If e.Button = MouseButtons.Left Then m_pressed = HitTest(e.Location)
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            Dim pressed As Hit = m_pressed
            m_pressed = Nothing
            Invalidate()
            If e.Button <> MouseButtons.Left OrElse pressed Is Nothing Then Return
            Dim h As Hit = HitTest(e.Location)
            If h Is Nothing OrElse Not h.Same(pressed) Then Return
            Dim target As Object = h.Target
            If TypeOf target Is RibbonItem AndAlso Not DirectCast(target, RibbonItem).Enabled Then Return

            If target Is m_orb Then
                RaiseEvent OrbClicked(Me, EventArgs.Empty)
                ShowOrbMenu()
            ElseIf target Is m_qat Then
                ShowMenu(m_qat.DropDownButtonItems, m_qat.ArrowBounds)
            ElseIf TypeOf target Is RibbonTab Then
                ActiveTab = DirectCast(target, RibbonTab)
            ElseIf TypeOf target Is RibbonPanel AndAlso DirectCast(target, RibbonPanel).Collapsed Then
                ShowMenu(PanelMenuItems(DirectCast(target, RibbonPanel)), DirectCast(target, RibbonPanel).m_bounds)
            ElseIf TypeOf target Is RibbonPanel Then
                DirectCast(target, RibbonPanel).OnClick()
            ElseIf TypeOf target Is RibbonButtonList Then
                ShowMenu(DirectCast(target, RibbonButtonList).DropDownItems, DirectCast(target, RibbonItem).Bounds)
            Else
                Dim it As RibbonItem = DirectCast(target, RibbonItem)
                If TypeOf it Is RibbonCheckBox Then
                    Check(it, Not it.Checked)
                    it.OnClick()
                ElseIf TypeOf it Is RibbonComboBox Then
                    Dim cb As RibbonComboBox = DirectCast(it, RibbonComboBox)
                    cb.OnDropDownShowing()
                    ShowMenu(cb.DropDownItems, cb.Bounds)
                Else
                    Dim b As RibbonButton = DirectCast(it, RibbonButton)
                    If h.Arrow OrElse b.Style = RibbonButtonStyle.DropDown Then
                        ShowMenu(b.DropDownItems, b.Bounds)
                    Else
                        Press(b, e)
                    End If
                End If
            End If
        End Sub

        ''' <summary>Sets Checked; a checked item of a CheckedGroup unchecks the rest of its group.</summary>
        Private Sub Check(ByVal it As RibbonItem, ByVal value As Boolean)
            If value AndAlso Not String.IsNullOrEmpty(it.CheckedGroup) Then
                For Each other As RibbonItem In AllItems()
                    If other IsNot it AndAlso other.CheckedGroup = it.CheckedGroup AndAlso other.Checked Then other.Checked = False
                Next
            End If
            it.Checked = value
        End Sub

        ''' <summary>A user click on a button: CheckOnClick first, then MouseUp and Click.</summary>
        Private Sub Press(ByVal b As RibbonButton, ByVal e As MouseEventArgs)
            If b.CheckOnClick Then Check(b, Not String.IsNullOrEmpty(b.CheckedGroup) OrElse Not b.Checked)
            b.OnMouseUp(e)
            b.OnClick()
        End Sub

#End Region

#Region "Drop-downs"

        Private Sub ShowMenu(ByVal items As IEnumerable(Of RibbonItem), ByVal under As Rectangle)
            m_dropDown.Items.Clear()
            FillMenu(m_dropDown.Items, items)
            If m_dropDown.Items.Count = 0 Then Return
            m_menu = m_dropDown
            m_dropDown.Show(Me, New Point(under.X, under.Bottom))
        End Sub

        Private Sub ShowOrbMenu()
            m_orb.Items.Clear()
            FillMenu(m_orb.Items, m_orb.MenuItems)
            ' Recent items without a text are empty slots.
            Dim recent As New List(Of RibbonItem)
            For Each it As RibbonItem In m_orb.RecentItems
                If Not String.IsNullOrEmpty(it.Text) Then recent.Add(it)
            Next
            If recent.Count > 0 Then
                m_orb.Items.Add(New ToolStripSeparator())
                FillMenu(m_orb.Items, recent)
            End If
            If m_orb.OptionItems.Count > 0 Then
                m_orb.Items.Add(New ToolStripSeparator())
                FillMenu(m_orb.Items, m_orb.OptionItems)
            End If
            m_menu = m_orb
            m_orb.Show(Me, New Point(m_orbBounds.X, m_orbBounds.Bottom))
        End Sub

        Private Sub FillMenu(ByVal target As ToolStripItemCollection, ByVal items As IEnumerable(Of RibbonItem))
            For Each it As RibbonItem In items
                If Not it.Visible Then Continue For
                If TypeOf it Is RibbonSeparator Then
                    target.Add(New ToolStripSeparator())
                    Continue For
                End If
                Dim mi As New ToolStripMenuItem(it.DisplayText, SmallImageOf(it))
                mi.Enabled = it.Enabled
                mi.Checked = it.Checked
                mi.ToolTipText = it.ToolTip
                Dim b As RibbonButton = TryCast(it, RibbonButton)
                If b IsNot Nothing AndAlso b.Style <> RibbonButtonStyle.Normal Then FillMenu(mi.DropDownItems, b.DropDownItems)
                Dim item As RibbonItem = it
                AddHandler mi.Click, Sub(sender As Object, e As EventArgs) MenuItemClicked(item)
                target.Add(mi)
            Next
        End Sub

        ''' <summary>Closes the open menu first, because the handlers may open modal dialogs.</summary>
        Private Sub MenuItemClicked(ByVal it As RibbonItem)
            Dim b As RibbonButton = TryCast(it, RibbonButton)
            If Not it.Enabled OrElse (b IsNot Nothing AndAlso b.Style = RibbonButtonStyle.DropDown AndAlso b.DropDownItems.Count > 0) Then Return
            If m_menu IsNot Nothing Then m_menu.Close()
            m_menu = Nothing
            If b IsNot Nothing Then
                Press(b, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
            Else
                If TypeOf it Is RibbonCheckBox Then Check(it, Not it.Checked)
                it.OnClick()
            End If
        End Sub

#End Region

    End Class

End Namespace
