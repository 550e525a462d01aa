Public Class DDComponent

    ''' <summary>
    ''' The hosted element. When it is itself a DDCanvas, this component is the page host rather
    ''' than an item on the page, and many branches below test for that case to change offsets,
    ''' handle visibility or menu items.
    ''' </summary>
    Friend WithEvents DdSubComponent1 As DDSubComponent

    ''' <summary>
    ''' The canvas given to the constructor and returned by getCanvas. Selection, stretching,
    ''' dragging and layering all go through it, and most handlers return early when it is Nothing.
    ''' </summary>
    Protected mDDCanvas As DDCanvas
    ''' <summary>
    ''' The sub-component is linked back to this host with setparentDDComponent before it is
    ''' positioned, sized and added as a child control. The new component is then registered in the
    ''' canvas's layered list, and the returned ID is kept for the ordering methods.
    ''' </summary>
    Public Sub New(ByRef subComponent As DDSubComponent, ByRef myCanvas As DDCanvas)
        MyBase.New()
        ' If any step fails, control jumps to the handler and the later steps do not run,
        ' including registration in the layered list.
        On Error GoTo errorHandler
        mDDCanvas = myCanvas
        ' WinForms raises an error when BackColor is set to Transparent on a control that lacks
        ' this style, so the style must be set before the transparent back color further down.
        SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        InitializeComponent()
        Me.BackColor = Color.Transparent
        ' The parent link is set before the sub-component is placed and added, so it already
        ' refers to this host during the following steps.
        subComponent.setparentDDComponent(Me)
        Me.DdSubComponent1 = subComponent
        ' An ordinary element fills the host from its origin. A page canvas is instead offset by
        ' one ldd width and one tdd height, which leaves room for handles along its left and top
        ' edges.
        If Not (TypeOf DdSubComponent1 Is DDCanvas) Then
            DdSubComponent1.Location = New Point(0, 0)
        Else
            DdSubComponent1.Location = New Point(Me.ldd.Width, Me.tdd.Height)
        End If
        DdSubComponent1.Name = "DdSubComponent1"
        ' The sub-component takes the host's size as it stands after InitializeComponent.
        DdSubComponent1.Size = New Size(Me.Width, Me.Height)

        Me.Controls.AddRange(New Control() {DdSubComponent1})

        ' The isDraggable setter also forces isSelectable to True, so each component built here
        ' starts out selectable.
        Me.isDraggable = True

        ' mOrderedID is whatever addToLayeredList returns. orderedID reports it only while a
        ' canvas exists, and each ordering method finds this component's node in the list by
        ' comparing that value.
        If Not getCanvas() Is Nothing Then
            mOrderedID = getCanvas.addToLayeredList(Me)
        End If
        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:New", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Backing flag for isLine. Selected and the drawing code read the field directly to choose
    ''' between the two endpoint handles and the eight box handles.
    ''' </summary>
    Private mIsLine As Boolean
    ''' <summary>
    ''' Setting True hides the eight box handles and shows originPoint and endPoint. Setting False
    ''' changes no visibility, so the handles keep whatever visibility they had.
    ''' </summary>
    Public Property isLine() As Boolean
        Get
            Return mIsLine
        End Get
        Set(ByVal Value As Boolean)
            mIsLine = Value
            If Value Then
                rdd.Visible = False
                ldd.Visible = False
                tdd.Visible = False
                bdd.Visible = False
                brdd.Visible = False
                bldd.Visible = False
                tlDD.Visible = False
                trdd.Visible = False
                originPoint.Visible = True
                endPoint.Visible = True
            End If
            ' Assigning Selected to itself runs its setter again, so the selection flags move onto
            ' whichever set of handles now applies and the canvas selection is re-registered.
            Me.Selected = Me.Selected

        End Set
    End Property

    ''' <summary>
    ''' Backing field of isHorizontallyStretchable, even though it is declared next to the vertical
    ''' property.
    ''' </summary>
    Private bisHorizontallyStretchable As Boolean
    ''' <summary>
    ''' Each setter assigns cursors to its own two edge handles and to the four corners, reading the
    ''' other flag's current value. The corner cursors therefore reflect whichever setter ran last.
    ''' For example, with horizontal already True, setting vertical to True gives the corners
    ''' SizeNWSE and SizeNESW, while setting it False gives SizeWE. A True value also forces
    ''' isSelectable on.
    ''' </summary>
    Public Property isVerticallyStretchable() As Boolean
        Get
            Return bisVerticallyStretchable
        End Get
        Set(ByVal Value As Boolean)
            bisVerticallyStretchable = Value
            If Value Then
                isSelectable = True
                ' A line uses diagonal cursors on every handle this setter touches, whatever the
                ' other stretch flag says.
                If isLine Then
                    bdd.Cursor = Cursors.SizeNWSE
                    tdd.Cursor = Cursors.SizeNWSE
                    brdd.Cursor = Cursors.SizeNWSE
                    trdd.Cursor = Cursors.SizeNESW
                    bldd.Cursor = Cursors.SizeNESW
                    tlDD.Cursor = Cursors.SizeNWSE
                Else
                    bdd.Cursor = Cursors.SizeNS
                    tdd.Cursor = Cursors.SizeNS
                    If isHorizontallyStretchable Then
                        brdd.Cursor = Cursors.SizeNWSE
                        trdd.Cursor = Cursors.SizeNESW
                        bldd.Cursor = Cursors.SizeNESW
                        tlDD.Cursor = Cursors.SizeNWSE
                    Else
                        brdd.Cursor = Cursors.SizeNS
                        trdd.Cursor = Cursors.SizeNS
                        bldd.Cursor = Cursors.SizeNS
                        tlDD.Cursor = Cursors.SizeNS
                    End If
                End If
            Else
                ' Turning vertical stretching off resets only tdd and bdd. rdd and ldd keep the
                ' cursors chosen by the horizontal setter.
                bdd.Cursor = Cursors.Default
                tdd.Cursor = Cursors.Default
                If isHorizontallyStretchable Then
                    brdd.Cursor = Cursors.SizeWE
                    trdd.Cursor = Cursors.SizeWE
                    bldd.Cursor = Cursors.SizeWE
                    tlDD.Cursor = Cursors.SizeWE
                Else
                    brdd.Cursor = Cursors.Default
                    trdd.Cursor = Cursors.Default
                    bldd.Cursor = Cursors.Default
                    tlDD.Cursor = Cursors.Default
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Backing field of isVerticallyStretchable.
    ''' </summary>
    Private bisVerticallyStretchable As Boolean
    ''' <summary>
    ''' This mirrors isVerticallyStretchable for the horizontal axis: it owns the rdd and ldd
    ''' cursors, shares the four corner cursors, and forces isSelectable on when True.
    ''' </summary>
    Public Property isHorizontallyStretchable() As Boolean
        Get
            Return bisHorizontallyStretchable
        End Get
        Set(ByVal Value As Boolean)
            bisHorizontallyStretchable = Value
            If Value Then
                isSelectable = True

                If isLine Then
                    bdd.Cursor = Cursors.SizeNWSE
                    tdd.Cursor = Cursors.SizeNWSE
                    brdd.Cursor = Cursors.SizeNWSE
                    trdd.Cursor = Cursors.SizeNESW
                    bldd.Cursor = Cursors.SizeNESW
                    tlDD.Cursor = Cursors.SizeNWSE
                Else
                    ' For a box, rdd and ldd resize left to right. The corners turn diagonal only
                    ' if vertical stretching is also on, and otherwise stay horizontal.
                    rdd.Cursor = Cursors.SizeWE
                    ldd.Cursor = Cursors.SizeWE
                    If isVerticallyStretchable Then
                        brdd.Cursor = Cursors.SizeNWSE
                        trdd.Cursor = Cursors.SizeNESW
                        bldd.Cursor = Cursors.SizeNESW
                        tlDD.Cursor = Cursors.SizeNWSE
                    Else
                        brdd.Cursor = Cursors.SizeWE
                        trdd.Cursor = Cursors.SizeWE
                        bldd.Cursor = Cursors.SizeWE
                        tlDD.Cursor = Cursors.SizeWE
                    End If
                End If
            Else
                rdd.Cursor = Cursors.Default
                ldd.Cursor = Cursors.Default
                ' With horizontal stretching off, the corners fall back to vertical resizing when
                ' that is still allowed, and otherwise to the default cursor.
                If Me.isVerticallyStretchable Then
                    brdd.Cursor = Cursors.SizeNS
                    trdd.Cursor = Cursors.SizeNS
                    bldd.Cursor = Cursors.SizeNS
                    tlDD.Cursor = Cursors.SizeNS
                Else
                    brdd.Cursor = Cursors.Default
                    trdd.Cursor = Cursors.Default
                    bldd.Cursor = Cursors.Default
                    tlDD.Cursor = Cursors.Default
                End If
            End If
        End Set
    End Property
    Private mstretchmode As Boolean
    ''' <summary>
    ''' The getter reports True only when the flag is set and at least one stretch direction is
    ''' allowed. A component that can stretch in neither direction therefore reads False even right
    ''' after grabcorner or grab sets it, and the *_stretch handlers do nothing for it.
    ''' </summary>
    Public Property stretchMode() As Boolean
        Get
            Return mstretchmode And (isHorizontallyStretchable Or isVerticallyStretchable)
        End Get
        Set(ByVal Value As Boolean)
            mstretchmode = Value
            If Value = False Then mstretchmode = False
        End Set
    End Property

    ''' <summary>
    ''' When True, stretchHelper skips both invalidating the metafile and revalidating the canvas.
    ''' </summary>
    Private skipRefreshDuringStretch As Boolean
    ''' <summary>
    ''' Blueprint of the sub-component captured by grabcorner just before a stretch begins.
    ''' </summary>
    Private originalStateBeforeGrabbingCorner As System.Xml.XmlNode
    ''' <summary>
    ''' Re-entry guard shared by the *_stretch handlers. Each one returns at once while it is set
    ''' and clears it on every exit path, including its error handler. The corner handlers clear it
    ''' before delegating to an edge handler, so that handler is not blocked.
    ''' </summary>
    Private inAStretch As Boolean
    Public StretchComponentOriginalSize As exactSize
    Public StretchComponentOriginalLocation As exactPoint
    ''' <summary>
    ''' MouseDown on any handle. The pointer offset inside the handle is converted from pixels to
    ''' points: dividing by the DPI gives inches, and UnitsToPoints turns inches into points. For
    ''' example, e.X = 48 at 96 DPI is 0.5 inch before conversion.
    ''' </summary>
    Private Sub grabcorner(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles bldd.MouseDown, ldd.MouseDown, tdd.MouseDown, trdd.MouseDown, bdd.MouseDown, rdd.MouseDown, brdd.MouseDown, tlDD.MouseDown, originPoint.MouseDown, endPoint.MouseDown
        On Error GoTo errorHandler
        ' The Graphics object is created only to read the screen DPI, and it is disposed right
        ' after the conversion.
        Dim canvasGraphics As Graphics = Me.CreateGraphics
        grabcorner(RulerConverter.UnitsToPoints(e.X / canvasGraphics.DpiX, supportedUnits.inch), RulerConverter.UnitsToPoints(e.Y / canvasGraphics.DpiY, supportedUnits.inch))
        canvasGraphics.Dispose()
        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:grabcorner", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Puts this component into stretch state. It turns stretchMode on, stores the interior offset
    ''' that the stretch handlers later use to warp the cursor back onto a handle, snapshots the
    ''' blueprint, starts fast background redrawing, and sets the canvas's StretchingComponents
    ''' flag, which makes drag route mouse moves to the stretch handlers. releaseStretch undoes the
    ''' last two steps.
    ''' </summary>
    Private Sub grabcorner(ByVal xOffsetPoints As Single, ByVal yOffsetPoints As Single)
        On Error GoTo errorHandler
        stretchMode = True
        minteriorX = xOffsetPoints
        minteriorY = yOffsetPoints
        originalStateBeforeGrabbingCorner = Me.DdSubComponent1.fullBluePrint(False)
        getCanvas.beginFastRedrawBackground()
        getCanvas.StretchingComponents = True
        ' stopResize stays True on the sub-component until releaseStretch clears it.
        Me.DdSubComponent1.stopResize = True
        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:grabcorner", False, True, 0, Nothing)
    End Sub


    ''' <summary>
    ''' Paints the handles straight onto g in device pixels, switching PageUnit to Pixel and
    ''' restoring it at the end. A handle's position comes from one of three sources: the committed
    ''' control position, a pending location converted from points, or the origin for the page host.
    ''' Nothing is drawn while the canvas suspends background updates.
    ''' </summary>
    Sub refreshHandles(ByVal g As Graphics, Optional ByVal withBorders As Boolean = False)
        If getCanvas().SuspendBackgroundUpdates Then Exit Sub
        Dim gUnit As GraphicsUnit
        Dim bXw, bYw, xOffset, yOffset As Integer
        Dim myX, myY As Integer
        ' Scroll offset in pixels, scaled by the canvas zoom and negated, so handles move up and
        ' left as the view scrolls. For example, a scroll of 100 px at zoom 2 gives -200.
        ' Assigning to Integer rounds any fraction.
        xOffset = -Me.getCanvas().DesignSpaceParent.ScrollX_Offset_px * Me.getCanvas().Zoom
        yOffset = -Me.getCanvas().DesignSpaceParent.ScrollY_Offset_px * Me.getCanvas().Zoom
        ' The caller's unit is saved here and restored before returning, so the caller's Graphics
        ' state is unchanged.
        gUnit = g.PageUnit
        g.PageUnit = GraphicsUnit.Pixel
        ' The page host draws relative to the canvas origin, shifted only by the scroll.
        If TypeOf DdSubComponent1 Is DDCanvas Then
            myX = 0
            myY = 0
            myX += xOffset
            myY += yOffset
        Else
            ' With no pending location, the committed Left and Top of the host control are used.
            If Me.DdSubComponent1.locationToUpdateOnNextDrawing Is Nothing Then
                myX = Me.Left
                myY = Me.Top
            Else
                ' Pending points become inches, then pixels through DPI and the sub-component's
                ' zoom, minus one tlDD width so the frame starts a handle's width outside the
                ' content. For example, 1 inch at 96 DPI and zoom 1.5 gives 144 px, and a tlDD
                ' width of 8 would give 136.
                myX = RulerConverter.PointsToUnits(Me.DdSubComponent1.locationToUpdateOnNextDrawing.x, supportedUnits.inch) * g.DpiX * Me.DdSubComponent1.Zoom - tlDD.Width
                myY = RulerConverter.PointsToUnits(Me.DdSubComponent1.locationToUpdateOnNextDrawing.y, supportedUnits.inch) * g.DpiY * Me.DdSubComponent1.Zoom - tlDD.Height
            End If
            ' The scroll is added only when no size is pending. Pending locations written by the
            ' stretch handlers already have the scroll in points subtracted.
            If Me.DdSubComponent1.sizeToUpdateOnNextDrawing Is Nothing Then
                myX += xOffset
                myY += yOffset
                bXw = 0
                bYw = 0
                'draw white around the background control
                If withBorders Then g.DrawRectangle(New Pen(Color.LightGray, tlDD.Width - 1), New Rectangle(myX + tlDD.Width \ 2, myY + tlDD.Width \ 2, Me.Width - tlDD.Width + 1, Me.Height - tlDD.Width + 1))
                ' A line shows only its two endpoint handles. With a pending location, each
                ' endpoint is placed from myX and myY by its current pixel difference from the
                ' other endpoint.
                If isLine Then

                    ' With no pending location, each endpoint is drawn at its own position plus
                    ' the scroll.
                    If Me.DdSubComponent1.locationToUpdateOnNextDrawing Is Nothing Then
                        originPoint.PaintNow(g, originPoint.Left + xOffset, originPoint.Top + yOffset)
                        endPoint.PaintNow(g, endPoint.Left + xOffset, endPoint.Top + yOffset)
                    Else
                        ' The four-way split uses the current relative placement of the endpoints.
                        ' Here the origin is below and left of the end, so the end is drawn at the
                        ' top and shifted right, and the origin is drawn at the left and shifted
                        ' down.
                        If originPoint.Top > endPoint.Top And originPoint.Left < endPoint.Left Then
                            endPoint.PaintNow(g, myX + endPoint.Left - originPoint.Left, myY)
                            originPoint.PaintNow(g, myX, myY + originPoint.Top - endPoint.Top)
                        ElseIf originPoint.Top < endPoint.Top And originPoint.Left < endPoint.Left Then
                            endPoint.PaintNow(g, myX, myY)
                            originPoint.PaintNow(g, myX + endPoint.Left - originPoint.Left, myY + endPoint.Top - originPoint.Top)
                        ElseIf originPoint.Left > endPoint.Left And originPoint.Top < endPoint.Top Then
                            endPoint.PaintNow(g, myX + originPoint.Left - endPoint.Left, myY)
                            originPoint.PaintNow(g, myX, myY + endPoint.Top - originPoint.Top)
                        ElseIf endPoint.Top = originPoint.Top Then
                            ' Both endpoints share a Top, so the line is horizontal and both
                            ' handles are drawn half a handle height below myY.
                            If originPoint.Left > endPoint.Left Then
                                originPoint.PaintNow(g, myX + originPoint.Left - endPoint.Left, myY + originPoint.Height \ 2)
                                endPoint.PaintNow(g, myX, myY + originPoint.Height \ 2)
                            Else
                                originPoint.PaintNow(g, myX + endPoint.Left - originPoint.Left, myY + originPoint.Height \ 2)
                                endPoint.PaintNow(g, myX, myY + originPoint.Height \ 2)
                            End If
                        ElseIf endPoint.Left = originPoint.Left Then
                            ' Both endpoints share a Left, so the line is vertical and both
                            ' handles are drawn half a handle width right of myX.
                            If originPoint.Top > endPoint.Top Then
                                originPoint.PaintNow(g, myX + originPoint.Width \ 2, myY + originPoint.Top - endPoint.Top)
                                endPoint.PaintNow(g, myX + originPoint.Width \ 2, myY)
                            Else
                                originPoint.PaintNow(g, myX + originPoint.Width \ 2, myY + endPoint.Top - originPoint.Top)
                                endPoint.PaintNow(g, myX + originPoint.Width \ 2, myY)
                            End If
                        Else
                            ' The remaining case is an origin below and right of the end: the end
                            ' goes to the top-left and the origin is offset by the difference.
                            endPoint.PaintNow(g, myX, myY)
                            originPoint.PaintNow(g, myX + originPoint.Left - endPoint.Left, myY + originPoint.Top - endPoint.Top)
                        End If
                    End If
                Else
                    ' Each box handle is drawn at its own offset inside the host, added to the
                    ' host's screen position.
                    ldd.PaintNow(g, myX + ldd.Left, myY + ldd.Top)
                    tdd.PaintNow(g, myX + tdd.Left, myY + tdd.Top)
                    tlDD.PaintNow(g, myX + tlDD.Left, myY + tlDD.Top)
                    bdd.PaintNow(g, myX + bdd.Left, myY + bdd.Top)
                    bldd.PaintNow(g, myX + bldd.Left, myY + bldd.Top)
                    rdd.PaintNow(g, myX + rdd.Left, myY + rdd.Top)
                    trdd.PaintNow(g, myX + trdd.Left, myY + trdd.Top)
                    brdd.PaintNow(g, myX + brdd.Left, myY + brdd.Top)
                End If
            Else
                ' Pending size in pixels plus one handle width minus 1. The far handles sit at
                ' that distance and the middle handles at half of it. For example, 2 inches at 96
                ' DPI and zoom 1 is 192 px, so with an 8 px handle bXw is 199, and tdd and bdd
                ' land at myX + 99 by integer division.
                bXw = CInt(RulerConverter.PointsToUnits(Me.DdSubComponent1.sizeToUpdateOnNextDrawing.width, supportedUnits.inch) * g.DpiX * Me.DdSubComponent1.Zoom) + tlDD.Width - 1
                bYw = CInt(RulerConverter.PointsToUnits(Me.DdSubComponent1.sizeToUpdateOnNextDrawing.height, supportedUnits.inch) * g.DpiY * Me.DdSubComponent1.Zoom) + tlDD.Height - 1
                If withBorders Then g.DrawRectangle(New Pen(Color.LightGray, tlDD.Width - 1), New Rectangle(myX + tlDD.Width \ 2, myY + tlDD.Height \ 2, bXw, bYw))
                If Not isLine Then
                    tlDD.PaintNow(g, myX, myY)
                    trdd.PaintNow(g, myX + bXw, myY)
                    bldd.PaintNow(g, myX, myY + bYw)
                    brdd.PaintNow(g, myX + bXw, myY + bYw)
                    ldd.PaintNow(g, myX, myY + bYw \ 2)
                    rdd.PaintNow(g, myX + bXw, myY + bYw \ 2)
                    tdd.PaintNow(g, myX + bXw \ 2, myY)
                    bdd.PaintNow(g, myX + bXw \ 2, myY + bYw)
                Else
                    ' While a line is being stretched, its endpoints are drawn at their current
                    ' Location plus the scroll. LineStretch_MouseMove keeps moving those
                    ' Locations.
                    originPoint.PaintNow(g, originPoint.Left + xOffset, originPoint.Top + yOffset)
                    endPoint.PaintNow(g, endPoint.Left + xOffset, endPoint.Top + yOffset)
                End If
            End If
        End If
        ' Restores the caller's page unit.
        g.PageUnit = gUnit
    End Sub

    ''' <summary>
    ''' Mirrors refreshHandles position for position but calls EraseNow with the canvas background
    ''' bitmap. The two methods must stay in step, or erased spots will not match painted ones and
    ''' handle traces will remain.
    ''' </summary>
    Sub eraseHandles(ByVal g As Graphics, Optional ByVal withBorders As Boolean = False)
        If getCanvas().SuspendBackgroundUpdates Then Exit Sub
        ' The page unit is saved at declaration here and restored before returning, as in
        ' refreshHandles.
        Dim gUnit As GraphicsUnit = g.PageUnit
        Dim bXw, bYw, xOffset, yOffset As Integer
        Dim myX, myY As Integer
        xOffset = -Me.getCanvas().DesignSpaceParent.ScrollX_Offset_px * Me.getCanvas().Zoom
        yOffset = -Me.getCanvas().DesignSpaceParent.ScrollY_Offset_px * Me.getCanvas().Zoom

        ' Both methods compute pixel positions in device pixels, so they need the same unit.
        g.PageUnit = GraphicsUnit.Pixel
        If TypeOf DdSubComponent1 Is DDCanvas Then
            myX = 0
            myY = 0
            myX += xOffset
            myY += yOffset
        Else
            If Me.DdSubComponent1.locationToUpdateOnNextDrawing Is Nothing Then
                myX = Me.Left
                myY = Me.Top
            Else
                myX = RulerConverter.PointsToUnits(Me.DdSubComponent1.locationToUpdateOnNextDrawing.x, supportedUnits.inch) * g.DpiX * Me.DdSubComponent1.Zoom - tlDD.Width
                myY = RulerConverter.PointsToUnits(Me.DdSubComponent1.locationToUpdateOnNextDrawing.y, supportedUnits.inch) * g.DpiY * Me.DdSubComponent1.Zoom - tlDD.Height
            End If
            If Me.DdSubComponent1.sizeToUpdateOnNextDrawing Is Nothing Then
                myX += xOffset
                myY += yOffset
                bXw = 0
                bYw = 0
                If withBorders Then
                    g.DrawRectangle(New Pen(Color.LightGray, tlDD.Width - 1), New Rectangle(myX + tlDD.Width \ 2, myY + tlDD.Width \ 2, Me.Width - tlDD.Width + 1, Me.Height - tlDD.Width + 1))
                End If
                If isLine Then

                    If Me.DdSubComponent1.locationToUpdateOnNextDrawing Is Nothing Then
                        ' EraseNow receives the canvas background bitmap so it can copy back the
                        ' pixels the handle had covered.
                        originPoint.EraseNow(g, originPoint.Left + xOffset, originPoint.Top + yOffset, getCanvas().mBackGroundBMP)
                        endPoint.EraseNow(g, endPoint.Left + xOffset, endPoint.Top + yOffset, getCanvas().mBackGroundBMP)
                    Else
                        If originPoint.Top > endPoint.Top And originPoint.Left < endPoint.Left Then
                            endPoint.EraseNow(g, myX + endPoint.Left - originPoint.Left, myY, getCanvas().mBackGroundBMP)
                            originPoint.EraseNow(g, myX, myY + originPoint.Top - endPoint.Top, getCanvas().mBackGroundBMP)
                        ElseIf originPoint.Top < endPoint.Top And originPoint.Left < endPoint.Left Then
                            endPoint.EraseNow(g, myX, myY, getCanvas().mBackGroundBMP)
                            originPoint.EraseNow(g, myX + endPoint.Left - originPoint.Left, myY + endPoint.Top - originPoint.Top, getCanvas().mBackGroundBMP)
                        ElseIf originPoint.Left > endPoint.Left And originPoint.Top < endPoint.Top Then
                            endPoint.EraseNow(g, myX + originPoint.Left - endPoint.Left, myY, getCanvas().mBackGroundBMP)
                            originPoint.EraseNow(g, myX, myY + endPoint.Top - originPoint.Top, getCanvas().mBackGroundBMP)
                        ElseIf endPoint.Top = originPoint.Top Then
                            If originPoint.Left > endPoint.Left Then
                                originPoint.EraseNow(g, myX + originPoint.Left - endPoint.Left, myY + originPoint.Height \ 2, getCanvas().mBackGroundBMP)
                                endPoint.EraseNow(g, myX, myY + originPoint.Height \ 2, getCanvas().mBackGroundBMP)
                            Else
                                originPoint.EraseNow(g, myX + endPoint.Left - originPoint.Left, myY + originPoint.Height \ 2, getCanvas().mBackGroundBMP)
                                endPoint.EraseNow(g, myX, myY + originPoint.Height \ 2, getCanvas().mBackGroundBMP)
                            End If
                        ElseIf endPoint.Left = originPoint.Left Then
                            If originPoint.Top > endPoint.Top Then
                                originPoint.EraseNow(g, myX + originPoint.Width \ 2, myY + originPoint.Top - endPoint.Top, getCanvas().mBackGroundBMP)
                                endPoint.EraseNow(g, myX + originPoint.Width \ 2, myY, getCanvas().mBackGroundBMP)
                            Else
                                originPoint.EraseNow(g, myX + originPoint.Width \ 2, myY + endPoint.Top - originPoint.Top, getCanvas().mBackGroundBMP)
                                endPoint.EraseNow(g, myX + originPoint.Width \ 2, myY, getCanvas().mBackGroundBMP)
                            End If
                        Else
                            endPoint.EraseNow(g, myX, myY, getCanvas().mBackGroundBMP)
                            originPoint.EraseNow(g, myX + originPoint.Left - endPoint.Left, myY + originPoint.Top - endPoint.Top, getCanvas().mBackGroundBMP)
                        End If
                    End If
                Else
                    ' The same offsets as the matching paint calls in refreshHandles.
                    ldd.EraseNow(g, myX + ldd.Left, myY + ldd.Top, getCanvas().mBackGroundBMP)
                    tdd.EraseNow(g, myX + tdd.Left, myY + tdd.Top, getCanvas().mBackGroundBMP)
                    tlDD.EraseNow(g, myX + tlDD.Left, myY + tlDD.Top, getCanvas().mBackGroundBMP)
                    bdd.EraseNow(g, myX + bdd.Left, myY + bdd.Top, getCanvas().mBackGroundBMP)
                    bldd.EraseNow(g, myX + bldd.Left, myY + bldd.Top, getCanvas().mBackGroundBMP)
                    rdd.EraseNow(g, myX + rdd.Left, myY + rdd.Top, getCanvas().mBackGroundBMP)
                    trdd.EraseNow(g, myX + trdd.Left, myY + trdd.Top, getCanvas().mBackGroundBMP)
                    brdd.EraseNow(g, myX + brdd.Left, myY + brdd.Top, getCanvas().mBackGroundBMP)
                End If

            Else
                ' The same pending-size arithmetic as refreshHandles, so each handle is erased
                ' exactly where it was painted.
                bXw = CInt(RulerConverter.PointsToUnits(Me.DdSubComponent1.sizeToUpdateOnNextDrawing.width, supportedUnits.inch) * g.DpiX * Me.DdSubComponent1.Zoom) + tlDD.Width - 1
                bYw = CInt(RulerConverter.PointsToUnits(Me.DdSubComponent1.sizeToUpdateOnNextDrawing.height, supportedUnits.inch) * g.DpiY * Me.DdSubComponent1.Zoom) + tlDD.Height - 1
                If withBorders Then g.DrawRectangle(New Pen(Color.LightGray, tlDD.Width - 1), New Rectangle(myX + tlDD.Width \ 2, myY + tlDD.Height \ 2, bXw, bYw))
                If Not isLine Then
                    tlDD.EraseNow(g, myX, myY, getCanvas().mBackGroundBMP)
                    trdd.EraseNow(g, myX + bXw, myY, getCanvas().mBackGroundBMP)
                    bldd.EraseNow(g, myX, myY + bYw, getCanvas().mBackGroundBMP)
                    brdd.EraseNow(g, myX + bXw, myY + bYw, getCanvas().mBackGroundBMP)
                    ldd.EraseNow(g, myX, myY + bYw \ 2, getCanvas().mBackGroundBMP)
                    rdd.EraseNow(g, myX + bXw, myY + bYw \ 2, getCanvas().mBackGroundBMP)
                    tdd.EraseNow(g, myX + bXw \ 2, myY, getCanvas().mBackGroundBMP)
                    bdd.EraseNow(g, myX + bXw \ 2, myY + bYw, getCanvas().mBackGroundBMP)
                Else
                    originPoint.EraseNow(g, originPoint.Left + xOffset, originPoint.Top + yOffset, getCanvas().mBackGroundBMP)
                    endPoint.EraseNow(g, endPoint.Left + xOffset, endPoint.Top + yOffset, getCanvas().mBackGroundBMP)
                End If
            End If
        End If
        ' Restores the caller's page unit.
        g.PageUnit = gUnit
    End Sub


    ''' <summary>
    ''' Ends a stretch. It clears the shared drag flag, lets the canvas finish, turns stretchMode
    ''' off, clears StretchingComponents so drag stops routing moves to the stretch handlers,
    ''' re-enables resizing, and invalidates the metafile so the element is re-rendered at its final
    ''' size. Handle MouseUp events call it, and so does drop when the clicked control is still
    ''' stretching.
    ''' </summary>
    Sub releaseStretch(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles bldd.MouseUp, ldd.MouseUp, tdd.MouseUp, trdd.MouseUp, bdd.MouseUp, rdd.MouseUp, brdd.MouseUp, tlDD.MouseUp, originPoint.MouseUp, endPoint.MouseUp
        On Error GoTo errorHandler
        mdragmode = False
        getCanvas.endStretch()
        stretchMode = False
        getCanvas.StretchingComponents = False
        DdSubComponent1.stopResize = False
        DdSubComponent1.metaFileValid = False
        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:releaseStretch", False, True, 0, Nothing)
    End Sub


    ''' <summary>
    ''' Stretch handler for line components. It moves originPoint and endPoint in pixels according
    ''' to the handle recorded at mouse-down, derives the pending bounding box from the two
    ''' endpoints, and hands that box to the canvas.
    ''' </summary>
    Private Sub LineStretch_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles originPoint.MouseMove, endPoint.MouseMove

        'Attention to Line pointers while dragging
        Dim g As Graphics = getCanvas.CreateGraphics()

        ' Bounding box of both endpoint handles. It starts at the smaller coordinate and reaches
        ' the far edge of the other handle. For example, origin X 10 and end X 50 with width 8
        ' give X 10 and Width 48.
        Dim rectToErase As New Rectangle

        'change the rectToErase to the new combined width and height
        If originPoint.Location.X < endPoint.Location.X Then
            rectToErase.X = originPoint.Location.X
            rectToErase.Width = endPoint.Location.X + endPoint.Width - rectToErase.X
        Else
            rectToErase.X = endPoint.Location.X
            rectToErase.Width = originPoint.Location.X + originPoint.Width - rectToErase.X
        End If

        If originPoint.Location.Y < endPoint.Location.Y Then
            rectToErase.Y = originPoint.Location.Y
            rectToErase.Height = endPoint.Location.Y + endPoint.Height - rectToErase.Y
        Else
            rectToErase.Y = endPoint.Location.Y
            rectToErase.Height = originPoint.Location.Y + originPoint.Height - rectToErase.Y
        End If

        ' Device pixels, the same unit in which the endpoint Locations are stored.
        g.PageUnit = GraphicsUnit.Pixel
        Dim c As DDSubComponent = DdSubComponent1
        ' Unlike in refreshHandles, the scroll is added here: it takes the mouse position from
        ' visible coordinates to the control coordinates used by the endpoint Locations.
        Dim xOffset As Integer = Me.getCanvas().DesignSpaceParent.ScrollX_Offset_px * Me.getCanvas().Zoom
        Dim yOffset As Integer = Me.getCanvas().DesignSpaceParent.ScrollY_Offset_px * Me.getCanvas().Zoom
        ' The handle is read from the clickedItem of the canvas's host component, which grab set
        ' at mouse-down. A box handle pins originPoint to the opposite corner of the current box
        ' and puts endPoint under the mouse.
        Select Case getCanvas.ParentDDComponent.clickedItem.ClickHandle
            Case ClickedVirtualControl.HandleTypes.TopRightHandle, ClickedVirtualControl.HandleTypes.RightHandle
                ' The right-side handles pin the origin to the bottom-left. The end follows the
                ' mouse, raised by half a handle height.
                originPoint.Location = New Point(Me.Left, Me.Top + Me.Height - originPoint.Height)
                endPoint.Location = New Point(CInt(e.X + xOffset), CInt(e.Y - endPoint.Height \ 2 + yOffset))

            Case ClickedVirtualControl.HandleTypes.TopLeftHandle, ClickedVirtualControl.HandleTypes.TopHandle
                'always move other end to the bottom-right
                originPoint.Location = New Point(Me.Left + Me.Width - originPoint.Width, Me.Top + Me.Height - originPoint.Height)
                ' The end is centred on the mouse on both axes.
                endPoint.Location = New Point(CInt(e.X - endPoint.Width \ 2 + xOffset), CInt(e.Y - endPoint.Height \ 2 + yOffset))

            Case ClickedVirtualControl.HandleTypes.BottomLeftHandle, ClickedVirtualControl.HandleTypes.LeftHandle
                ' The left-side handles pin the origin to the top-right, and the end follows the
                ' mouse.
                originPoint.Location = New Point(Me.Left + Me.Width - originPoint.Width, Me.Top)
                endPoint.Location = New Point(CInt(e.X - endPoint.Width \ 2 + xOffset), CInt(e.Y + yOffset))

            Case ClickedVirtualControl.HandleTypes.BottomRightHandle, ClickedVirtualControl.HandleTypes.BottomHandle
                'always move other end to the top-left
                originPoint.Location = New Point(Me.Left, Me.Top)
                ' The end follows the mouse without centring.
                endPoint.Location = New Point(CInt(e.X + xOffset), CInt(e.Y + yOffset))


            ' Dragging an endpoint handle moves only that endpoint. The other endpoint stays where
            ' it was.
            Case ClickedVirtualControl.HandleTypes.originPointLineHandle
                originPoint.Location = New Point(CInt(e.X + xOffset), CInt(e.Y + yOffset))
            Case ClickedVirtualControl.HandleTypes.endPointLineHandle
                endPoint.Location = New Point(CInt(e.X + xOffset), CInt(e.Y + yOffset))

        End Select

        With Me

            Dim newLocationPoints As exactPoint
            Dim newSizePoints As exactSize
            ' The scroll offset in points is subtracted from the new location, matching the box
            ' stretch handlers so refreshHandles can use the pending location without adding
            ' scroll.
            Dim scrollX_Offset_pts As Single = getCanvas.DesignSpaceParent.ScrollX_Offset_pts
            Dim scrollY_Offset_pts As Single = getCanvas.DesignSpaceParent.ScrollY_Offset_pts
            Dim zoom As Single = getCanvas.Zoom


            ' Location is the upper-left endpoint's pixel position plus one handle width,
            ' converted to points at the canvas zoom. Size is the span between the endpoints minus
            ' one handle width. For example, origin Left 20 and end Left 120 with an 8 px handle
            ' at zoom 1 and 96 DPI give an x of 28/96 inch and a width of 92/96 inch, both then
            ' converted to points.
            If .originPoint.Left < .endPoint.Left And .originPoint.Top >= .endPoint.Top Then
                newLocationPoints = New exactPoint(MidaDex.RulerConverter.UnitsToPoints((.originPoint.Left + .endPoint.Width) / zoom / g.DpiX, supportedUnits.inch) - scrollX_Offset_pts, MidaDex.RulerConverter.UnitsToPoints((.endPoint.Top + .endPoint.Width) / zoom / g.DpiX, supportedUnits.inch) - scrollY_Offset_pts)
                newSizePoints = New exactSize(MidaDex.RulerConverter.UnitsToPoints((.endPoint.Left - .originPoint.Left - .endPoint.Width) / zoom / g.DpiX, supportedUnits.inch), MidaDex.RulerConverter.UnitsToPoints((.originPoint.Top - .endPoint.Top - .endPoint.Width) / zoom / g.DpiX, supportedUnits.inch))

            ' The origin is at or right of the end and below it, so the end supplies both the left
            ' and the top.
            ElseIf .originPoint.Left >= .endPoint.Left And .originPoint.Top > .endPoint.Top Then
                newLocationPoints = New exactPoint(MidaDex.RulerConverter.UnitsToPoints((.endPoint.Left + .endPoint.Width) / zoom / g.DpiX, supportedUnits.inch) - scrollX_Offset_pts, MidaDex.RulerConverter.UnitsToPoints((.endPoint.Top + .endPoint.Width) / zoom / g.DpiX, supportedUnits.inch) - scrollY_Offset_pts)
                newSizePoints = New exactSize(MidaDex.RulerConverter.UnitsToPoints((.originPoint.Left - .endPoint.Left - .endPoint.Width) / zoom / g.DpiX, supportedUnits.inch), MidaDex.RulerConverter.UnitsToPoints((.originPoint.Top - .endPoint.Top - .endPoint.Width) / zoom / g.DpiX, supportedUnits.inch))

            ' The origin is right of the end and at or above it, so the end supplies the left and
            ' the origin supplies the top.
            ElseIf .originPoint.Left > .endPoint.Left And .originPoint.Top <= .endPoint.Top Then
                newLocationPoints = New exactPoint(MidaDex.RulerConverter.UnitsToPoints((.endPoint.Left + .endPoint.Width) / zoom / g.DpiX, supportedUnits.inch) - scrollX_Offset_pts, MidaDex.RulerConverter.UnitsToPoints((.originPoint.Top + .endPoint.Width) / zoom / g.DpiX, supportedUnits.inch) - scrollY_Offset_pts)
                newSizePoints = New exactSize(MidaDex.RulerConverter.UnitsToPoints((.originPoint.Left - .endPoint.Left - .endPoint.Width) / zoom / g.DpiX, supportedUnits.inch), MidaDex.RulerConverter.UnitsToPoints((.endPoint.Top - .originPoint.Top - .endPoint.Width) / zoom / g.DpiX, supportedUnits.inch))

            ' The origin is at or left of the end and above it, so the origin supplies both
            ' coordinates.
            ElseIf .originPoint.Left <= .endPoint.Left And .originPoint.Top < .endPoint.Top Then
                newLocationPoints = New exactPoint(MidaDex.RulerConverter.UnitsToPoints((.originPoint.Left + .endPoint.Width) / zoom / g.DpiX, supportedUnits.inch) - scrollX_Offset_pts, MidaDex.RulerConverter.UnitsToPoints((.originPoint.Top + .endPoint.Width) / zoom / g.DpiX, supportedUnits.inch) - scrollY_Offset_pts)
                newSizePoints = New exactSize(MidaDex.RulerConverter.UnitsToPoints((.endPoint.Left - .originPoint.Left - .endPoint.Width) / zoom / g.DpiX, supportedUnits.inch), MidaDex.RulerConverter.UnitsToPoints((.endPoint.Top - .originPoint.Top - .endPoint.Width) / zoom / g.DpiX, supportedUnits.inch))

            ' Coincident endpoints use the origin's position, and the span in each direction goes
            ' negative by one handle width.
            ElseIf .originPoint.Left = .endPoint.Left And .originPoint.Top = .endPoint.Top Then
                newLocationPoints = New exactPoint(MidaDex.RulerConverter.UnitsToPoints((.originPoint.Left + .endPoint.Width) / zoom / g.DpiX, supportedUnits.inch) - scrollX_Offset_pts, MidaDex.RulerConverter.UnitsToPoints((.originPoint.Top + .endPoint.Width) / zoom / g.DpiX, supportedUnits.inch) - scrollY_Offset_pts)
                newSizePoints = New exactSize(MidaDex.RulerConverter.UnitsToPoints((.endPoint.Left - .originPoint.Left - .endPoint.Width) / zoom / g.DpiX, supportedUnits.inch), MidaDex.RulerConverter.UnitsToPoints((.endPoint.Top - .originPoint.Top - .endPoint.Width) / zoom / g.DpiX, supportedUnits.inch))
            Else
                MsgBox("unhandled condition in the mouse move of end point")
                newLocationPoints = Nothing
                newSizePoints = Nothing
            End If


            ' Stores the pending box on the sub-component and then asks the canvas to apply it.
            ' refreshHandles and eraseHandles read these same values.
            .DdSubComponent1.locationToUpdateOnNextDrawing = newLocationPoints
            .DdSubComponent1.sizeToUpdateOnNextDrawing = newSizePoints
            getCanvas.StretchComponents(False, Nothing)

        End With
        ' Disposes the canvas Graphics created at the start of this method.
        g.Dispose()
    End Sub


    ''' <summary>
    ''' Forces a re-render of the sub-component and a full revalidation of the canvas, unless
    ''' skipRefreshDuringStretch is set.
    ''' </summary>
    Private Sub stretchHelper()
        If Not skipRefreshDuringStretch Then
            DdSubComponent1.metaFileValid = False
            getCanvas.validateSettings(True, True)
        End If
    End Sub

    ''' <summary>
    ''' Bottom-edge stretch. The top stays fixed and the height grows by the pointer's distance
    ''' below the handle. Because e.Y is relative to bdd, pixels become points through the DPI and
    ''' are then divided by the zoom. For example, e.Y = 24 at 96 DPI is 0.25 inch before
    ''' conversion, and at zoom 2 only half of that is added to the height.
    ''' </summary>
    Sub b_stretch(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles bdd.MouseMove
        Dim dh As Boolean
        On Error GoTo errorHandler
        ' Re-entry guard. A move event that arrives while another stretch step is still running is
        ' dropped.
        If inAStretch Then Exit Sub
        inAStretch = True

        Dim g As Graphics = Me.CreateGraphics
        Dim newSizeY As Single
        Dim addon As Single = 0

        ' When the sender is a DDCanvas, e is in that canvas's coordinates, so the host's bottom
        ' edge in pixels is subtracted to leave only the distance past the edge.
        If TypeOf sender Is DDCanvas Then addon = CSng(Me.Top + Me.Height)

        newSizeY = RulerConverter.UnitsToPoints((e.Y - addon) / g.DpiY, supportedUnits.inch)

        'If e.y remained constant (aka the mouse is still) but the sizetoupdate grows per the current zoom, the object will grow
        newSizeY += getCanvas.DesignSpaceParent.ScrollY_Offset_pts * getCanvas.Zoom
        ' Nothing happens unless a stretch is active and vertical stretching is allowed.
        If stretchMode And Me.isVerticallyStretchable Then
            'perform the stretch here
            If Not (newSizeY = lastY) And Not (newSizeY = lastlastY) Then
                ' Only the height changes, by the movement divided by the sub-component's zoom.
                ' The location is the committed top-left minus the scroll in points, which is the
                ' form refreshHandles expects.
                Me.DdSubComponent1.sizeToUpdateOnNextDrawing = New exactSize(DdSubComponent1.componentWidth, DdSubComponent1.componentHeight + newSizeY / DdSubComponent1.Zoom)
                Me.DdSubComponent1.locationToUpdateOnNextDrawing = New exactPoint(DdSubComponent1.componentLeft - getCanvas.DesignSpaceParent.ScrollX_Offset_pts, DdSubComponent1.componentTop - getCanvas.DesignSpaceParent.ScrollY_Offset_pts)

                getCanvas.StretchComponents(False, Nothing)
            End If
            ' The history is shifted even when the value matched and no update was made. Repeated
            ' values are therefore rejected against the last two samples, which also absorbs an
            ' A-B-A flicker.
            lastlastY = lastY
            lastY = newSizeY
            'check for a line here
            Dim oX As Single 'e.x is the old X in pts, newX is the new x in pts
            ' Horizontal offset inside the handle, in points. Only lines use it, to swing the free
            ' endpoint sideways.
            oX = RulerConverter.UnitsToPoints(e.X / g.DpiX, supportedUnits.inch)
            ' A line reacts only when the horizontal position differs from both of the last two
            ' horizontal samples.
            If isLine And Not oX = lastX And Not oX = lastlastX Then
                Dim currentMouse As Point = Me.PointToScreen(Cursor.Position)
                'move the bottomleft\topright dd handle but the latest grabbed should be the one moving
                If e.X >= Me.endPoint.Width Then
                    ' The pointer has passed the handle's right side. The endpoints move onto the
                    ' tlDD and brdd corners, and the grabbed endpoint keeps moving. dh then
                    ' requests a cursor warp.
                    If originPoint Is sender Then
                        originPoint.Location = brdd.Location
                        endPoint.Location = tlDD.Location
                    Else
                        originPoint.Location = tlDD.Location
                        endPoint.Location = brdd.Location
                    End If
                    dh = True
                ElseIf e.Y < 0 Then
                    ' The pointer is above the handle. The endpoints move onto the bldd and trdd
                    ' corners instead.
                    If originPoint Is sender Then
                        originPoint.Location = bldd.Location
                        endPoint.Location = trdd.Location
                    Else
                        originPoint.Location = trdd.Location
                        endPoint.Location = bldd.Location
                    End If
                Else
                    ' The pointer is inside the handle, so there is nothing to swing. This early
                    ' exit skips the common cleanup, so it disposes g and clears the guard itself.
                    g.Dispose()
                    inAStretch = False
                    Exit Sub
                End If


                ' Widens the pending box by the absolute horizontal offset at the current zoom.
                ' The height comes from the committed size, not from the height stored just above.
                Me.DdSubComponent1.sizeToUpdateOnNextDrawing = New exactSize(DdSubComponent1.componentWidth + Math.Abs(oX / DdSubComponent1.Zoom), DdSubComponent1.componentHeight)
                getCanvas.StretchComponents(False, Nothing)
                lastlastX = lastX
                lastX = oX

            End If

            ' Moves the cursor back onto the sender handle at the interior offset recorded by grab
            ' or grabcorner, converted from points to pixels, so the next move is measured from
            ' the handle again. The cast needs a Label sender; any other sender sends control to
            ' the error handler, which clears the guard.
            If dh Then
                Cursor.Position = PointToScreen(New Point(CType(sender, Label).Left + CType(RulerConverter.PointsToUnits(minteriorX, supportedUnits.inch) * g.DpiX, Integer), CType(sender, Label).Top + CType(RulerConverter.PointsToUnits(minteriorY, supportedUnits.inch) * g.DpiY, Integer)))
            End If
        End If
        g.Dispose()
        inAStretch = False
        Exit Sub
errorHandler:
        inAStretch = False
        Debugger.errorOut("DDComponent:b_stretch", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Top-edge stretch. The bottom stays fixed: a positive moveY moves the top down and shrinks
    ''' the height, and a negative one grows the element upward. For example, top 100 and height 50
    ''' with moveY 10 at zoom 1 give top 110 and height 40.
    ''' </summary>
    Sub t_stretch(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tdd.MouseMove
        Dim dh As Boolean
        On Error GoTo errorHandler
        'to handle a double reaction, protect pass in and wait for the end
        If inAStretch Then Exit Sub
        ' The guard is set before any work and cleared on every exit path.
        inAStretch = True

        Dim g As Graphics = Me.CreateGraphics
        Dim newLocationX, newLocationY, newSizeX, newSizeY As Single
        Dim moveY As Single
        Dim addon As Single = 0

        ' With a canvas sender, the host's top edge in pixels is subtracted so that moveY is
        ' relative to the edge.
        If TypeOf sender Is DDCanvas Then addon = CSng(Me.Top)

        moveY = RulerConverter.UnitsToPoints((e.Y - addon) / g.DpiY, supportedUnits.inch)


        'If e.y remained constant but the sizetoupdate grows per the current zoom, the object will shrink
        moveY += getCanvas.DesignSpaceParent.ScrollY_Offset_pts * getCanvas.Zoom

        ' The working values start from the committed geometry, so an axis that no rule changes
        ' keeps its current value.
        newLocationX = Me.DdSubComponent1.componentLeft
        newLocationY = Me.DdSubComponent1.componentTop
        newSizeX = Me.DdSubComponent1.componentWidth
        newSizeY = Me.DdSubComponent1.componentHeight

        ' Nothing happens unless a stretch is active and vertical stretching is allowed.
        If stretchMode And Me.isVerticallyStretchable Then
            'perform the stretch here
            If DdSubComponent1.componentHeight - moveY / DdSubComponent1.Zoom >= 1 Then

                ' A new height of at least 1 point is accepted only if it also meets minHeight. A
                ' value between 1 and minHeight leaves the top and height unchanged.
                Dim newHeight As Single = DdSubComponent1.componentHeight - moveY / DdSubComponent1.Zoom

                If newHeight >= DdSubComponent1.minHeight Then
                    newLocationY = DdSubComponent1.componentTop + moveY / DdSubComponent1.Zoom
                    newSizeY = DdSubComponent1.componentHeight - moveY / DdSubComponent1.Zoom
                End If
            ElseIf DdSubComponent1.componentHeight > DdSubComponent1.minHeight And DdSubComponent1.minHeight > 0 Then
                ' When the height would drop below 1, it is clamped to minHeight while the bottom
                ' edge stays fixed. For example, top 100, height 50 and minHeight 20 give top 130
                ' and height 20. This applies only when minHeight is positive and the current
                ' height exceeds it.
                newLocationY = DdSubComponent1.componentTop + (DdSubComponent1.componentHeight - DdSubComponent1.minHeight)
                newSizeY = DdSubComponent1.minHeight
            End If

            ' Unlike b_stretch, the vertical history here only records samples and does not gate
            ' the update.
            lastlastY = lastY
            lastY = moveY
            'check for a line here
            Dim oX As Single 'e.x is the old X in pts, newX is the new x in pts
            oX = RulerConverter.UnitsToPoints(e.X / g.DpiX, supportedUnits.inch)

            ' Line handling mirrors b_stretch, but with the diagonal corner pairs swapped to suit
            ' the top edge.
            If isLine And Not oX = lastX And Not oX = lastlastX Then
                Dim currentMouse As Point = Me.PointToScreen(Cursor.Position)
                'move the bottomleft\topright dd handle but the latest grabbed should be the one moving
                If e.X >= Me.endPoint.Width Then
                    ' The pointer is right of the handle, so the endpoints move onto the trdd and
                    ' bldd corners, and the grabbed one keeps following.
                    If originPoint Is sender Then
                        originPoint.Location = trdd.Location
                        endPoint.Location = bldd.Location
                    Else
                        originPoint.Location = bldd.Location
                        endPoint.Location = trdd.Location
                    End If
                    dh = True
                ElseIf e.Y < 0 Then
                    If originPoint Is sender Then
                        originPoint.Location = tlDD.Location
                        endPoint.Location = brdd.Location
                    Else
                        originPoint.Location = brdd.Location
                        endPoint.Location = tlDD.Location

                    End If
                Else
                    ' This early exit skips the common cleanup, so it disposes g and clears the
                    ' guard itself.
                    g.Dispose()
                    inAStretch = False
                    Exit Sub
                End If

                ' The line grows sideways by the absolute horizontal offset at the current zoom.
                newSizeX = DdSubComponent1.componentWidth + Math.Abs(oX / DdSubComponent1.Zoom)

            End If
            lastlastX = lastX
            lastX = oX

            ' The scroll in points is subtracted from both coordinates. The pending box is sent to
            ' the canvas on every call, without a repeat-sample check.
            Me.DdSubComponent1.locationToUpdateOnNextDrawing = New exactPoint(newLocationX - getCanvas.DesignSpaceParent.ScrollX_Offset_pts, newLocationY - getCanvas.DesignSpaceParent.ScrollY_Offset_pts)
            Me.DdSubComponent1.sizeToUpdateOnNextDrawing = New exactSize(newSizeX, newSizeY)

            getCanvas.StretchComponents(False, Nothing)
            ' Puts the cursor back on the handle after an endpoint swap, as in b_stretch.
            If dh Then 'line
                Cursor.Position = PointToScreen(New Point(CType(sender, Label).Left + CType(RulerConverter.PointsToUnits(minteriorX, supportedUnits.inch) * g.DpiX, Integer), CType(sender, Label).Top + CType(RulerConverter.PointsToUnits(minteriorY, supportedUnits.inch) * g.DpiY, Integer)))
            End If

        End If

        g.Dispose()
        inAStretch = False
        Exit Sub
errorHandler:
        inAStretch = False
        Debugger.errorOut("DDComponent:t_stretch", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Right-edge stretch, the horizontal mirror of b_stretch. The left stays fixed and the width
    ''' grows by the pointer's distance right of the handle divided by the zoom. The same two-sample
    ''' filter skips repeated positions.
    ''' </summary>
    Sub r_stretch(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles rdd.MouseMove
        'Stretches the control towards and away from the anchor corner (right side)
        Dim dh As Boolean
        On Error GoTo errorHandler
        ' Re-entry guard. The corner handlers clear it before calling here, so it is free when
        ' they delegate.
        If inAStretch Then Exit Sub
        inAStretch = True


        Dim g As Graphics = Me.CreateGraphics
        Dim oX As Single
        Dim addon As Single = 0
        ' With a canvas sender, the host's right edge in pixels is subtracted so that oX is the
        ' distance past that edge.
        If TypeOf sender Is DDCanvas Then addon = CSng(Me.Left + Me.Width)
        oX = RulerConverter.UnitsToPoints((e.X - addon) / g.DpiX, supportedUnits.inch)


        'If e.x remained constant but the sizetoupdate grows per the current zoom, the object will grow
        oX += getCanvas.DesignSpaceParent.ScrollX_Offset_pts * getCanvas.Zoom
        ' Nothing happens unless a stretch is active and horizontal stretching is allowed.
        If stretchMode And Me.isHorizontallyStretchable Then
            'perform the stretch here
            If Not oX = lastX And Not oX = lastlastX Then
                ' Only the width changes. The location is the committed top-left minus the scroll
                ' in points.
                Me.DdSubComponent1.sizeToUpdateOnNextDrawing = New exactSize(DdSubComponent1.componentWidth + oX / DdSubComponent1.Zoom, DdSubComponent1.componentHeight)
                Me.DdSubComponent1.locationToUpdateOnNextDrawing = New exactPoint(DdSubComponent1.componentLeft - getCanvas.DesignSpaceParent.ScrollX_Offset_pts, DdSubComponent1.componentTop - getCanvas.DesignSpaceParent.ScrollY_Offset_pts)

                getCanvas.StretchComponents(False, Nothing)
            End If
            lastlastX = lastX
            lastX = oX
            'check for a line here
            Dim oY As Single 'e.x is the old X in pts, newX is the new x in pts
            ' Vertical offset inside the handle, used only for lines. Unlike oX, it gets no scroll
            ' adjustment.
            oY = RulerConverter.UnitsToPoints(e.Y / g.DpiY, supportedUnits.inch)

            If isLine And Not oY = lastY And Not oY = lastlastY Then
                Dim currentMouse As Point = Me.PointToScreen(Cursor.Position)
                'move the bottomleft\topright dd handle but the latest grabbed should be the one moving
                If e.Y >= Me.endPoint.Height Then
                    ' The pointer is below the handle, so the endpoints move onto the brdd and
                    ' tlDD corners, and the grabbed endpoint keeps moving.
                    If originPoint Is sender Then
                        originPoint.Location = brdd.Location
                        endPoint.Location = tlDD.Location
                    Else
                        originPoint.Location = tlDD.Location
                        endPoint.Location = brdd.Location
                    End If
                    dh = True
                ElseIf e.Y < 0 Then
                    ' The pointer is above the handle, so the endpoints move onto trdd and bldd.
                    ' The top is also raised by the offset, stored without the scroll subtraction
                    ' used in the box case.
                    If originPoint Is sender Then
                        originPoint.Location = trdd.Location
                        endPoint.Location = bldd.Location
                    Else
                        originPoint.Location = bldd.Location
                        endPoint.Location = trdd.Location
                    End If
                    'we also need to drop this line
                    Me.DdSubComponent1.locationToUpdateOnNextDrawing = New exactPoint(DdSubComponent1.componentLeft, DdSubComponent1.componentTop - Math.Abs(oY / DdSubComponent1.Zoom))
                    dh = True
                Else
                    g.Dispose()
                    inAStretch = False
                    Exit Sub
                End If

                ' The pending height grows by the absolute vertical offset at the current zoom.
                ' The width comes from the committed size.
                Me.DdSubComponent1.sizeToUpdateOnNextDrawing = New exactSize(DdSubComponent1.componentWidth, DdSubComponent1.componentHeight + Math.Abs(oY / DdSubComponent1.Zoom))
                getCanvas.StretchComponents(False, Nothing)
                lastlastY = lastY
                lastY = oY
            End If

            ' Puts the cursor back on the handle after an endpoint swap.
            If dh Then 'line
                Cursor.Position = PointToScreen(New Point(CType(sender, Label).Left + CType(RulerConverter.PointsToUnits(minteriorX, supportedUnits.inch) * g.DpiX, Integer), CType(sender, Label).Top + CType(RulerConverter.PointsToUnits(minteriorY, supportedUnits.inch) * g.DpiY, Integer)))
            End If
        End If
        g.Dispose()
        inAStretch = False
        Exit Sub
errorHandler:
        inAStretch = False
        Debugger.errorOut("DDComponent:r_stretch", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Left-edge stretch, the horizontal mirror of t_stretch. The right edge stays fixed: a
    ''' positive moveX moves the left edge right and narrows the element, clamped by minWidth in the
    ''' same way.
    ''' </summary>
    Sub l_stretch(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ldd.MouseMove
        Dim dh As Boolean
        On Error GoTo errorHandler
        'to handle a double reaction, protect pass in and wait for the end
        If inAStretch Then Exit Sub
        ' The guard is set before any work and cleared on every exit path.
        inAStretch = True

        Dim g As Graphics = Me.CreateGraphics
        Dim newLocationX, newLocationY, newSizeX, newSizeY As Single
        Dim moveX As Single
        Dim addon As Single = 0
        ' With a canvas sender, the host's left edge in pixels is subtracted.
        If TypeOf sender Is DDCanvas Then addon = CSng(Me.Left)
        ' The pointer's horizontal distance from the handle, converted from pixels through inches
        ' to points.
        moveX = RulerConverter.UnitsToPoints((e.X - addon) / g.DpiX, supportedUnits.inch)

        'If e.x remained constant but the sizetoupdate grows per the current zoom, the object will shrink
        moveX += getCanvas.DesignSpaceParent.ScrollX_Offset_pts * getCanvas.Zoom
        ' The working values start from the committed geometry.
        newLocationX = Me.DdSubComponent1.componentLeft
        newLocationY = Me.DdSubComponent1.componentTop
        newSizeX = Me.DdSubComponent1.componentWidth
        newSizeY = Me.DdSubComponent1.componentHeight

        ' Nothing happens unless a stretch is active and horizontal stretching is allowed.
        If stretchMode And Me.isHorizontallyStretchable Then
            'perform the stretch here
            If DdSubComponent1.componentWidth - moveX / DdSubComponent1.Zoom >= 1 Then

                ' A new width of at least 1 point is accepted only if it also meets minWidth.
                ' Otherwise this branch leaves the left edge and width unchanged.
                Dim newWidth As Single = DdSubComponent1.componentWidth - moveX / DdSubComponent1.Zoom

                If newWidth >= DdSubComponent1.minWidth Then
                    newLocationX = DdSubComponent1.componentLeft + moveX / DdSubComponent1.Zoom
                    newSizeX = DdSubComponent1.componentWidth - moveX / DdSubComponent1.Zoom
                End If
            ElseIf DdSubComponent1.componentWidth > DdSubComponent1.minWidth And DdSubComponent1.minWidth > 0 Then
                ' When the width would drop below 1, it is clamped to minWidth while the right
                ' edge stays fixed. For example, left 100, width 50 and minWidth 20 give left 130
                ' and width 20.
                newLocationX = DdSubComponent1.componentLeft + (DdSubComponent1.componentWidth - DdSubComponent1.minWidth)
                newSizeX = DdSubComponent1.minWidth
            End If

            ' Unlike r_stretch, the horizontal history here only records samples and does not gate
            ' the update.
            lastlastX = lastX
            lastX = moveX
            'check for a line here
            Dim oY As Single 'e.x is the old X in pts, newX is the new x in pts
            ' Vertical offset inside the handle, used only when a line swings up or down.
            oY = RulerConverter.UnitsToPoints(e.Y / g.DpiY, supportedUnits.inch)

            ' A line reacts only when the vertical position differs from both of the last two
            ' vertical samples.
            If isLine And Not oY = lastY And Not oY = lastlastY Then
                Dim currentMouse As Point = Me.PointToScreen(Cursor.Position)
                'move the bottomleft\topright dd handle but the latest grabbed should be the one moving
                If e.Y >= Me.endPoint.Height Then
                    ' The pointer is below the handle, so the endpoints move onto bldd and trdd,
                    ' and the grabbed endpoint keeps moving.
                    If originPoint Is sender Then
                        originPoint.Location = bldd.Location
                        endPoint.Location = trdd.Location
                    Else
                        originPoint.Location = trdd.Location
                        endPoint.Location = bldd.Location

                    End If
                    dh = True
                ElseIf e.Y < 0 Then
                    ' The pointer is above the handle, so the endpoints move onto tlDD and brdd.
                    ' The top is raised by the offset as well.
                    If originPoint Is sender Then
                        originPoint.Location = tlDD.Location
                        endPoint.Location = brdd.Location
                    Else
                        originPoint.Location = brdd.Location
                        endPoint.Location = tlDD.Location

                    End If
                    newLocationY = DdSubComponent1.componentTop - Math.Abs(oY / DdSubComponent1.Zoom)
                    dh = True
                Else
                    g.Dispose()
                    inAStretch = False
                    Exit Sub
                End If


                ' The line grows vertically by the absolute offset at the current zoom.
                newSizeY = DdSubComponent1.componentHeight + Math.Abs(oY / DdSubComponent1.Zoom)
                lastlastY = lastY
                lastY = oY

            End If
            ' The scroll is applied differently here than in t_stretch and tl_stretch. The left
            ' coordinate keeps no scroll subtraction, only the top has the vertical scroll
            ' removed, and twice the horizontal scroll in points is taken off the width instead.
            Me.DdSubComponent1.locationToUpdateOnNextDrawing = New exactPoint(newLocationX, newLocationY - getCanvas.DesignSpaceParent.ScrollY_Offset_pts)
            Me.DdSubComponent1.sizeToUpdateOnNextDrawing = New exactSize(newSizeX - 2 * getCanvas.DesignSpaceParent.ScrollX_Offset_pts, newSizeY)

            ' The pending box is sent on every call. Only lines then warp the cursor back onto the
            ' handle.
            getCanvas.StretchComponents(False, Nothing)
            If dh Then 'line
                Cursor.Position = PointToScreen(New Point(CType(sender, Label).Left + CType(RulerConverter.PointsToUnits(minteriorX, supportedUnits.inch) * g.DpiX, Integer), CType(sender, Label).Top + CType(RulerConverter.PointsToUnits(minteriorY, supportedUnits.inch) * g.DpiY, Integer)))
            End If


        End If

        g.Dispose()
        inAStretch = False
        Exit Sub
errorHandler:
        inAStretch = False
        Debugger.errorOut("DDComponent:l_stretch", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Bottom-right corner stretch. When only one direction is allowed, it delegates to b_stretch
    ''' or r_stretch. Otherwise the top-left stays fixed and both the width and height grow by the
    ''' pointer's offsets. Despite their names, newLocationX and newLocationY hold the new width and
    ''' height here.
    ''' </summary>
    Sub br_stretch(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles brdd.MouseMove
        On Error GoTo errorHandler
        ' Guard for the corner itself. It is cleared before delegating so the edge handler can
        ' take it.
        If inAStretch Then Exit Sub
        inAStretch = True

        ' With no active stretch, nothing is computed and only the guard is released.
        If stretchMode Then
            If isVerticallyStretchable And Not isHorizontallyStretchable Then
                inAStretch = False
                Call b_stretch(sender, e)
                Exit Sub
            End If
            If isHorizontallyStretchable And Not isVerticallyStretchable Then
                inAStretch = False
                Call r_stretch(sender, e)
                Exit Sub
            End If

            ' g is created only after delegation is ruled out, and it is disposed at the end of
            ' this block.
            Dim g As Graphics = Me.CreateGraphics
            Dim dh As Boolean
            Dim newLocationX, newSizeX, newLocationY, newSizeY As Single
            Dim moveX, moveY As Single
            newLocationX = Me.DdSubComponent1.componentWidth
            newLocationY = Me.DdSubComponent1.componentHeight

            Dim addonX, addonY As Single
            addonX = 0
            addonY = 0

            ' With a canvas sender, the host's right and bottom edges in pixels are subtracted
            ' from the pointer.
            If TypeOf sender Is DDCanvas Then
                addonX = CSng(Me.Left + Me.Width)
                addonY = CSng(Me.Top + Me.Height)
            End If

            moveX = RulerConverter.UnitsToPoints((e.X - addonX) / g.DpiX, supportedUnits.inch)

            moveY = RulerConverter.UnitsToPoints((e.Y - addonY) / g.DpiY, supportedUnits.inch)

            'If e.x remained constant but the sizetoupdate grows per the current zoom, the object will grow
            moveX += getCanvas.DesignSpaceParent.ScrollX_Offset_pts * getCanvas.Zoom
            ' Scroll in points times the zoom is added to both offsets, as in the edge handlers.
            moveY += getCanvas.DesignSpaceParent.ScrollY_Offset_pts * getCanvas.Zoom

            ' For example, height 40, moveY 20 and zoom 2 give 50. A result below 1 instead
            ' collapses the height.
            If Me.DdSubComponent1.componentHeight + moveY / DdSubComponent1.Zoom >= 1 Then
                newLocationY = Me.DdSubComponent1.componentHeight + moveY / DdSubComponent1.Zoom
            Else
                ' For a line, a height below 1 swaps the endpoints onto rdd and ldd, which lays
                ' the line flat, sets the height to one endpoint height in points, and requests a
                ' cursor warp.
                If Me.isLine Then
                    If Me.originPoint Is sender Then
                        originPoint.Location = rdd.Location
                        endPoint.Location = ldd.Location
                    Else
                        originPoint.Location = ldd.Location
                        endPoint.Location = rdd.Location
                    End If
                    newLocationY = RulerConverter.UnitsToPoints(endPoint.Height / g.DpiY, supportedUnits.inch)
                    dh = True
                Else
                    ' For a box, a height below 1 is held at 1 point.
                    newLocationY = 1 'corner doesn't do anything
                End If
            End If
            ' Width follows the same rule as height. When it would fall below 1, a box wider than
            ' 1 is held at 1 point. A line is stood up on tdd and bdd only when its width is
            ' already 1 or less.
            If DdSubComponent1.componentWidth + moveX / DdSubComponent1.Zoom >= 1 Then
                newLocationX += moveX / DdSubComponent1.Zoom
            Else
                'can't move, bec of size
                If Me.DdSubComponent1.componentWidth > 1 Then
                    newLocationX = 1
                Else
                    If Me.isLine Then
                        If Me.originPoint Is sender Then
                            originPoint.Location = bdd.Location
                            endPoint.Location = tdd.Location
                        Else
                            originPoint.Location = tdd.Location
                            endPoint.Location = bdd.Location
                        End If
                        'we also need to rise this line
                        newLocationX = RulerConverter.UnitsToPoints(endPoint.Width / g.DpiX, supportedUnits.inch)
                        dh = True
                    End If

                End If

            End If

            ' VB evaluates And before Or, so this reads as: Y differs from both of the last two Y
            ' samples, or X differs from both of the last two X samples. A move on either axis is
            ' enough to update, and the history shifts only when an update happens.
            If Not moveY = lastY And Not moveY = lastlastY Or Not moveX = lastX And Not moveX = lastlastX Then
                newSizeX = newLocationX
                newSizeY = newLocationY
                Me.DdSubComponent1.sizeToUpdateOnNextDrawing = New exactSize(newSizeX, newSizeY)
                ' The location is the committed top-left minus the scroll in points, since this
                ' corner never moves it.
                Me.DdSubComponent1.locationToUpdateOnNextDrawing = New exactPoint(DdSubComponent1.componentLeft - getCanvas.DesignSpaceParent.ScrollX_Offset_pts, DdSubComponent1.componentTop - getCanvas.DesignSpaceParent.ScrollY_Offset_pts)
                getCanvas.StretchComponents(False, Nothing)
                If dh Then
                    Cursor.Position = PointToScreen(New Point(CType(sender, Label).Left + CType(RulerConverter.PointsToUnits(minteriorX, supportedUnits.inch) * g.DpiX, Integer), CType(sender, Label).Top + CType(RulerConverter.PointsToUnits(minteriorY, supportedUnits.inch) * g.DpiY, Integer)))
                End If
                lastlastY = lastY
                lastY = moveY
                lastlastX = lastX
                lastX = moveX
            End If

            g.Dispose()
        End If
        inAStretch = False
        Exit Sub
errorHandler:
        inAStretch = False
        Debugger.errorOut("DDComponent:br_stretch", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Bottom-left corner stretch. It delegates to b_stretch or l_stretch when only one direction
    ''' is allowed. Otherwise the top-right stays fixed: the height grows with moveY, and the left
    ''' edge moves with moveX under the same minWidth rules as l_stretch.
    ''' </summary>
    Sub bl_stretch(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles bldd.MouseMove
        On Error GoTo errorHandler
        If inAStretch Then Exit Sub
        inAStretch = True

        ' With no active stretch, nothing is computed and only the guard is released.
        If stretchMode Then
            If isVerticallyStretchable And Not isHorizontallyStretchable Then
                inAStretch = False
                Call b_stretch(sender, e)
                Exit Sub
            End If
            If isHorizontallyStretchable And Not isVerticallyStretchable Then
                inAStretch = False
                Call l_stretch(sender, e)
                Exit Sub
            End If
            Dim g As Graphics = Me.CreateGraphics
            Dim dh As Boolean
            Dim newLocationX, newSizeX, newLocationY, newSizeY As Single
            Dim moveX, moveY As Single
            ' The working size starts from the committed size, so an axis left untouched below
            ' keeps its value.
            newSizeX = Me.DdSubComponent1.componentWidth
            newSizeY = Me.DdSubComponent1.componentHeight

            Dim addonX, addonY As Single
            addonX = 0
            addonY = 0

            ' With a canvas sender, the host's left edge is subtracted from x and its bottom edge
            ' from y.
            If TypeOf sender Is DDCanvas Then addonX = CSng(Me.Left)

            moveX = RulerConverter.UnitsToPoints((e.X - addonX) / g.DpiX, supportedUnits.inch)

            If TypeOf sender Is DDCanvas Then addonY = CSng(Me.Top + Me.Height)
            moveY = RulerConverter.UnitsToPoints((e.Y - addonY) / g.DpiY, supportedUnits.inch)

            'If e.x remained constant but the sizetoupdate grows per the current zoom, the object will grow
            moveX += getCanvas.DesignSpaceParent.ScrollX_Offset_pts * getCanvas.Zoom
            moveY += getCanvas.DesignSpaceParent.ScrollY_Offset_pts * getCanvas.Zoom

            ' The location starts from the committed top-left, so a rejected width change leaves
            ' the left edge where it is.
            newLocationX = Me.DdSubComponent1.componentLeft
            newLocationY = Me.DdSubComponent1.componentTop
            ' A new height of at least 1 point is taken as it is. There is no minHeight check on
            ' this corner.
            If DdSubComponent1.componentHeight + moveY / DdSubComponent1.Zoom >= 1 Then
                newSizeY = Me.DdSubComponent1.componentHeight + moveY / DdSubComponent1.Zoom
            Else
                'can't move, bec of size

                'line\handle
                If Me.isLine Then
                    ' For a line, a height below 1 lays it flat on ldd and rdd, with a height of
                    ' one endpoint height in points.
                    If Me.originPoint Is sender Then
                        originPoint.Location = ldd.Location
                        endPoint.Location = rdd.Location
                    Else
                        originPoint.Location = rdd.Location
                        endPoint.Location = ldd.Location
                    End If
                    dh = True
                    newSizeY = RulerConverter.UnitsToPoints(endPoint.Height / g.DpiY, supportedUnits.inch)
                Else
                    ' For a box, the height is held at 1 point.
                    newSizeY = 1 'corner doesn't do anything
                End If
            End If
            ' Same two-tier width rule as l_stretch: the width must stay at least 1 and at least
            ' minWidth. Otherwise it is clamped to minWidth while the right edge stays fixed.
            If DdSubComponent1.componentWidth - moveX / DdSubComponent1.Zoom >= 1 Then
                If DdSubComponent1.componentWidth - moveX / DdSubComponent1.Zoom >= DdSubComponent1.minWidth Then
                    newLocationX = DdSubComponent1.componentLeft + moveX / DdSubComponent1.Zoom
                    newSizeX = DdSubComponent1.componentWidth - moveX / DdSubComponent1.Zoom
                End If
            Else
                'can't move, bec of size
                If DdSubComponent1.componentWidth > DdSubComponent1.minWidth And DdSubComponent1.minWidth > 0 Then
                    newLocationX = DdSubComponent1.componentLeft + DdSubComponent1.componentWidth - DdSubComponent1.minWidth
                    newSizeX = DdSubComponent1.minWidth
                Else
                    'line
                    If Me.isLine Then
                        ' For a line too narrow to clamp, the endpoints move onto bdd and tdd,
                        ' which stands it upright, and the width becomes one endpoint width in
                        ' points.
                        If Me.originPoint Is sender Then
                            originPoint.Location = bdd.Location
                            endPoint.Location = tdd.Location
                        Else
                            originPoint.Location = tdd.Location
                            endPoint.Location = bdd.Location
                        End If
                        dh = True
                        'we also need to rise this line
                        newSizeX = RulerConverter.UnitsToPoints(endPoint.Width / g.DpiY, supportedUnits.inch)
                    End If

                End If

            End If

            ' The same either-axis repeat filter as br_stretch. Here, though, the history shifts
            ' after this block whether or not an update happened.
            If Not moveY = lastY And Not moveY = lastlastY Or Not moveX = lastX And Not moveX = lastlastX Then
                ' The scroll is stored the same way as in l_stretch: the left coordinate has no
                ' scroll removed, and twice the horizontal scroll in points is taken off the
                ' width.
                Me.DdSubComponent1.locationToUpdateOnNextDrawing = New exactPoint(newLocationX, newLocationY - getCanvas.DesignSpaceParent.ScrollY_Offset_pts)
                Me.DdSubComponent1.sizeToUpdateOnNextDrawing = New exactSize(newSizeX - 2 * getCanvas.DesignSpaceParent.ScrollX_Offset_pts, newSizeY)
                getCanvas.StretchComponents(False, Nothing)
                If dh Then
                    Cursor.Position = PointToScreen(New Point(CType(sender, Label).Left + CType(RulerConverter.PointsToUnits(minteriorX, supportedUnits.inch) * g.DpiX, Integer), CType(sender, Label).Top + CType(RulerConverter.PointsToUnits(minteriorY, supportedUnits.inch) * g.DpiY, Integer)))
                End If
            End If
            lastlastY = lastY
            lastY = moveY
            lastlastX = lastX
            lastX = moveX

            g.Dispose()
        End If
        inAStretch = False
        Exit Sub
errorHandler:
        inAStretch = False
        Debugger.errorOut("DDComponent:bl_stretch", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Top-right corner stretch. It delegates to t_stretch or r_stretch when only one direction is
    ''' allowed. Otherwise the bottom-left stays fixed: the top moves with moveY under the minHeight
    ''' rules of t_stretch, and the width grows with moveX.
    ''' </summary>
    Sub tr_stretch(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles trdd.MouseMove
        On Error GoTo errorHandler
        If inAStretch Then Exit Sub
        inAStretch = True

        ' With no active stretch, nothing is computed and only the guard is released.
        If stretchMode Then
            If isVerticallyStretchable And Not isHorizontallyStretchable Then
                inAStretch = False
                Call t_stretch(sender, e)
                Exit Sub
            End If
            If isHorizontallyStretchable And Not isVerticallyStretchable Then
                inAStretch = False
                Call r_stretch(sender, e)
                Exit Sub
            End If
            Dim g As Graphics = Me.CreateGraphics
            Dim dh As Boolean
            Dim newLocationX, newSizeX, newLocationY, newSizeY As Single
            Dim moveX, moveY As Single
            newSizeX = Me.DdSubComponent1.componentWidth
            newSizeY = Me.DdSubComponent1.componentHeight

            Dim addonX, addonY As Single
            addonX = 0
            addonY = 0

            ' With a canvas sender, the host's right edge is subtracted from x and its top edge
            ' from y.
            If TypeOf sender Is DDCanvas Then addonX = CSng(Me.Left + Me.Width)

            moveX = RulerConverter.UnitsToPoints((e.X - addonX) / g.DpiX, supportedUnits.inch)

            If TypeOf sender Is DDCanvas Then addonY = CSng(Me.Top)
            moveY = RulerConverter.UnitsToPoints((e.Y - addonY) / g.DpiY, supportedUnits.inch)

            'If e.x remained constant but the sizetoupdate grows per the current zoom, the object will grow
            moveX += getCanvas.DesignSpaceParent.ScrollX_Offset_pts * getCanvas.Zoom
            moveY += getCanvas.DesignSpaceParent.ScrollY_Offset_pts * getCanvas.Zoom

            ' The location starts from the committed top-left. Only the top can change on this
            ' corner.
            newLocationX = Me.DdSubComponent1.componentLeft
            newLocationY = Me.DdSubComponent1.componentTop

            ' A new height of at least 1 point is accepted only if it also meets minHeight.
            ' Otherwise the top and height stay unchanged.
            If DdSubComponent1.componentHeight - moveY / DdSubComponent1.Zoom >= 1 Then
                If DdSubComponent1.componentHeight - moveY / DdSubComponent1.Zoom >= DdSubComponent1.minHeight Then
                    newLocationY = DdSubComponent1.componentTop + moveY / DdSubComponent1.Zoom
                    newSizeY = DdSubComponent1.componentHeight - moveY / DdSubComponent1.Zoom
                End If

            Else
                'can't move, bec of size
                If DdSubComponent1.componentHeight > DdSubComponent1.minHeight And DdSubComponent1.minHeight > 0 Then
                    ' When the height would drop below 1, it is clamped to minHeight while the
                    ' bottom edge stays fixed.
                    newLocationY = DdSubComponent1.componentTop + DdSubComponent1.componentHeight - DdSubComponent1.minHeight
                    newSizeY = DdSubComponent1.minHeight
                Else
                    'line\handle
                    If Me.isLine Then
                        ' For a line that cannot clamp, the endpoints move onto rdd and ldd, which
                        ' lays it flat, and the height becomes one endpoint height in points.
                        If Me.originPoint Is sender Then
                            originPoint.Location = rdd.Location
                            endPoint.Location = ldd.Location
                        Else
                            originPoint.Location = ldd.Location
                            endPoint.Location = rdd.Location
                        End If
                        dh = True
                        newSizeY = RulerConverter.UnitsToPoints(endPoint.Height / g.DpiY, supportedUnits.inch)
                    End If
                End If
            End If
            ' The width grows by the horizontal movement at the current zoom, or collapses as in
            ' br_stretch when it would fall below 1.
            If DdSubComponent1.componentWidth + moveX / DdSubComponent1.Zoom >= 1 Then
                newSizeX += moveX / DdSubComponent1.Zoom
            Else
                'can't move, bec of size
                'line\handle
                If Me.isLine Then
                    ' For a line, the endpoints move onto tdd and bdd, which stands it upright,
                    ' and the width becomes one endpoint width in points.
                    If Me.originPoint Is sender Then
                        originPoint.Location = tdd.Location
                        endPoint.Location = bdd.Location
                    Else
                        originPoint.Location = bdd.Location
                        endPoint.Location = tdd.Location
                    End If
                    dh = True
                    newSizeX = RulerConverter.UnitsToPoints(endPoint.Width / g.DpiY, supportedUnits.inch)
                Else
                    ' For a box wider than 1 point, the width is held at 1. A box already at or
                    ' below 1 keeps its committed width.
                    If Me.DdSubComponent1.componentWidth > 1 Then
                        newSizeX = 1
                    End If

                End If
            End If

            ' The same either-axis filter as br_stretch, with the history shifted only when an
            ' update happens.
            If Not moveY = lastY And Not moveY = lastlastY Or Not moveX = lastX And Not moveX = lastlastX Then
                ' The scroll in points is subtracted from both coordinates of the pending
                ' location.
                Me.DdSubComponent1.locationToUpdateOnNextDrawing = New exactPoint(newLocationX - getCanvas.DesignSpaceParent.ScrollX_Offset_pts, newLocationY - getCanvas.DesignSpaceParent.ScrollY_Offset_pts)
                Me.DdSubComponent1.sizeToUpdateOnNextDrawing = New exactSize(newSizeX, newSizeY)
                getCanvas.StretchComponents(False, Nothing)
                If dh Then
                    Cursor.Position = PointToScreen(New Point(CType(sender, Label).Left + CType(RulerConverter.PointsToUnits(minteriorX, supportedUnits.inch) * g.DpiX, Integer), CType(sender, Label).Top + CType(RulerConverter.PointsToUnits(minteriorY, supportedUnits.inch) * g.DpiY, Integer)))
                End If
                lastlastY = lastY
                lastY = moveY
                lastlastX = lastX
                lastX = moveX
            End If
            g.Dispose()
        End If
        inAStretch = False
        Exit Sub
errorHandler:
        inAStretch = False
        Debugger.errorOut("DDComponent:tr_stretch", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Top-left corner stretch. It delegates to t_stretch or l_stretch when only one direction is
    ''' allowed. Otherwise the bottom-right stays fixed while the top and left edges move with the
    ''' pointer, each clamped by its minimum like the matching edge handler.
    ''' </summary>
    Sub tl_stretch(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tlDD.MouseMove
        On Error GoTo errorHandler
        If inAStretch Then Exit Sub
        inAStretch = True

        ' With no active stretch, nothing is computed and only the guard is released.
        If stretchMode Then
            ' Delegating to a single-direction handler keeps the clamping and line rules in one
            ' place for each axis.
            If isVerticallyStretchable And Not isHorizontallyStretchable Then
                inAStretch = False
                Call t_stretch(sender, e)
                Exit Sub
            End If
            If isHorizontallyStretchable And Not isVerticallyStretchable Then
                inAStretch = False
                Call l_stretch(sender, e)
                Exit Sub
            End If
            Dim g As Graphics = Me.CreateGraphics
            Dim dh As Boolean
            Dim newLocationX, newSizeX, newLocationY, newSizeY As Single
            Dim moveX, moveY As Single
            newSizeX = Me.DdSubComponent1.componentWidth
            newSizeY = Me.DdSubComponent1.componentHeight

            Dim addonX, addonY As Single
            addonX = 0
            addonY = 0

            ' With a canvas sender, the host's left and top edges are subtracted, so both offsets
            ' are relative to the corner.
            If TypeOf sender Is DDCanvas Then addonX = CSng(Me.Left)

            moveX = RulerConverter.UnitsToPoints((e.X - addonX) / g.DpiX, supportedUnits.inch)

            If TypeOf sender Is DDCanvas Then addonY = CSng(Me.Top)
            moveY = RulerConverter.UnitsToPoints((e.Y - addonY) / g.DpiY, supportedUnits.inch)

            'moveX\moveY = distance the mouse moved
            'If I'm grabbing the Top-Left corner, then I want to move I(e.x,e.y) by (x,y) for every unit Up\Left the mouse moves
            moveX += getCanvas.DesignSpaceParent.ScrollX_Offset_pts * getCanvas.Zoom
            moveY += getCanvas.DesignSpaceParent.ScrollY_Offset_pts * getCanvas.Zoom

            ' The location starts from the committed top-left, so a rejected move on one axis
            ' leaves that edge in place.
            newLocationY = Me.DdSubComponent1.componentTop
            newLocationX = Me.DdSubComponent1.componentLeft
            ' Same two-tier rule as t_stretch. For example, top 100, height 50 and moveY 60 at
            ' zoom 1 give -10. With minHeight 20 the box is clamped to top 130 and height 20.
            If DdSubComponent1.componentHeight - moveY / DdSubComponent1.Zoom >= 1 Then
                ' A height between 1 and minHeight is rejected, leaving the top and height
                ' unchanged.
                If DdSubComponent1.componentHeight - moveY / DdSubComponent1.Zoom >= DdSubComponent1.minHeight Then
                    newLocationY = DdSubComponent1.componentTop + moveY / DdSubComponent1.Zoom
                    newSizeY = DdSubComponent1.componentHeight - moveY / DdSubComponent1.Zoom
                End If
            Else
                'can't move, bec of size
                If DdSubComponent1.componentHeight > DdSubComponent1.minHeight And DdSubComponent1.minHeight > 0 Then
                    ' When the height would drop below 1, it is clamped to minHeight while the
                    ' bottom edge stays fixed.
                    newLocationY = DdSubComponent1.componentTop + DdSubComponent1.componentHeight - DdSubComponent1.minHeight
                    newSizeY = DdSubComponent1.minHeight
                Else
                    'line\Control handle
                    If Me.isLine Then
                        If Me.originPoint Is sender Then
                            originPoint.Location = ldd.Location
                            endPoint.Location = rdd.Location
                        Else
                            originPoint.Location = rdd.Location
                            endPoint.Location = ldd.Location
                        End If
                        dh = True
                        newSizeY = RulerConverter.UnitsToPoints(endPoint.Height / g.DpiY, supportedUnits.inch)
                    End If
                End If
            End If

            ' Same two-tier rule as l_stretch for the width. Lines too narrow to clamp are stood
            ' upright on tdd and bdd.
            If DdSubComponent1.componentWidth - moveX / DdSubComponent1.Zoom >= 1 Then
                If DdSubComponent1.componentWidth - moveX / DdSubComponent1.Zoom >= DdSubComponent1.minWidth Then
                    newLocationX = DdSubComponent1.componentLeft + moveX / DdSubComponent1.Zoom
                    newSizeX = DdSubComponent1.componentWidth - moveX / DdSubComponent1.Zoom
                End If
            Else
                'cant move bec of size
                If DdSubComponent1.componentWidth > DdSubComponent1.minWidth And DdSubComponent1.minWidth > 0 Then
                    newLocationX = DdSubComponent1.componentLeft + DdSubComponent1.componentWidth - DdSubComponent1.minWidth
                    newSizeX = DdSubComponent1.minWidth
                Else
                    'line\handle
                    If Me.isLine Then
                        If Me.originPoint Is sender Then
                            originPoint.Location = tdd.Location
                            endPoint.Location = bdd.Location
                        Else
                            originPoint.Location = bdd.Location
                            endPoint.Location = tdd.Location
                        End If
                        newSizeX = RulerConverter.UnitsToPoints(endPoint.Width / g.DpiX, supportedUnits.inch)
                        dh = True
                    End If
                End If
            End If

            ' The same either-axis filter as br_stretch, but the history shifts after this block
            ' whether or not an update happened.
            If Not moveY = lastY And Not moveY = lastlastY Or Not moveX = lastX And Not moveX = lastlastX Then
                ' The scroll in points is subtracted from both coordinates, as in tr_stretch.
                Me.DdSubComponent1.locationToUpdateOnNextDrawing = New exactPoint(newLocationX - getCanvas.DesignSpaceParent.ScrollX_Offset_pts, newLocationY - getCanvas.DesignSpaceParent.ScrollY_Offset_pts)
                Me.DdSubComponent1.sizeToUpdateOnNextDrawing = New exactSize(newSizeX, newSizeY)
                getCanvas.StretchComponents(False, Nothing)
                If dh Then
                    Cursor.Position = PointToScreen(New Point(CType(sender, Label).Left + CType(RulerConverter.PointsToUnits(minteriorX, supportedUnits.inch) * g.DpiX, Integer), CType(sender, Label).Top + CType(RulerConverter.PointsToUnits(minteriorY, supportedUnits.inch) * g.DpiY, Integer)))
                End If
            End If
            lastlastY = lastY
            lastY = moveY
            lastlastX = lastX
            lastX = moveX

            g.Dispose()
        End If
        inAStretch = False
        Exit Sub
errorHandler:
        inAStretch = False
        Debugger.errorOut("DDComponent:tl_stretch", False, True, 0, Nothing)
    End Sub

    Private bisSelectable As Boolean
    ''' <summary>
    ''' The Selected setter ANDs its value with this flag, so a component that is not selectable can
    ''' never be marked selected. The stretch and draggable setters turn it on.
    ''' </summary>
    Public Property isSelectable() As Boolean
        Get
            Return bisSelectable
        End Get
        Set(ByVal Value As Boolean)
            bisSelectable = Value
        End Set
    End Property
    ''' <summary>
    ''' ModifierKeys holds the combined modifier flags, so this is True for Control alone or Shift
    ''' alone. Holding both gives a value equal to neither, and the result is False.
    ''' </summary>
    Public ReadOnly Property multiSelect() As Boolean
        Get
            If Control.ModifierKeys = Keys.Control Or Control.ModifierKeys = Keys.Shift Then Return True
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Step size for the accelerating nudge keys. Each KeyDown of one of them raises it before
    ''' moving, and KeyUp resets it to 1. Holding a key without modifiers therefore moves 2, 3, 4
    ''' and so on per repeat, or 1.1, 1.2, 1.3 with Control or Shift.
    ''' </summary>
    Private speedUpArrowMove As Single = 1

    ''' <summary>
    ''' KeyDown shortcuts for the canvas; each one does nothing when there is no canvas. Keys not
    ''' handled here go to a selected text element or make the sub-component re-render. Keys are
    ''' told apart by KeyCode: under Mono KeyValue also carries the Ctrl and Shift bits.
    ''' </summary>
    Sub multiSelectTest(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Any failure in a shortcut is reported through Debugger.errorOut and the key is dropped.
        On Error GoTo errorHandler
        ' Help opens before any canvas check, so it works even with no canvas attached.
        If e.KeyCode = Keys.F1 Then
            HelpFile.Open()
            Exit Sub
        End If
        ' Each shortcut tests e.Control but not e.Shift, so the same key with Control and Shift
        ' together triggers the same command. The first match exits, so the order of these checks
        ' decides which command wins.
        If e.KeyCode = 67 And e.Control Then
            If getCanvas Is Nothing Then
                Exit Sub
            End If
            getCanvas.copy()
            Exit Sub
        End If
        If e.KeyCode = 86 And e.Control Then
            If getCanvas Is Nothing Then
                Exit Sub
            End If
            getCanvas.paste(Nothing)
            Exit Sub
        End If
        ' Delete is checked without any modifier test.
        If e.KeyCode = 46 Then
            If getCanvas Is Nothing Then
                Exit Sub
            End If
            getCanvas.deleteSelected()
            Exit Sub
        End If
        If e.KeyCode = 89 And e.Control Then
            If getCanvas Is Nothing Then
                Exit Sub
            End If
            getCanvas.redo()
            Exit Sub
        End If
        If e.KeyCode = 90 And e.Control Then
            If getCanvas Is Nothing Then
                Exit Sub
            End If
            getCanvas.undo()
            Exit Sub
        End If
        ' Selects every element through the canvas. The same Control test as the other shortcuts
        ' applies.
        If e.KeyCode = 65 And e.Control Then
            If getCanvas Is Nothing Then
                Exit Sub
            End If
            getCanvas.selectAll()
            Exit Sub
        End If
        ' Both casts fail if the canvas's form or its MDI parent is of another type, and the error
        ' handler then reports the failure.
        If e.KeyCode = 79 And e.Control Then
            If getCanvas Is Nothing Then
                Exit Sub
            End If
            ' Open, New and Print need the canvas's form to be a frmMidaDexDocument whose MDI
            ' parent is frmMidaDexMain.
            CType(CType(getCanvas.ParentForm, frmMidaDexDocument).MdiParent, frmMidaDexMain).OpenExistingDocument()
            Exit Sub
        End If
        If e.KeyCode = 78 And e.Control Then
            If getCanvas Is Nothing Then
                Exit Sub
            End If
            CType(CType(getCanvas.ParentForm, frmMidaDexDocument).MdiParent, frmMidaDexMain).OpenNewDocument()
            Exit Sub
        End If

        ' Printing goes through the same form chain as Open and New.
        If e.KeyCode = 80 And e.Control Then
            If getCanvas Is Nothing Then
                Exit Sub
            End If

            CType(CType(getCanvas.ParentForm, frmMidaDexDocument).MdiParent, frmMidaDexMain).PrintActiveChild()
            Exit Sub
        End If

        ' The first of the four accelerating nudge keys. The sign of each dropSelected argument
        ' gives the direction: a negative x moves left and a negative y moves up.
        If e.KeyCode = 100 Then
            If getCanvas Is Nothing Then
                Exit Sub
            End If
            ' Control or Shift slows the acceleration to a tenth of a unit per repeat instead of a
            ' whole unit.
            If e.Control Or e.Shift Then
                speedUpArrowMove += 0.1
            Else
                speedUpArrowMove += 1
            End If
            getCanvas.dropSelected(-speedUpArrowMove, 0)

            Exit Sub
        End If
        If e.KeyCode = 104 Then
            If getCanvas Is Nothing Then
                Exit Sub
            End If
            If e.Control Or e.Shift Then
                speedUpArrowMove += 0.1
            Else
                speedUpArrowMove += 1
            End If
            getCanvas.dropSelected(0, -speedUpArrowMove)

            Exit Sub
        End If
        If e.KeyCode = 102 Then
            If getCanvas Is Nothing Then
                Exit Sub
            End If
            If e.Control Or e.Shift Then
                speedUpArrowMove += 0.1
            Else
                speedUpArrowMove += 1
            End If
            getCanvas.dropSelected(speedUpArrowMove, 0)
            Exit Sub
        End If
        If e.KeyCode = 98 Then
            If getCanvas Is Nothing Then
                Exit Sub
            End If
            If e.Control Or e.Shift Then
                speedUpArrowMove += 0.1
            Else
                speedUpArrowMove += 1
            End If
            getCanvas.dropSelected(0, speedUpArrowMove)

            Exit Sub
        End If
        ' Bare modifier presses stop here, so they neither reach a text element nor force a
        ' re-render.
        If e.KeyCode = 17 Or e.KeyCode = 16 Or e.KeyCode = 18 Then
            Exit Sub
        End If
        ' When this host is the page canvas, a key press is passed to a selected text element so
        ' typing works while the page has focus.
        Dim component As DDSubComponent = DdSubComponent1
        If TypeOf component Is DDCanvas Then 'send a key down to the control inside
            ' selectedDDComponents is a VB Collection, so its first item is at index 1.
            Dim selectedComponents As Collection = CType(component, DDCanvas).selectedDDComponents()
            ' The key goes straight to the text element only when exactly one element is selected
            ' and it holds a DDText.
            If selectedComponents.Count = 1 Then
                Dim singleComponent As DDComponent = CType(selectedComponents(1), DDComponent)
                If TypeOf singleComponent.DdSubComponent1 Is DDText Then
                    Dim myTextControl As DDText = CType(singleComponent.DdSubComponent1, DDText)
                    myTextControl.DDText_KeyDown(sender, e)
                    Exit Sub
                End If
            ElseIf selectedComponents.Count = 2 Then
                'test for a single text control and a canvas
                Dim firstSubComponent As DDSubComponent = CType(selectedComponents(1), DDComponent).DdSubComponent1
                ' Two selected items still reach a text element when one of them is the page
                ' canvas and the other holds a DDText.
                Dim secondSubComponent As DDSubComponent = CType(selectedComponents(2), DDComponent).DdSubComponent1
                Dim textComponent As DDSubComponent = Nothing
                If TypeOf firstSubComponent Is DDCanvas Then
                    textComponent = secondSubComponent
                ElseIf TypeOf secondSubComponent Is DDCanvas Then
                    textComponent = firstSubComponent
                End If
                If textComponent IsNot Nothing Then
                    If TypeOf textComponent Is DDText Then
                        CType(textComponent, DDText).DDText_KeyDown(sender, e)
                        Exit Sub
                    End If
                End If
            End If
        End If
        ' Otherwise, this host's own text element gets the key. Any other sub-component is
        ' invalidated and revalidated instead.
        If TypeOf DdSubComponent1 Is DDText Then
            CType(DdSubComponent1, DDText).DDText_KeyDown(sender, e)
        Else
            DdSubComponent1.metaFileValid = False
            DdSubComponent1.validateSettings()
        End If

        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:multiSelectTest", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' KeyUp handler for fixed nudges. Each of the four codes below moves the selection one step
    ''' per key release: 1 unit, or 0.1 with Control or Shift.
    ''' </summary>
    Sub keyboardControl(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        On Error GoTo errorHandler
        ' Default step. A held modifier reduces it to 0.1.
        Dim offset As Single = 1
        If e.Control Or e.Shift Then offset = 0.1
        ' The direction again follows the signs passed to dropSelected.
        If e.KeyCode = 37 Then
            If getCanvas Is Nothing Then
                Exit Sub
            End If
            getCanvas.dropSelected(-offset, 0)
            Exit Sub
        End If
        If e.KeyCode = 38 Then
            If getCanvas Is Nothing Then
                Exit Sub
            End If
            getCanvas.dropSelected(0, -offset)
            Exit Sub
        End If
        If e.KeyCode = 39 Then
            If getCanvas Is Nothing Then
                Exit Sub
            End If
            getCanvas.dropSelected(offset, 0)
            Exit Sub
        End If
        If e.KeyCode = 40 Then
            If getCanvas Is Nothing Then
                Exit Sub
            End If
            getCanvas.dropSelected(0, offset)
            Exit Sub
        End If
        ' Releasing any accelerating key resets the shared step, so the next press starts from 1
        ' again.
        If e.KeyCode = 98 Or e.KeyCode = 100 Or e.KeyCode = 102 Or e.KeyCode = 104 Then
            speedUpArrowMove = 1
            Exit Sub
        End If

        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:keyboardControl", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' True while this component is the reference for the align commands.
    ''' </summary>
    Private mSetter As Boolean
    ''' <summary>
    ''' Shared by every instance and passed to the canvas align methods as the reference element.
    ''' Setting setter True on one component clears it on the previous holder, so at most one of
    ''' them holds it at a time.
    ''' </summary>
    Public Shared ddsetter As DDComponent
    Public Property setter() As Boolean
        Get
            Return mSetter
        End Get
        Set(ByVal Value As Boolean)
            ' The previous holder is switched off through its own setter. That recursive call has
            ' a False value, so it does not touch ddsetter.
            mSetter = Value
            If Value Then
                ' Comparing against Me prevents re-setting the current holder from turning itself
                ' off.
                If ddsetter IsNot Nothing AndAlso ddsetter IsNot Me Then
                    ddsetter.setter = False
                End If

                ' Setting setter to False later leaves ddsetter still pointing at this instance.
                ddsetter = Me
            End If
            ' Each handle is told whether it marks the align reference, and both the box and the
            ' line handles are updated.
            Me.rdd.isMultiSelectHandle = Value
            Me.ldd.isMultiSelectHandle = Value
            Me.tdd.isMultiSelectHandle = Value
            Me.bdd.isMultiSelectHandle = Value
            Me.brdd.isMultiSelectHandle = Value
            Me.bldd.isMultiSelectHandle = Value
            Me.tlDD.isMultiSelectHandle = Value
            Me.trdd.isMultiSelectHandle = Value

            Me.endPoint.isMultiSelectHandle = Value
            Me.originPoint.isMultiSelectHandle = Value

            ' On the page host, rdd, brdd and bdd are repainted as well as ldd. Other components
            ' repaint only ldd.
            If TypeOf DdSubComponent1 Is DDCanvas Then
                Me.rdd.Refresh()
                Me.brdd.Refresh()
                Me.bdd.Refresh()
            End If
            Me.ldd.Refresh()

        End Set
    End Property

    Private mSelected As Boolean
    ''' <summary>
    ''' Each assignment also calls the canvas's select or unselect method, even when the value has
    ''' not changed.
    ''' </summary>
    Public Property Selected() As Boolean
        Get
            Return mSelected
        End Get
        Set(ByVal Value As Boolean)
            ' The requested value is ANDed with isSelectable, so a component that is not
            ' selectable always ends up unselected.
            Value = Value And Me.isSelectable
            mSelected = Value
            ' A box updates its eight handles and a line updates only its two endpoints.
            If Not Me.mIsLine Then
                rdd.isSelected = Value
                ldd.isSelected = Value
                tdd.isSelected = Value
                bdd.isSelected = Value
                brdd.isSelected = Value
                bldd.isSelected = Value
                tlDD.isSelected = Value
                trdd.isSelected = Value
                ' On the page host, the handles are shown only while it is selected. Other
                ' components keep their handle visibility as it is.
                If TypeOf DdSubComponent1 Is DDCanvas Then
                    Me.rdd.Visible = Value
                    Me.ldd.Visible = Value
                    Me.tdd.Visible = Value
                    Me.bdd.Visible = Value
                    Me.brdd.Visible = Value
                    Me.bldd.Visible = Value
                    Me.tlDD.Visible = Value
                    Me.trdd.Visible = Value
                End If
            Else
                originPoint.isSelected = Value
                endPoint.isSelected = Value

            End If
            ' Selecting registers this component with the canvas and unselecting removes it,
            ' keeping the canvas's selection in step.
            If Value = True Then
                getCanvas.selectComponent(Me)
            Else
                getCanvas.unSelectComponent(Me)
            End If
        End Set
    End Property

    Private bisDraggable As Boolean = True
    ''' <summary>
    ''' Setting True also makes the component selectable. Setting False leaves isSelectable
    ''' unchanged.
    ''' </summary>
    Public Property isDraggable() As Boolean
        Get
            Return bisDraggable
        End Get
        Set(ByVal Value As Boolean)
            If Value Then isSelectable = True
            bisDraggable = Value
        End Set
    End Property
    ''' <summary>
    ''' Shared by all instances, so only one drag runs at a time. grab sets it to match the
    ''' selection, drag(points) sets it while moving, and drop and releaseStretch clear it.
    ''' </summary>
    Private Shared mdragmode As Boolean
    Public ReadOnly Property dragMode() As Boolean
        Get
            Return mdragmode
        End Get
    End Property


    ''' <summary>
    ''' Shared target of the current drag, set at mouse-down. The MouseMove and MouseUp events of
    ''' any instance forward to it, and drop clears it.
    ''' </summary>
    Private Shared grabbedComponent As DDComponent
    ''' <summary>
    ''' The last two pointer samples in points. grab seeds them, and drag and the stretch handlers
    ''' use them to skip positions that repeat either of the two previous samples.
    ''' </summary>
    Private lastX, lastlastX, lastY, lastlastY As Single
    ''' <summary>
    ''' Where the pointer sat inside the component or handle at grab time, in points. drag subtracts
    ''' it to get the displacement, and the stretch handlers use it to put the cursor back on a
    ''' handle.
    ''' </summary>
    Private minteriorX, minteriorY As Single

    ''' <summary>
    ''' MouseDown handler. It hit-tests the canvas at the pointer, then chooses a context menu on a
    ''' right click, or starts either a drag or a stretch on a left click.
    ''' </summary>
    Sub grab(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        On Error GoTo errorHandler
        ' After a double-click, the mouse-down is ignored. drop clears the flag on the matching
        ' mouse-up.
        If skipGrapAndDrop_DoubleClicked Then

            Exit Sub
        End If

        ' Used only for its DPI, and disposed on both exit paths.
        Dim g As Graphics = Me.CreateGraphics
        Dim xOffset, yOffset As Single
        ' The hit test runs in canvas coordinates. The page host's own coordinates already are
        ' canvas coordinates, while a child host adds its own Left and Top.
        If TypeOf (Me.DdSubComponent1) Is DDCanvas Then
            xOffset = 0
            yOffset = 0
        Else
            xOffset = Me.Left
            yOffset = Me.Top
        End If


        ' Stored per instance, so the drag and drop calls on this same host later read the handle
        ' chosen here.
        clickedItem = getCanvas.getComponentOverLocation(xOffset + e.X, yOffset + e.Y)
        grabbedComponent = clickedItem.ClickControl

        ' A right click only picks the menu: the grabbed element's own menu if it is selected,
        ' otherwise the canvas menu. No drag or stretch starts.
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            If grabbedComponent Is Nothing Then
                getCanvas.ContextMenu = getCanvas.cmCanvas
            Else
                If grabbedComponent.Selected Then
                    getCanvas.ContextMenu = grabbedComponent.ContextMenu
                Else
                    getCanvas.ContextMenu = getCanvas.cmCanvas
                End If
            End If
            g.Dispose()
            Exit Sub
        End If

        ' Something was hit: decide between stretching it and dragging the selection.
        If Not grabbedComponent Is Nothing Then
            'check if moving corners of something in a group.
            'if true then
            ' cheat and grab the primary instead and trigger stretch
            Dim usePrimaryPlusStretch As Boolean = True
            ' A stretch is refused when more than two elements are selected and a line is among
            ' them. With exactly two selected and a line among them, it is allowed only if one of
            ' the two is the page canvas. For example, a line plus the page canvas can still
            ' stretch, but a line plus a box can only be moved.
            If getCanvas.selectedDDComponents.Count > 2 And getCanvas.isLineSelected Then
                usePrimaryPlusStretch = False
            ElseIf getCanvas.selectedDDComponents.Count = 2 And getCanvas.isLineSelected Then
                If Not (TypeOf DirectCast(getCanvas.selectedDDComponents(1), DDComponent).DdSubComponent1 Is DDCanvas) And Not (TypeOf DirectCast(getCanvas.selectedDDComponents(2), DDComponent).DdSubComponent1 Is DDCanvas) Then
                    usePrimaryPlusStretch = False
                End If
            End If
            If usePrimaryPlusStretch Then
                Dim verticalStretch As Boolean = clickedItem.ClickControl.isVerticallyStretchable
                Dim horizontalStretch As Boolean = clickedItem.ClickControl.isHorizontallyStretchable
                ' The grabbed handle must also match an allowed direction. Endpoint handles always
                ' stretch, and a click away from any handle falls to the drag path.
                Select Case clickedItem.ClickHandle
                    Case ClickedVirtualControl.HandleTypes.originPointLineHandle, ClickedVirtualControl.HandleTypes.endPointLineHandle
                        'we only resize the line, no cases of block grab
                    Case ClickedVirtualControl.HandleTypes.TopHandle, ClickedVirtualControl.HandleTypes.BottomHandle
                        If Not verticalStretch Then
                            usePrimaryPlusStretch = False
                        End If
                    Case ClickedVirtualControl.HandleTypes.TopLeftHandle, ClickedVirtualControl.HandleTypes.TopRightHandle, ClickedVirtualControl.HandleTypes.BottomRightHandle, ClickedVirtualControl.HandleTypes.BottomLeftHandle
                        ' A corner handle needs at least one stretch direction.
                        If Not horizontalStretch And Not verticalStretch Then
                            usePrimaryPlusStretch = False
                        End If
                    Case ClickedVirtualControl.HandleTypes.RightHandle, ClickedVirtualControl.HandleTypes.LeftHandle
                        If Not horizontalStretch Then
                            usePrimaryPlusStretch = False
                        End If
                    Case Else
                        usePrimaryPlusStretch = False
                End Select

            End If
            ' No handle was hit, or stretching was ruled out, so the selection is dragged.
            If clickedItem.ClickHandle = ClickedVirtualControl.HandleTypes.None Or usePrimaryPlusStretch = False Then

                ' The offset takes e from this host's coordinates into the grabbed component's
                ' coordinates. It is zero when the two share a component ID, and otherwise the
                ' pixel difference between their positions.
                If grabbedComponent.DdSubComponent1.componentID = DdSubComponent1.componentID Then
                    xOffset = 0
                    yOffset = 0
                ElseIf grabbedComponent Is Me Then
                    xOffset = grabbedComponent.Left
                    yOffset = grabbedComponent.Top
                Else
                    xOffset = grabbedComponent.Left - Me.Left
                    yOffset = grabbedComponent.Top - Me.Top
                End If
                ' The interior offset is passed in points, which is the unit drag and drop compare
                ' against later.
                grabbedComponent.grab(RulerConverter.UnitsToPoints((e.X - xOffset) / g.DpiX, supportedUnits.inch), RulerConverter.UnitsToPoints((e.Y - yOffset) / g.DpiY, supportedUnits.inch))
            Else
                ' stretchMode is set on the clicked component. grabcorner runs on this instance
                ' with zero offsets, which sets the canvas's StretchingComponents so that drag
                ' sends later moves to the clicked component's stretch handler.
                clickedItem.ClickControl.stretchMode = True
                grabcorner(0, 0)
            End If

        Else
            ' Nothing was hit. The host then grabs itself using the raw pointer offset.
            If Not (TypeOf DdSubComponent1 Is DDCanvas) Then
                MsgBox("Grab Error")
            End If
            grabbedComponent = Me
            grab(RulerConverter.UnitsToPoints(e.X / g.DpiX, supportedUnits.inch), RulerConverter.UnitsToPoints(e.Y / g.DpiY, supportedUnits.inch))

        End If
        g.Dispose()
        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:grab", False, True, 0, Nothing)
    End Sub


    ''' <summary>
    ''' Starts a drag at an interior point given in points. It also handles selection: an unselected
    ''' component is selected, clearing the others unless a single modifier is held, and a selected
    ''' one clicked with a modifier is deselected.
    ''' </summary>
    Sub grab(ByVal insideX As Single, ByVal insideY As Single)
        On Error GoTo errorHandler
        ' Seeding the history with the grab point means the first drag sample at that same point
        ' is ignored.
        lastX = insideX
        lastY = insideY
        minteriorX = insideX
        minteriorY = insideY

        If Not Selected Then
            ' Without Control or Shift alone, the new click replaces the current selection.
            If multiSelect = False Then getCanvas.unSelectAll()
            Me.Selected = True
        Else
            lastX = insideX
            lastY = insideY
            minteriorX = insideX
            minteriorY = insideY
            ' A modifier click on a selected element toggles it off.
            If multiSelect Then Me.Selected = False
        End If
        ' A plain grab always clears stretch mode, so a later mouse-up goes through the drop path,
        ' not releaseStretch.
        Me.stretchMode = False
        ' The drag flag follows the final selection, so a click that deselects an element does not
        ' move anything.
        If Me.Selected Then
            mdragmode = True
        Else
            mdragmode = False
        End If
        ' Fast redrawing starts before the handles are refreshed, so the drag that follows can
        ' redraw quickly.
        getCanvas.beginFastRedrawBackground()
        getCanvas.refreshSelectedHandles()
        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:grab", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' MouseUp handler. It finishes a stretch, or commits a drag by moving the selection by the
    ''' pointer's displacement from the grab point.
    ''' </summary>
    Sub drop(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp

        On Error GoTo errorHandler
        ' Only the left button ends a drag or stretch.
        If Not e.Button = System.Windows.Forms.MouseButtons.Left Then
            Exit Sub
        End If
        ' This is the mouse-up that follows an ignored double-click mouse-down. It clears the flag
        ' and does nothing else.
        If skipGrapAndDrop_DoubleClicked Then
            skipGrapAndDrop_DoubleClicked = False

            Exit Sub
        End If

        ' If the clicked element is still stretching, the stretch ends here and the rest of the
        ' method, including the menu refresh, is skipped.
        If Not clickedItem Is Nothing Then
            If Not clickedItem.ClickControl Is Nothing Then
                With clickedItem.ClickControl
                    If .stretchMode Then
                        .releaseStretch(sender, e)
                        Exit Sub
                    End If
                End With
            End If
        End If
        ' No drag is in progress, so there is nothing to commit.
        If grabbedComponent Is Nothing Then
            Exit Sub
        End If

        Dim g As Graphics = Me.CreateGraphics
        Dim xOffset, yOffset As Single
        Dim droppedX, droppedY As Single
        ' The drop point in points, converted with the same DPI steps as the grab point.
        droppedX = RulerConverter.UnitsToPoints(e.X / g.DpiX, supportedUnits.inch)
        droppedY = RulerConverter.UnitsToPoints(e.Y / g.DpiY, supportedUnits.inch)
        g.Dispose()
        ' The offset takes this host's coordinates into the grabbed component's coordinates in
        ' points. Only this host's position is divided by the canvas zoom.
        If grabbedComponent.DdSubComponent1.componentID = DdSubComponent1.componentID Then
            xOffset = 0
            yOffset = 0
        ElseIf grabbedComponent Is Me Then
            xOffset = grabbedComponent.DdSubComponent1.componentLeft
            yOffset = grabbedComponent.DdSubComponent1.componentTop
        Else
            xOffset = grabbedComponent.DdSubComponent1.componentLeft - DdSubComponent1.componentLeft / getCanvas.Zoom
            yOffset = grabbedComponent.DdSubComponent1.componentTop - DdSubComponent1.componentTop / getCanvas.Zoom
        End If
        ' The move is committed only while the shared drag flag is set. The flag is cleared first.
        If dragMode Then
            mdragmode = False
            mdragmode = False
            ' While a rubber-band rectangle was being drawn, the selection is finalized with no
            ' displacement.
            If Not getCanvas Is Nothing AndAlso getCanvas.bDrawingFocusRectange Then
                getCanvas.bDrawingFocusRectange = False
                getCanvas.dropSelected(0, 0)
            Else
                ' The displacement is the drop point minus the grab point, at the canvas zoom,
                ' minus the offset. For example, grabbing 10 pt inside and dropping at 40 pt with
                ' zoom 2 and no offset moves the selection by 15.
                If Not getCanvas Is Nothing Then getCanvas.dropSelected((droppedX - grabbedComponent.minteriorX) / getCanvas.Zoom - xOffset, (droppedY - grabbedComponent.minteriorY) / getCanvas.Zoom - yOffset)
            End If
        End If
        ' The shared drag state is cleared, so no other instance forwards moves to this component.
        grabbedComponent = Nothing

        mdragmode = False
        ' stretchMode is also cleared on this host.
        Me.stretchMode = False

        ' Refreshes the main menu and toolbar. The design space's form must be an MDI child of
        ' frmMidaDexMain.
        CType(getCanvas.DesignSpaceParent.ParentForm.MdiParent, frmMidaDexMain).UpdateMainMenuItemsAndToolBarButtons(False, Nothing)
        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:drop", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' The hit-test result from this host's last mouse-down. drag and drop on the same host read
    ''' it, and LineStretch_MouseMove reads the copy held by the canvas's host.
    ''' </summary>
    Private clickedItem As ClickedVirtualControl

    ''' <summary>
    ''' Set by other code after a double-click. While it is True, grab ignores the mouse-down and
    ''' drop ignores the next left mouse-up and resets it.
    ''' </summary>
    Public skipGrapAndDrop_DoubleClicked As Boolean

    ''' <summary>
    ''' MouseMove handler. While the canvas is stretching, it calls the stretch handler chosen at
    ''' mouse-down. Otherwise it forwards the pointer, in points, to the grabbed component's drag.
    ''' </summary>
    Sub drag(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        'The canvas drags the Component
        On Error GoTo errorHandler
        ' Moves without the left button do nothing.
        If Not e.Button = System.Windows.Forms.MouseButtons.Left Then
            Exit Sub
        End If
        ' The same line-selection rule as grab, so a stretch ruled out at mouse-down is not
        ' restarted here.
        Dim usePrimaryPlusStretch As Boolean = True
        If getCanvas.selectedDDComponents.Count > 2 And getCanvas.isLineSelected Then
            usePrimaryPlusStretch = False
        ElseIf getCanvas.selectedDDComponents.Count = 2 And getCanvas.isLineSelected Then
            If Not (TypeOf DirectCast(getCanvas.selectedDDComponents(1), DDComponent).DdSubComponent1 Is DDCanvas) And Not (TypeOf DirectCast(getCanvas.selectedDDComponents(2), DDComponent).DdSubComponent1 Is DDCanvas) Then
                usePrimaryPlusStretch = False
            End If
        End If
        ' The handler is taken from the handle recorded at mouse-down, not from whatever lies
        ' under the pointer now.
        If getCanvas.StretchingComponents And clickedItem IsNot Nothing And usePrimaryPlusStretch Then

            If clickedItem.ClickControl IsNot Nothing Then
                If clickedItem.ClickHandle <> ClickedVirtualControl.HandleTypes.None Then
                    If Not clickedItem.ClickControl.isLine() Then
                        ' Each box handle type maps to the matching edge or corner handler, which
                        ' receives this move's sender and e.
                        Select Case clickedItem.ClickHandle
                            Case ClickedVirtualControl.HandleTypes.BottomHandle
                                clickedItem.ClickControl.b_stretch(sender, e)
                            Case ClickedVirtualControl.HandleTypes.BottomLeftHandle
                                clickedItem.ClickControl.bl_stretch(sender, e)
                            Case ClickedVirtualControl.HandleTypes.BottomRightHandle
                                clickedItem.ClickControl.br_stretch(sender, e)
                            Case ClickedVirtualControl.HandleTypes.LeftHandle
                                clickedItem.ClickControl.l_stretch(sender, e)
                            Case ClickedVirtualControl.HandleTypes.RightHandle
                                clickedItem.ClickControl.r_stretch(sender, e)
                            Case ClickedVirtualControl.HandleTypes.TopHandle
                                clickedItem.ClickControl.t_stretch(sender, e)
                            Case ClickedVirtualControl.HandleTypes.TopLeftHandle
                                clickedItem.ClickControl.tl_stretch(sender, e)
                            Case ClickedVirtualControl.HandleTypes.TopRightHandle
                                clickedItem.ClickControl.tr_stretch(sender, e)

                        End Select

                    Else
                        ' A line uses LineStretch_MouseMove for every handle type.
                        clickedItem.ClickControl.LineStretch_MouseMove(sender, e)
                    End If

                End If
            End If

            ' This exit ensures a single move never both stretches and drags.
            Exit Sub
        End If
        ' Drag path. The pointer is translated into the grabbed component's coordinates, as grab
        ' did at mouse-down.
        If Not (grabbedComponent Is Nothing) Then

            'if being controlled by canvas
            'Get this xoffset,yoffset/control and translate it to the grab control
            Dim xOffset, yOffset As Integer
            ' Same three-way offset as grab, but stored in Integer variables here.
            If grabbedComponent.DdSubComponent1.componentID = DdSubComponent1.componentID Then
                xOffset = 0
                yOffset = 0

            ElseIf grabbedComponent Is Me Then
                xOffset = grabbedComponent.Left
                yOffset = grabbedComponent.Top
            Else
                xOffset = grabbedComponent.Left - Me.Left
                yOffset = grabbedComponent.Top - Me.Top
            End If

            ' Moves are forwarded only while the shared drag flag is set.
            If mdragmode Then
                Dim g As Graphics = Me.CreateGraphics
                grabbedComponent.drag(RulerConverter.UnitsToPoints((e.X - xOffset) / g.DpiX, supportedUnits.inch), RulerConverter.UnitsToPoints((e.Y - yOffset) / g.DpiY, supportedUnits.inch))
                g.Dispose()
            End If

        End If

        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:drag", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Drags the selection so the pointer keeps its grab offset. dX and dY are the pointer position
    ''' in points inside this component.
    ''' </summary>
    Sub drag(ByVal dX As Single, ByVal dY As Single)
        On Error GoTo errorHandler
        ' A drag step needs the shared grabbed component to still be set.
        If grabbedComponent Is Nothing Then
            Exit Sub
        End If
        ' The step runs only if the new point differs from the last sample and also from the one
        ' before it. Returning to the previous-but-one point, as in a back-and-forth flicker, is
        ' ignored.
        If (dX <> lastX Or dY <> lastY) And (dX <> lastlastX Or dY <> lastlastY) Then
            mdragmode = True
            ' The page host never drags itself. A component with no canvas is skipped as well.
            If Not getCanvas Is Nothing AndAlso Not (TypeOf DdSubComponent1 Is DDCanvas) Then
                lastlastY = lastY
                lastlastX = lastX
                lastX = dX
                lastY = dY

                ' Displacement from the grab point at the canvas zoom. For example, a grab at 10
                ' pt, a pointer at 30 pt and zoom 2 give 10.
                getCanvas.dragSelected((dX - minteriorX) / getCanvas.Zoom, (dY - minteriorY) / getCanvas.Zoom)
            End If

        End If
        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:drag(sub)", False, True, 0, Nothing)
    End Sub

    Private mOrderedID As Integer
    ''' <summary>
    ''' Reads 0 when no canvas is attached, because Nothing assigned to an Integer is 0. Each
    ''' ordering method treats 0 as not registered and returns.
    ''' </summary>
    Public ReadOnly Property orderedID() As Integer
        Get
            orderedID = Nothing
            If getCanvas() Is Nothing Then Exit Property
            Return mOrderedID
        End Get

    End Property

    ''' <summary>
    ''' Brings this component to the front, which is the last node of the list. The walk finds its
    ''' predecessor and the final node, unlinks it, and appends it with a terminating link. For
    ''' example, A→B→C with A moved becomes B→C→A.
    ''' </summary>
    Public Sub orderingMoveFront()
        On Error GoTo errorHandler
        If getCanvas() Is Nothing Then
            Exit Sub
        End If
        ' An unregistered component, with ID 0, is not reordered.
        If Me.orderedID = Nothing Then
            Exit Sub
        End If
        ' A list that is empty or has a single node has nothing to reorder.
        Dim b As LayeredDDComponent = getCanvas.bottomDDComponent
        If b Is Nothing Then Exit Sub
        If b.nextComponentForward Is Nothing Then Exit Sub


        Dim p As LayeredDDComponent = Nothing
        Dim up As LayeredDDComponent = Nothing
        Dim down As LayeredDDComponent = Nothing
        ' p starts at the bottom node, so when the match is the bottom itself, down and up refer
        ' to the same node.
        p = b
        ' The whole list is walked. When the loop ends, p is the last node and down is the node
        ' before the match, or the match itself if it is the bottom.
        While b IsNot Nothing
            'p = pre, b = item to be moved up, n = if n then up from each other
            If b.component.orderedID = orderedID Then
                down = p 'pre and the movearound
                up = b
            End If
            p = b
            b = b.nextComponentForward
        End While

        ' No node carries this ID, so a message is shown and the list is left untouched.
        If up Is Nothing Then
            MsgBox("Error:DDComponent(moveFront) Item not found-OrderedId " & orderedID)
            Exit Sub
        End If
        ' A node already at the front has no successor and stays where it is.
        If up.nextComponentForward IsNot Nothing Then
            Dim oB As LayeredDDComponent = up
            ' Moving the bottom node forward means the bottom pointer moves to its successor.
            ' Otherwise, the predecessor is linked past the node.
            If down.component.orderedID = up.component.orderedID Then
                getCanvas.bottomDDComponent = up.nextComponentForward
            Else
                down.nextComponentForward = oB.nextComponentForward
            End If
            ' The node goes after the old last node. Clearing its link makes it the new end of the
            ' list.
            p.nextComponentForward = oB
            p.nextComponentForward.nextComponentForward = Nothing
        End If
        ' The layer order changed, so the canvas rendering is invalidated.
        getCanvas.metaFileValid = False
        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:orderingMoveFront", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Moves this component one step back by swapping it with its predecessor. For example, A→B→C→D
    ''' with C moved becomes A→C→B→D, and A→B→C with B moved becomes B→A→C, with B as the new
    ''' bottom.
    ''' </summary>
    Public Sub orderingMoveBackward()
        On Error GoTo errorHandler
        If Me.orderedID = Nothing Then
            Exit Sub
        End If
        Dim b As LayeredDDComponent = getCanvas.bottomDDComponent
        If b Is Nothing Then Exit Sub
        If b.nextComponentForward Is Nothing Then Exit Sub

        ' pder trails one node behind the walk and p trails two behind.
        Dim up, down, pder As LayeredDDComponent
        Dim oB As LayeredDDComponent = Nothing
        up = Nothing
        down = Nothing
        pder = Nothing
        Dim p As LayeredDDComponent = Nothing
        While b.component.orderedID <> orderedID
            'p = pre, b = item to be moved up, n = if up then  up from each other
            p = pder
            ' The search stops at the first node carrying this component's ID.
            pder = b
            b = b.nextComponentForward
        End While
        oB = b
        If oB Is Nothing Then
            MsgBox("Error:DDComponent(moveBack) Item not found-OrderedId " & orderedID)
            Exit Sub
        End If
        ' The bottom node has no predecessor, so it stays where it is.
        If oB.component.orderedID <> getCanvas.bottomDDComponent.component.orderedID Then
            ' When a node two places back exists, it is relinked to the moved node, and the
            ' predecessor is put after the moved node.
            If p IsNot Nothing Then
                pder.nextComponentForward = oB.nextComponentForward
                oB.nextComponentForward = pder
                p.nextComponentForward = oB
            Else
                ' The node is second in the list, so after the swap it becomes the new bottom.
                If pder IsNot Nothing Then
                    pder.nextComponentForward = oB.nextComponentForward
                    oB.nextComponentForward = pder
                    getCanvas.bottomDDComponent = oB
                End If
            End If
        End If
        ' The layer order may have changed, so the canvas rendering is invalidated.
        getCanvas.metaFileValid = False
        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:orderingMoveBackward", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Moves this component one step forward by swapping it with its successor. For example, A→B→C
    ''' with A moved becomes B→A→C, and A→B→C→D with B moved becomes A→C→B→D.
    ''' </summary>
    Public Sub orderingMoveForward()
        On Error GoTo errorHandler
        If getCanvas() Is Nothing Then
            Exit Sub
        End If

        If Me.orderedID = Nothing Then
            Exit Sub
        End If
        Dim b As LayeredDDComponent = getCanvas.bottomDDComponent
        If b Is Nothing Then Exit Sub
        If b.nextComponentForward Is Nothing Then Exit Sub

        Dim up As LayeredDDComponent = Nothing
        Dim pder As LayeredDDComponent = Nothing
        ' pre trails the walk by one node, so after the loop it is the node before the match. For
        ' the bottom node it is the bottom itself.
        Dim pre As LayeredDDComponent = getCanvas.bottomDDComponent
        pder = b

        ' The search stops at the first node carrying this component's ID.
        While b.component.orderedID <> orderedID
            pre = b
            b = b.nextComponentForward
        End While
        up = b
        If up Is Nothing Then
            MsgBox("Error:DDComponent(orderingMoveForeward) Item not found-OrderedId " & orderedID)
            Exit Sub
        End If
        ' The last node has no successor and stays in front.
        If up.nextComponentForward IsNot Nothing Then
            ' Moving the bottom forward: its successor becomes the new bottom, and the moved node
            ' is linked in right after it.
            If up.component.orderedID = getCanvas.bottomDDComponent.component.orderedID Then
                getCanvas.bottomDDComponent = up.nextComponentForward
                up.nextComponentForward = getCanvas.bottomDDComponent.nextComponentForward
                getCanvas.bottomDDComponent.nextComponentForward = up
            Else
                ' The node two ahead is saved before any links change. Afterwards the moved node's
                ' own link still points at its old successor.
                Dim pd As LayeredDDComponent = up.nextComponentForward.nextComponentForward
                pre.nextComponentForward = up.nextComponentForward
                pre.nextComponentForward.nextComponentForward = up
                ' The moved node's link still leads to its old successor, whose link now leads
                ' back to the moved node. Three hops from the moved node therefore reach the moved
                ' node's own link field, which is set to the saved node.
                up.nextComponentForward.nextComponentForward.nextComponentForward = pd
            End If
        End If
        ' The layer order may have changed, so the canvas rendering is invalidated.
        getCanvas.metaFileValid = False
        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:orderingMoveForeward", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Sends this component to the back by unlinking it and making it the new bottom node. For
    ''' example, A→B→C with C moved becomes C→A→B.
    ''' </summary>
    Public Sub orderingMoveBack()
        On Error GoTo errorHandler

        If Me.orderedID = Nothing Then
            Exit Sub
        End If
        Dim b As LayeredDDComponent = getCanvas.bottomDDComponent
        If b Is Nothing Then Exit Sub
        If b.nextComponentForward Is Nothing Then Exit Sub

        Dim up As LayeredDDComponent = Nothing
        Dim pre As LayeredDDComponent = Nothing

        ' The walk stops at the first node carrying this ID, with pre left on the node before it.
        While b.component.orderedID <> orderedID
            'pre = pre, b = item to be moved up
            pre = b
            b = b.nextComponentForward
        End While
        up = b
        If up Is Nothing Then
            MsgBox("Error:DDComponent(moveBack) Item not found-OrderedId " & orderedID)
            Exit Sub
        End If
        ' The bottom node is already at the back and is left unchanged.
        If up.component.orderedID <> getCanvas.bottomDDComponent.component.orderedID Then
            Dim p As LayeredDDComponent = up
            If pre.component.orderedID = up.component.orderedID Then
                getCanvas.bottomDDComponent = up.nextComponentForward
            Else
                ' The node's predecessor is linked past it, which removes it from its place.
                pre.nextComponentForward = p.nextComponentForward
            End If

            ' The node is put in front of the old bottom, and then becomes the bottom itself.
            p.nextComponentForward = getCanvas.bottomDDComponent
            getCanvas.bottomDDComponent = p
        End If
        ' The layer order may have changed, so the canvas rendering is invalidated.
        getCanvas.metaFileValid = False
        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:orderingMoveBack", False, True, 0, Nothing)
    End Sub


    ''' <summary>
    ''' Returns the canvas stored by the constructor. Most handlers here check the result for
    ''' Nothing before using it.
    ''' </summary>
    Public Function getCanvas() As DDCanvas
        On Error GoTo errorHandler
        Return mDDCanvas
errorHandler:
        Debugger.errorOut("DDComponent:getCanvas", False, True, 0, Nothing)
    End Function

    ''' <summary>
    ''' Passes False to the sub-component's Angle in both directions. rotate reads Angle the same
    ''' way before it writes Angle(True).
    ''' </summary>
    Public Overloads Property angle() As RotationAngles
        Get
            Return DdSubComponent1.Angle(False)
        End Get
        Set(ByVal Value As RotationAngles)
            DdSubComponent1.Angle(False) = Value
        End Set
    End Property

    ''' <summary>
    ''' Rotates the element by a quarter or half turn. For 90 or 270 degrees, the width and height
    ''' swap around the centre. The new absolute angle is the current angle plus the requested one,
    ''' modulo 360.
    ''' </summary>
    Public Sub rotate(ByVal angle As RotationAngles, Optional ByVal updateSubComponent As Boolean = True)
        'Rotates the control, always works off of Angle_0
        Dim l As DDLine = Nothing
        ' On error, the handler resumes layout on both controls before reporting, so a failure
        ' does not leave layout suspended.
        On Error GoTo errorHandler
        Dim newX, newY As Single
        Dim newSizeX, newSizeY As Single
        ' Layout stays suspended while the size and location change, so no intermediate layout
        ' runs.
        Me.SuspendLayout()
        DdSubComponent1.SuspendLayout()

        Dim originalAngle As Integer = -1
        ' A line's orientation is read before rotating and written back afterwards: 90 for a
        ' horizontal line and 0 for a vertical one. Any other line keeps -1 and is not written
        ' back.
        If Me.isLine Then
            ' The cast assumes a line component's sub-component is a DDLine. Any other type sends
            ' control to the error handler.
            l = CType(DdSubComponent1, DDLine)
            If l.isHorizontal Then
                originalAngle = 90
            ElseIf l.isVertical Then
                originalAngle = 0
            End If
        End If

        newSizeY = DdSubComponent1.componentHeight
        newSizeX = DdSubComponent1.componentWidth
        newY = DdSubComponent1.componentTop
        newX = DdSubComponent1.componentLeft

        ' The centre is kept fixed while the sides swap. For example, left 0, top 0, width 100 and
        ' height 40 become left 30, top -30, width 40 and height 100.
        If angle = RotationAngles.angle_90 Or angle = RotationAngles.angle_270 Then
            ' when 90
            Me.DdSubComponent1.componentLocation(False) = New exactPoint(newX + newSizeX / 2 - newSizeY / 2, newY + newSizeY / 2 - newSizeX / 2)
            Me.DdSubComponent1.componentSize = New exactSize(newSizeY, newSizeX)
        End If
        ' With updateSubComponent False, only the geometry changes: the angle stays as it was and
        ' no redraw is requested.
        If updateSubComponent Then

            ' Each case adds the requested rotation to the current angle modulo 360. For example,
            ' a current 270 plus a requested 180 gives 90, and 90 plus 270 gives 0.
            If DdSubComponent1.Angle(False) = RotationAngles.angle_0 Then
                DdSubComponent1.Angle(True) = angle 'relative = last
            ElseIf DdSubComponent1.Angle(False) = RotationAngles.angle_180 Then
                Select Case angle
                    Case RotationAngles.angle_0
                        DdSubComponent1.Angle(True) = RotationAngles.angle_180
                    Case RotationAngles.angle_180
                        DdSubComponent1.Angle(True) = RotationAngles.angle_0
                    Case RotationAngles.angle_270
                        DdSubComponent1.Angle(True) = RotationAngles.angle_90
                    Case RotationAngles.angle_90
                        DdSubComponent1.Angle(True) = RotationAngles.angle_270
                End Select
            ElseIf DdSubComponent1.Angle(False) = RotationAngles.angle_270 Then
                Select Case angle
                    Case RotationAngles.angle_0
                        DdSubComponent1.Angle(True) = RotationAngles.angle_270
                    Case RotationAngles.angle_180
                        DdSubComponent1.Angle(True) = RotationAngles.angle_90
                    Case RotationAngles.angle_270
                        DdSubComponent1.Angle(True) = RotationAngles.angle_180
                    Case RotationAngles.angle_90
                        DdSubComponent1.Angle(True) = RotationAngles.angle_0
                End Select
            ElseIf DdSubComponent1.Angle(False) = RotationAngles.angle_90 Then
                Select Case angle
                    Case RotationAngles.angle_0
                        DdSubComponent1.Angle(True) = RotationAngles.angle_90
                    Case RotationAngles.angle_180
                        DdSubComponent1.Angle(True) = RotationAngles.angle_270
                    Case RotationAngles.angle_270
                        DdSubComponent1.Angle(True) = RotationAngles.angle_0
                    Case RotationAngles.angle_90
                        DdSubComponent1.Angle(True) = RotationAngles.angle_180
                End Select
            End If

            ' The line's saved orientation is written back after the angle update.
            If Me.isLine And originalAngle > -1 Then l.lineAngle = originalAngle

            DdSubComponent1.ResumeLayout()
            Me.ResumeLayout()
            DdSubComponent1.Refresh()
            ' After the refresh, the canvas background is rebuilt so the rotated element appears
            ' in place.
            getCanvas.updateBackground(False, False)
        Else
            ' Passing False resumes layout without running a layout pass.
            DdSubComponent1.ResumeLayout(False)
            Me.ResumeLayout(False)
        End If
        Exit Sub
errorHandler:
        DdSubComponent1.ResumeLayout()
        Me.ResumeLayout()
        Debugger.errorOut("DDComponent:rotate", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Puts a line's endpoints on opposite corners of the host to match the given angle. At 0 the
    ''' origin is bottom-left and the end top-right. At 90 the origin is bottom-right and the end
    ''' top-left. At 180 the origin is top-right and the end bottom-left. At 270 the origin is
    ''' top-left and the end bottom-right. Non-line components are left unchanged.
    ''' </summary>
    Sub verifyStartEndPointsofLine(ByVal changeToAngle As RotationAngles)
        If Me.isLine Then
            Select Case changeToAngle
                Case RotationAngles.angle_0
                    ' The origin handle's width and height place both handles, so both endpoints
                    ' are assumed to be the same size.
                    endPoint.Location = New Point(Me.Width - originPoint.Width, 0)
                    originPoint.Location = New Point(0, Me.Height - originPoint.Height)
                Case RotationAngles.angle_90
                    originPoint.Location = New Point(Me.Width - originPoint.Width, Me.Height - originPoint.Height)
                    endPoint.Location = New Point(0, 0)
                Case RotationAngles.angle_180
                    originPoint.Location = New Point(Me.Width - originPoint.Width, 0)
                    endPoint.Location = New Point(0, Me.Height - originPoint.Height)
                Case RotationAngles.angle_270
                    endPoint.Location = New Point(Me.Width - originPoint.Width, Me.Height - originPoint.Height)
                    originPoint.Location = New Point(0, 0)
            End Select

            ' The endpoints moved, so the sub-component's cached rendering is invalidated.
            DdSubComponent1.metaFileValid = False
        End If
    End Sub

    ''' <summary>
    ''' Removes this element from the canvas. It deselects first so the canvas selection drops it,
    ''' blocks Load, unlinks it from the layer list, and then rebuilds the background.
    ''' </summary>
    Public Sub deleteMe()
        On Error GoTo errorHandler
        If Not getCanvas() Is Nothing Then
            ' Deselecting first keeps the canvas from holding a selected element that is no longer
            ' in the layer list.
            If Me.Selected Then Me.Selected = False
            ' stopLoad makes the Load handler return at once if it runs later.
            stopLoad = True
            getCanvas.removeFromLayeredList(Me)
        End If
        ' This background update sits outside the canvas check, so it runs even when getCanvas
        ' returned Nothing.
        getCanvas.updateBackground(True, False)
        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:deleteMe", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Rotates every selected element a quarter turn through the canvas. The flip and
    ''' counter-clockwise items below use 180 and 270.
    ''' </summary>
    Private Sub miRotateCW_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miRotateCW.Click
        On Error GoTo errorHandler
        If getCanvas() Is Nothing Then
            Exit Sub
        End If
        getCanvas.rotateSelected(RotationAngles.angle_90)
        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:miRotateCW_Click", False, True, 0, Nothing)
    End Sub
    Private Sub miRotateFlip_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miRotateFlip.Click
        On Error GoTo errorHandler
        If getCanvas() Is Nothing Then
            Exit Sub
        End If
        getCanvas.rotateSelected(RotationAngles.angle_180)
        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:miRotateFlip_Click", False, True, 0, Nothing)
    End Sub
    Private Sub miRotateCCW_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miRotateCCW.Click
        On Error GoTo errorHandler
        If getCanvas() Is Nothing Then
            Exit Sub
        End If
        getCanvas.rotateSelected(RotationAngles.angle_270)
        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:miRotateCCW_Click", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Sends the selection to the back through the canvas, not only this component.
    ''' </summary>
    Private Sub miOrderSendtoBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miOrderSendtoBack.Click
        On Error GoTo errorHandler
        If getCanvas() Is Nothing Then Exit Sub
        getCanvas.sendSelectedToBack()
        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:miOrderSendtoBack_Click", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Brings the whole selection to the front through the canvas.
    ''' </summary>
    Private Sub miOrderBringtoFront_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miOrderBringtoFront.Click
        On Error GoTo errorHandler
        If getCanvas() Is Nothing Then Exit Sub
        getCanvas.bringSelectedToFront()
        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:miOrderBringtoFront_Click", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Every align command uses the shared ddsetter as its reference element. It may be Nothing if
    ''' no component has set it.
    ''' </summary>
    Private Sub miAlignHorizontalTop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miAlignHorizontalTop.Click
        On Error GoTo errorHandler
        If getCanvas() Is Nothing Then Exit Sub
        getCanvas.alignHorizontalTopto(DDComponent.ddsetter)
        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:miAlignHorizontalTop_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miAlignHorizontalMiddle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miAlignHorizontalMiddle.Click
        On Error GoTo errorHandler
        If getCanvas() Is Nothing Then Exit Sub
        getCanvas.alignHorizontalMiddleto(DDComponent.ddsetter)
        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:miAlignHorizontalMiddle_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miAlignHorizontalBottom_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miAlignHorizontalBottom.Click
        On Error GoTo errorHandler
        If getCanvas() Is Nothing Then Exit Sub
        getCanvas.alignHorizontalBottomto(DDComponent.ddsetter)
        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:miAlignHorizontalBottom_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miAlignVerticalLeft_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miAlignVerticalLeft.Click
        On Error GoTo errorHandler
        If getCanvas() Is Nothing Then Exit Sub
        getCanvas.alignVerticalLeftto(DDComponent.ddsetter)
        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:miAlignVerticalLeft_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miAlignVerticalMiddle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miAlignVerticalMiddle.Click
        On Error GoTo errorHandler
        If getCanvas() Is Nothing Then Exit Sub
        getCanvas.alignVerticalMiddleto(DDComponent.ddsetter)
        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:miAlignVerticalMiddle_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miAlignVerticalRight_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miAlignVerticalRight.Click
        On Error GoTo errorHandler
        If getCanvas() Is Nothing Then Exit Sub
        getCanvas.alignVerticalRightto(DDComponent.ddsetter)
        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:miAlignVerticalRight_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miAlignCenter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miAlignCenter.Click
        On Error GoTo errorHandler
        If getCanvas() Is Nothing Then Exit Sub
        getCanvas.alignCenterto(DDComponent.ddsetter)
        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:miAlignCenter_Click", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Even spacing runs through the canvas. propertiesMenu_Popup enables this item only when the
    ''' canvas says the selection allows it.
    ''' </summary>
    Private Sub miSpacingHorizontal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miSpacingHorizontal.Click
        On Error GoTo errorHandler
        If getCanvas() Is Nothing Then Exit Sub
        getCanvas.spaceHorizontal()
        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:miSpacingHorizontal_Click", False, True, 0, Nothing)

    End Sub
    Private Sub miSpacingVertical_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miSpacingVertical.Click
        On Error GoTo errorHandler
        If getCanvas() Is Nothing Then Exit Sub
        getCanvas.spaceVertical()
        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:miSpacingVertical_Click", False, True, 0, Nothing)

    End Sub
    ''' <summary>
    ''' The copy, paste and delete items call the same canvas methods as the matching keyboard
    ''' shortcuts.
    ''' </summary>
    Private Sub miCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miCopy.Click
        On Error GoTo errorHandler
        If getCanvas() Is Nothing Then Exit Sub
        getCanvas.copy()
        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:miCopy_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miPaste_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miPaste.Click
        On Error GoTo errorHandler
        If getCanvas() Is Nothing Then Exit Sub
        getCanvas.paste(Nothing)
        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:miPaste_Click", False, True, 0, Nothing)
    End Sub
    Private Sub miDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miDelete.Click
        On Error GoTo errorHandler
        If getCanvas() Is Nothing Then Exit Sub
        getCanvas.deleteSelected()
        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:miDelete_Click", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Unlike the other items, this one does not check for a canvas before opening the
    ''' sub-component's property window.
    ''' </summary>
    Private Sub miProperties_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miProperties.Click
        On Error GoTo errorHandler
        DdSubComponent1.showPropertyWindow()
        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:miProperties_Click", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Set by deleteMe so the Load handler returns at once.
    ''' </summary>
    Private stopLoad As Boolean
    ''' <summary>
    ''' The handler does no work beyond the stopLoad check.
    ''' </summary>
    Private Sub DDComponent_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        On Error GoTo errorHandler

        If stopLoad Then Exit Sub


        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:DDComponent_Load", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Enables or disables menu items to match the current state each time the menu opens.
    ''' </summary>
    Private Sub propertiesMenu_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles propertiesMenu.Popup
        If getCanvas() Is Nothing Then Exit Sub
        ' Align needs at least two selected elements.
        If getCanvas.selectedDDComponents.Count > 1 Then
            Me.miAlign.Enabled = True
        Else
            Me.miAlign.Enabled = False
        End If

        ' Paste is enabled only while the canvas reports a full clipboard.
        If getCanvas.isClipboardFull Then
            Me.miPaste.Enabled = True
        Else
            Me.miPaste.Enabled = False
        End If
        ' The page host cannot be rotated, reordered or deleted, so those items are disabled on
        ' it.
        If TypeOf DdSubComponent1 Is DDCanvas Then
            Me.miRotate.Enabled = False
            Me.miOrder.Enabled = False
            Me.miDelete.Enabled = False
        Else
            Me.miRotate.Enabled = True
            Me.miOrder.Enabled = True
            Me.miDelete.Enabled = True
        End If
        ' The canvas decides whether the current selection can be evenly spaced.
        If getCanvas.canExecuteAnEvenSpacingOperation() Then
            Me.miSpacing.Enabled = True
        Else
            Me.miSpacing.Enabled = False
        End If
    End Sub


End Class
