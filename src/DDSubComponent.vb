' Acts as the drawable content of one design item. It sits inside a DDComponent host and keeps its
' exact position and size as Single values in points. Each change becomes host pixel bounds,
' computed from the screen DPI, the canvas zoom and the host's border sizes (ldd, tdd). The canvas
' and owning LabelComponent are reachable only after setparentDDComponent; before that, setters
' just record values, and Units and Zoom fall back to defaults. Size changes, angle changes made
' without rotating=True, and the property window clear metaFileValid, which pushes the stale flag
' up to the canvas; subclasses rebuild their metafile in validateSettings, which getMetafile and
' getBMP call before use. State travels to and from XML through the two bluePrint properties, and
' drawStretched paints a half-transparent preview during moves and stretches, then restores the
' real bounds.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms.ToolTip

Partial Public Class DDSubComponent
    Inherits UserControl
    Implements Iblueprint
    ''' <summary>
    ''' Read only when the canvas honors anchoring: Right keeps the right edge fixed on resize, None
    ''' keeps the horizontal centre, and any other value, such as this default Left, leaves
    ''' componentLeft untouched so the left edge stays put.
    ''' </summary>
    Public anchoring_h As AnchorStyles = System.Windows.Forms.AnchorStyles.Left
    ''' <summary>
    ''' Vertical counterpart: Bottom keeps the bottom edge fixed, None keeps the vertical centre,
    ''' and any other value, such as this default Top, leaves componentTop unchanged.
    ''' </summary>
    Public anchoring_v As AnchorStyles = System.Windows.Forms.AnchorStyles.Top
    ''' <summary>
    ''' Last position requested through componentLocation, componentLeft or componentTop, in points;
    ''' drawStretched also sets it to the preview location and leaves it there afterwards.
    ''' </summary>
    Public locationToUpdateOnNextDrawing As exactPoint 'current location
    ''' <summary>
    ''' Only drawStretched writes this in the shown code, setting it to the preview size both before
    ''' and after drawing.
    ''' </summary>
    Public sizeToUpdateOnNextDrawing As exactSize 'current location
    ''' <summary>
    ''' Formats and parses the blueprint numbers with a dot as decimal separator, so a file saved
    ''' under one regional setting reads back the same under another.
    ''' </summary>
    Protected CI_US As New System.Globalization.CultureInfo("en-US")
    ''' <summary>
    ''' Preview size and location from the last drawStretched call; while Nothing, drawStretched
    ''' falls back to componentSize and componentLocation.
    ''' </summary>
    Public sizeToDraw As exactSize
    Public locationToDraw As exactPoint

    Private bmetaFileValid As Boolean
    Public Property metaFileValid() As Boolean
        Get
            Return Me.bmetaFileValid
        End Get
        Set(ByVal Value As Boolean)
            Me.bmetaFileValid = Value
            ' Only an invalidation travels upward: setting False also clears the canvas flag when
            ' it is currently True, while setting True leaves the canvas as it is. Nothing is
            ' forwarded before the item is hosted, because getCanvas is Nothing then.
            If IsNothing(Me.getCanvas) = False Then
                If Me.getCanvas.metaFileValid = True And Value = False Then
                    Me.getCanvas.metaFileValid = False
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Used for both x and y of the starting point.
    ''' </summary>
    Public Const defaultLocation As Single = 7.086614F

    Private mParentDDComponent As DDComponent
    Private mLabelComponent As LabelComponent
    ''' <summary>
    ''' getCanvas reads the canvas from this owner, so every canvas-dependent member returns
    ''' defaults or Nothing while it is unset.
    ''' </summary>
    Public Overridable Property OwnerLabelComponent() As LabelComponent
        Get
            Return Me.mLabelComponent
        End Get
        Set(ByVal Value As LabelComponent)
            Me.mLabelComponent = Value
        End Set
    End Property
    ''' <summary>
    ''' Host whose bounds this item drives; it also carries the border sizes ldd and tdd and, for
    ''' lines, the originPoint and endPoint handles read by fixStartAndEndPoints and Angle.
    ''' </summary>
    Public Property ParentDDComponent() As DDComponent
        Get
            Return Me.mParentDDComponent
        End Get
        Set(ByVal Value As DDComponent)
            Me.mParentDDComponent = Value
        End Set
    End Property
    ''' <summary>
    ''' Called by the DDComponent that hosts this item, before it places the item: the item takes
    ''' the host's canvas's owner, so getCanvas works from here on, and the canvas's next
    ''' component number as its componentID. It starts at the default spot, which is how
    ''' DesignSpace knows a new item, at the size its designer gave it (pixels at the screen
    ''' resolution); a blueprint applied afterwards replaces both.
    ''' </summary>
    Public Sub setparentDDComponent(ByVal c As DDComponent)
        ' Any failure below is logged without rethrowing, leaving whatever steps already ran in
        ' place.
        On Error GoTo errorOut
        Me.ParentDDComponent = c
        Me.OwnerLabelComponent = c.getCanvas.OwnerLabelComponent
        ' The counter lives on the canvas, so numbers are per canvas; the Load handler draws
        ' another number when the control loads.
        Me.getCanvas.mComponentCount += 1
        Me.mComponentID = Me.getCanvas.mComponentCount
        Dim g As Graphics = Me.CreateGraphics
        ' The designer size is in screen pixels: dividing by the DPI gives inches, which
        ' UnitsToPoints turns into points. For example, a 192-pixel-wide control at DpiX 96 is 2
        ' inches wide before conversion. With force False the host moves only because this point
        ' differs from the stored one.
        Me.componentLocationAndSize(False) = New LocationAndSize(New exactPoint(defaultLocation, defaultLocation), New exactSize(RulerConverter.UnitsToPoints(Me.Width / g.DpiX, supportedUnits.inch), RulerConverter.UnitsToPoints(Me.Height / g.DpiY, supportedUnits.inch)))
        g.Dispose()
        Exit Sub
errorOut:
        Debugger.errorOut("DDSubComponent:setparentDDComponent", False, True, 0, Nothing)
    End Sub
    Private exactLeft As Single
    Private exactTop As Single
    Private exactWidth As Single
    Private exactHeight As Single
    ''' <summary>
    ''' Smallest width and height, in the same points as componentWidth, that componentSize applies;
    ''' componentWidth and componentHeight skip the resize for smaller values. Being protected,
    ''' subclasses can change them.
    ''' </summary>
    Protected minimumWidth As Single = 1.0
    Protected minimumHeight As Single = 1.0
    Public ReadOnly Property minWidth() As Single
        Get
            Return Me.minimumWidth
        End Get
    End Property
    Public ReadOnly Property minHeight() As Single
        Get
            Return Me.minimumHeight
        End Get
    End Property
    ''' <summary>
    ''' Bound built from the Int32 maximum plus the host's left border width, divided by 20; for
    ''' example, with ldd.Width 4 it is (2147483647 + 4) / 20. It reads ParentDDComponent directly,
    ''' so it needs a host.
    ''' </summary>
    Public ReadOnly Property maxLeftPixels() As Double
        Get
            'minimum x unit should be 0
            'thus, the parent component's left location (.ldd.width) must be less than the max value
            Dim maxValue As Long = 2147483647
            Return ((maxValue) + Me.ParentDDComponent.ldd.Width) / 20
        End Get
    End Property
    ''' <summary>
    ''' Pixels over DpiX give inches, which are converted to points and then to the canvas units,
    ''' and that result is divided by 20 once more. A Graphics is created only to read the DPI and
    ''' is disposed before returning.
    ''' </summary>
    Public ReadOnly Property maxLeftUnits() As Double
        Get
            Dim g As Graphics = Me.CreateGraphics
            Dim result As Double
            result = RulerConverter.PointsToUnitsDbl(RulerConverter.UnitsToPointsDbl((Me.maxLeftPixels / g.DpiX), supportedUnits.inch), Me.Units) / 20
            g.Dispose()
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Same construction as maxLeftPixels, using the host's top border height.
    ''' </summary>
    Public ReadOnly Property maxTopPixels() As Double
        Get
            'minimum y unit should be 0
            'thus, the parent component's top location (.tdd.Height) must be less than the max value
            Dim maxValue As Long = 2147483647
            Return ((maxValue) + Me.ParentDDComponent.tdd.Height) / 20
        End Get
    End Property
    ''' <summary>
    ''' Same conversion as maxLeftUnits, with the vertical DPI.
    ''' </summary>
    Public ReadOnly Property maxTopUnits() As Double
        Get
            Dim g As Graphics = Me.CreateGraphics
            Dim result As Double
            result = RulerConverter.PointsToUnitsDbl(RulerConverter.UnitsToPointsDbl((Me.maxTopPixels / g.DpiY), supportedUnits.inch), Me.Units) / 20
            g.Dispose()
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Subtracts twice the left border width, because componentSize makes the host as wide as the
    ''' content plus a border on each side; the result is divided by 20.
    ''' </summary>
    Public ReadOnly Property maxWidthPixels() As Double
        Get
            'maximum x unit should be 2147483647
            'thus, half the parent component's width is NOT allowed to be added to the the value unless the value is negative or 0 

            Dim maxValue As Long = 2147483647
            Return ((maxValue) - (2 * Me.ParentDDComponent.ldd.Width)) / 20
        End Get
    End Property
    ''' <summary>
    ''' Same conversion as maxLeftUnits, with the horizontal DPI.
    ''' </summary>
    Public ReadOnly Property maxWidthUnits() As Double
        Get
            Dim g As Graphics = Me.CreateGraphics
            Dim result As Double
            result = RulerConverter.PointsToUnitsDbl(RulerConverter.UnitsToPointsDbl((Me.maxWidthPixels / g.DpiX), supportedUnits.inch), Me.Units) / 20
            g.Dispose()
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Same as maxWidthPixels but with the host's top border height.
    ''' </summary>
    Public ReadOnly Property maxHeightPixels() As Double
        Get
            'maximum y unit should be 2147483647
            'thus, half the parent component's height is NOT allowed to be added to the the value unless the value is negative or 0 

            Dim maxValue As Long = 2147483647
            Return ((maxValue) - (2 * Me.ParentDDComponent.tdd.Height)) / 20
        End Get
    End Property
    ''' <summary>
    ''' Same conversion as maxTopUnits, with the vertical DPI.
    ''' </summary>
    Public ReadOnly Property maxHeightUnits() As Double
        Get
            Dim g As Graphics = Me.CreateGraphics
            Dim result As Double
            result = RulerConverter.PointsToUnitsDbl(RulerConverter.UnitsToPointsDbl((Me.maxHeightPixels / g.DpiY), supportedUnits.inch), Me.Units) / 20
            g.Dispose()
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Plain holder pairing a point and a size so both can be applied in one assignment to
    ''' componentLocationAndSize; it keeps the references it is given.
    ''' </summary>
    Public Class LocationAndSize
        Private p As exactPoint = Nothing
        Private s As exactSize = Nothing
        Public Property size() As exactSize
            Get
                Return Me.s
            End Get
            Set(ByVal Value As exactSize)
                Me.s = Value
            End Set
        End Property
        Public Property point() As exactPoint
            Get
                Return Me.p
            End Get
            Set(ByVal Value As exactPoint)
                Me.p = Value
            End Set
        End Property
        Public Sub New(ByVal mP As exactPoint, ByVal mS As exactSize)
            Me.p = mP
            Me.s = mS
        End Sub
    End Class
    ''' <summary>
    ''' The getter builds a new holder from the current values, so editing the returned object
    ''' changes nothing until it is assigned back. force is passed on to componentLocation to move
    ''' the host even when the point is unchanged.
    ''' </summary>
    Public Property componentLocationAndSize(Optional ByVal force As Boolean = False) As LocationAndSize
        Get
            Return New LocationAndSize(New exactPoint(Me.componentLeft, Me.componentTop), New exactSize(Me.componentWidth, Me.componentHeight))
        End Get
        Set(ByVal Value As LocationAndSize)
            ' With the flag False, the fixStartAndEndPoints calls made by the location and size
            ' setters, including the anchoring moves inside componentSize, return at once; the
            ' flag is set True again afterwards without a further fix-up call here.
            Me.DoFixStartAndEndPoints = False
            ' Layout of both this control and its container is suspended so the move and resize
            ' are laid out once, when layout resumes at the end.
            If IsNothing(Me.Parent) = False Then
                 Me.Parent.SuspendLayout()
            End If
            Me.SuspendLayout()

            ' Location goes first; componentSize may then shift it again through anchoring, which
            ' works from the new location and the old size.
            Me.componentLocation(force) = Value.point

            Me.componentSize = Value.size
            Me.DoFixStartAndEndPoints = True
            Me.ResumeLayout()
            If IsNothing(Me.Parent) = False Then
                Me.Parent.ResumeLayout(True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Guard read by fixStartAndEndPoints and by the location and size setters; True by default.
    ''' </summary>
    Private mDoFixStartAndEndPoints As Boolean = True
    Public Property DoFixStartAndEndPoints() As Boolean
        Get
            Return Me.mDoFixStartAndEndPoints
        End Get
        Set(ByVal Value As Boolean)
            Me.mDoFixStartAndEndPoints = Value
        End Set
    End Property

    ''' <summary>
    ''' The setter records the pending drawing location and the exact values even without a host,
    ''' but the getter reports 0,0 until a host is set.
    ''' </summary>
    Public Property componentLocation(Optional ByVal force As Boolean = False) As exactPoint
        Get
            Return New exactPoint(Me.componentLeft, Me.componentTop)
        End Get
        Set(ByVal Value As exactPoint)

            Me.locationToUpdateOnNextDrawing = Value
            If IsNothing(Me.ParentDDComponent) = False Then
                 ' An unchanged point does not move the host; force bypasses that check.
                 If exactLeft <> Value.x Or exactTop <> Value.y Or force = True Then
                    Dim newLeft As Long
                    Dim newtop As Long
                    Dim gr As Graphics = Me.CreateGraphics
                    ' Points are converted to inches and multiplied by the screen DPI to get
                    ' unzoomed pixels.
                    Dim newLeftSingle As Single = (gr.DpiX * RulerConverter.PointsToUnits(Value.x, supportedUnits.inch))
                    Dim newTopSingle As Single = (gr.DpiY * RulerConverter.PointsToUnits(Value.y, supportedUnits.inch))
                    gr.Dispose()
                    Try
                        ' The host's left edge sits one border width left of the content. Example:
                        ' 1 inch at DpiX 96 with Zoom 2 and ldd.Width 4 gives CLng(96 * 2) - 4 =
                        ' 188. An overflow in CLng lands in the Catch, which pins both coordinates
                        ' to the Int32 maximum.
                        newLeft = CLng(newLeftSingle * Me.Zoom) - Me.ParentDDComponent.ldd.Width
                        If newLeft > 2147483647 Then
                            newLeft = 2147483647
                        End If
                        newtop = CLng(newTopSingle * Me.Zoom) - Me.ParentDDComponent.tdd.Height
                        If newtop > 2147483647 Then
                            newtop = 2147483647
                        End If
                    Catch
                        newLeft = 2147483647
                        newtop = 2147483647
                    End Try
                    Me.ParentDDComponent.Location = New Point(newLeft, newtop)
                End If
                ' Runs whether or not the host moved, so line handles are realigned even for a
                ' forced or unchanged location.
                If Me.DoFixStartAndEndPoints = True Then
                    Me.fixStartAndEndPoints()
                End If
            End If
            ' The comparison only avoids redundant writes; the stored values always end equal to
            ' Value.
            If exactLeft <> Value.x Or exactTop <> Value.y Then
                exactLeft = Value.x
                exactTop = Value.y
            End If
        End Set
    End Property
    ''' <summary>
    ''' With a host, the setter raises the size to the minimums and turns it into pixels of at least
    ''' 1. It applies the zoom and caps the result so the host size fits Int32. It then writes that
    ''' to the host, plus a border on each side, and to this control, capped at the canvas's
    ''' displayable maximum. Without a host only the exact values change.
    ''' </summary>
    Public Property componentSize() As exactSize
        Get
            Return New exactSize(Me.componentWidth, Me.componentHeight)
        End Get
        Set(ByVal Value As exactSize)
            If IsNothing(Me.ParentDDComponent) = False Then
                ' Value itself is raised to the minimum, so the clamped size is what gets stored
                ' in exactWidth and exactHeight below.
                If Value.width < minimumWidth Then
                    Value.width = minimumWidth
                End If
                If Value.height < minimumHeight Then
                    Value.height = minimumHeight
                End If
                Dim newWidth As Long
                Dim newHeight As Long

                Dim gr As Graphics = Me.CreateGraphics
                Dim newWidthSingle As Single = (gr.DpiX * RulerConverter.PointsToUnits(Value.width, supportedUnits.inch))
                ' Pixel sizes stay at 1 or more; getBMP builds a bitmap at the control's size,
                ' which needs positive dimensions.
                If newWidthSingle < 1.0 Then
                    newWidthSingle = 1.0
                End If
                Dim newHeightSingle As Single = (gr.DpiY * RulerConverter.PointsToUnits(Value.height, supportedUnits.inch))
                If newHeightSingle < 1.0 Then
                    newHeightSingle = 1.0
                End If
                gr.Dispose()

                Try
                    ' Assigning a Single to a Long rounds, e.g. 96 pixels at Zoom 1.5 gives 144; a
                    ' value too large for Long raises an overflow that the Catch turns into the
                    ' largest width that still leaves room for both borders.
                    newWidth = newWidthSingle * Me.Zoom
                    If (newWidth + (2 * Me.ParentDDComponent.ldd.Width)) > 2147483647 Then
                        newWidth = 2147483647 - (2 * Me.ParentDDComponent.ldd.Width)
                    End If
                Catch
                    newWidth = 2147483647 - (2 * Me.ParentDDComponent.ldd.Width)
                End Try
                Try
                    newHeight = newHeightSingle * Me.Zoom
                    If (newHeight + (2 * Me.ParentDDComponent.ldd.Height)) > 2147483647 Then
                        newHeight = 2147483647 - (2 * Me.ParentDDComponent.ldd.Height)
                    End If
                Catch
                    newHeight = 2147483647 - (2 * Me.ParentDDComponent.ldd.Height)
                End Try
                ' Anchoring moves the item before the host is resized, using the old exactHeight
                ' and exactWidth. Example: bottom anchoring with an old height of 100 and a new
                ' one of 60 moves componentTop down by 40, keeping the bottom edge; None moves it
                ' by 20, keeping the centre.
                If Me.getCanvas.honorAnchoring = True Then
                    If Me.anchoring_v = System.Windows.Forms.AnchorStyles.Bottom Then
                        Me.componentTop += (Me.exactHeight - Value.height)
                    ElseIf Me.anchoring_v = System.Windows.Forms.AnchorStyles.None Then
                        Me.componentTop += (Me.exactHeight - Value.height) / 2.0
                    End If
                    If Me.anchoring_h = System.Windows.Forms.AnchorStyles.Right Then
                        Me.componentLeft += (Me.exactWidth - Value.width)
                    ElseIf Me.anchoring_h = System.Windows.Forms.AnchorStyles.None Then
                        Me.componentLeft += (Me.exactWidth - Value.width) / 2.0
                    End If
                End If
                ' The host is the content plus a border on each side, with ldd supplying both the
                ' horizontal and vertical border here.
                Me.ParentDDComponent.Size = New Size(newWidth + (2 * Me.ParentDDComponent.ldd.Width), newHeight + (2 * Me.ParentDDComponent.ldd.Height))

                ' Only this control is capped to what the canvas can display; the host keeps the
                ' full size computed above.
                If CInt(newWidth) > Me.getCanvas.maxDisplayableCanvasWidth Then
                    newWidth = CType(Me.getCanvas.maxDisplayableCanvasWidth, Integer)
                End If
                If CInt(newHeight) > Me.getCanvas.maxDisplayableCanvasHeight Then
                    newHeight = CType(Me.getCanvas.maxDisplayableCanvasHeight, Integer)
                End If

                Me.Size = New Size(newWidth, newHeight)
            End If
            If Me.DoFixStartAndEndPoints = True AndAlso IsNothing(Me.ParentDDComponent) = False Then
                Me.fixStartAndEndPoints()
            End If
            ' The metafile is marked stale only on a real change, so re-applying the same size
            ' does not make the canvas rebuild its drawing.
            If Me.exactWidth <> Value.width Or Me.exactHeight <> Value.height Then
                Me.exactWidth = Value.width
                Me.exactHeight = Value.height
                Me.metaFileValid = False
            End If


        End Set
    End Property
    ''' <summary>
    ''' The getter reports 0 until a host is set, though the setter keeps the value.
    ''' </summary>
    Public Property componentLeft() As Single
        Get
            If IsNothing(Me.ParentDDComponent) Then
                Return 0
            Else
                Return exactLeft
            End If
        End Get
        Set(ByVal Value As Single)

            ' The pending location pairs the new left with the current top as componentTop reports
            ' it, which is 0 without a host.
            Me.locationToUpdateOnNextDrawing = New exactPoint(Value, Me.componentTop)
            If IsNothing(Me.ParentDDComponent) = False Then
                Dim newLeft As Long
                Dim gr As Graphics = Me.CreateGraphics
                Dim newLeftSingle As Single = (gr.DpiX * RulerConverter.PointsToUnits(Value, supportedUnits.inch))
                gr.Dispose()
                Try
                    ' Same conversion as componentLocation: inches times DPI, zoomed, minus the
                    ' host's left border; an overflow pins it to the Int32 maximum.
                    newLeft = CLng(newLeftSingle * Me.Zoom) - Me.ParentDDComponent.ldd.Width
                    If newLeft > 2147483647 Then
                        newLeft = 2147483647
                    End If
                Catch
                    newLeft = 2147483647
                End Try
                ' Unlike componentLocation, this moves the host even when the value is unchanged,
                ' then realigns line handles subject to DoFixStartAndEndPoints.
                Me.ParentDDComponent.Left = CType(newLeft, Integer)
                Me.fixStartAndEndPoints()
            End If
            exactLeft = Value
        End Set
    End Property
    ''' <summary>
    ''' Vertical twin of componentLeft: 0 without a host, and the setter moves the host's top by the
    ''' same conversion using tdd.Height.
    ''' </summary>
    Public Property componentTop() As Single
        Get
            If IsNothing(Me.ParentDDComponent) Then
                Return 0
            Else
                Return exactTop
            End If
        End Get
        Set(ByVal Value As Single)

            Me.locationToUpdateOnNextDrawing = New exactPoint(Me.componentLeft, Value)

            If IsNothing(Me.ParentDDComponent) = False Then
                Dim newTop As Long
                Dim gr As Graphics = Me.CreateGraphics
                Dim newTopSingle As Single = (gr.DpiY * RulerConverter.PointsToUnits(Value, supportedUnits.inch))
                gr.Dispose()
                Try
                    newTop = CLng(newTopSingle * Me.Zoom) - Me.ParentDDComponent.tdd.Height
                    If newTop > 2147483647 Then
                        newTop = 2147483647
                    End If
                Catch
                    newTop = 2147483647
                End Try
                Me.ParentDDComponent.Top = CType(newTop, Integer)
                Me.fixStartAndEndPoints()
            End If
            exactTop = Value
        End Set
    End Property
    ''' <summary>
    ''' The control and host are resized only for a width of at least minimumWidth that maps to at
    ''' least one pixel. A smaller width is still stored in exactWidth and marks the metafile stale,
    ''' while the on-screen size stays as it was.
    ''' </summary>
    Public Property componentWidth() As Single
        Get
            Return exactWidth
        End Get
        Set(ByVal Value As Single)
            If IsNothing(Me.ParentDDComponent) = False Then

                Dim gr As Graphics = Me.CreateGraphics
                Dim newWidthSingle As Single = (gr.DpiX * RulerConverter.PointsToUnits(Value, supportedUnits.inch))
                gr.Dispose()
                If Value >= Me.minimumWidth And newWidthSingle >= 1.0 Then
                    Dim newWidth As Long
                    Try
                        newWidth = newWidthSingle * Me.Zoom
                        ' Room is left for the host border on both sides, taken here from
                        ' tdd.Width.
                        If (newWidth + (2 * Me.ParentDDComponent.tdd.Width)) > 2147483647 Then
                            newWidth = 2147483647 - (2 * Me.ParentDDComponent.tdd.Width)
                        End If
                    Catch
                        newWidth = 2147483647 - (2 * Me.ParentDDComponent.tdd.Width)
                    End Try
                    ' Anchoring runs before exactWidth is updated, so (exactWidth - Value) is the
                    ' width change; right anchoring going from 50 to 80 moves componentLeft by
                    ' -30, and None by -15.
                    If Me.getCanvas.honorAnchoring = True Then
                        If Me.anchoring_h = System.Windows.Forms.AnchorStyles.Right Then
                            Me.componentLeft += (Me.exactWidth - Value)
                        ElseIf Me.anchoring_h = System.Windows.Forms.AnchorStyles.None Then
                            Me.componentLeft += (Me.exactWidth - Value) / 2.0
                        End If
                    End If

                    Me.ParentDDComponent.Width = newWidth + (2 * Me.ParentDDComponent.tdd.Width)

                    ' Only this control is capped at the canvas's displayable width; the host
                    ' already took the full width.
                    If CInt(newWidth) > Me.getCanvas.maxDisplayableCanvasWidth Then
                        newWidth = CType(Me.getCanvas.maxDisplayableCanvasWidth, Integer)
                    End If

                    Me.Width = newWidth


                End If
                ' Realigns handles even when the resize was skipped.
                Me.fixStartAndEndPoints()
            End If
            If Me.exactWidth <> Value Then

                Me.exactWidth = Value
                Me.metaFileValid = False

            End If

        End Set
    End Property
    ''' <summary>
    ''' Height counterpart of componentWidth, with the same rules on minimums, anchoring and
    ''' capping, using the vertical DPI and tdd.Height.
    ''' </summary>
    Public Property componentHeight() As Single
        Get
            Return exactHeight
        End Get
        Set(ByVal Value As Single)
            If IsNothing(Me.ParentDDComponent) = False Then
                Dim gr As Graphics = Me.CreateGraphics
                Dim newHeightSingle As Single = (gr.DpiY * RulerConverter.PointsToUnits(Value, supportedUnits.inch))
                gr.Dispose()
                ' Same acceptance rule as componentWidth: at least minimumHeight and at least one
                ' pixel.
                If Value >= Me.minimumHeight And newHeightSingle >= 1.0 Then
                    Dim newHeight As Long
                    Try
                        newHeight = newHeightSingle * Me.Zoom
                        If (newHeight + (2 * Me.ParentDDComponent.tdd.Height)) > 2147483647 Then
                            newHeight = 2147483647 - (2 * Me.ParentDDComponent.tdd.Height)
                        End If
                    Catch
                        newHeight = 2147483647 - (2 * Me.ParentDDComponent.tdd.Height)
                    End Try

                    If Me.getCanvas.honorAnchoring = True Then
                        If Me.anchoring_v = System.Windows.Forms.AnchorStyles.Bottom Then
                            Me.componentTop += (Me.exactHeight - Value)
                        ElseIf Me.anchoring_v = System.Windows.Forms.AnchorStyles.None Then
                            Me.componentTop += (Me.exactHeight - Value) / 2.0
                        End If
                    End If
                    Me.ParentDDComponent.Height = newHeight + (2 * Me.ParentDDComponent.tdd.Height)

                    If CInt(newHeight) > Me.getCanvas.maxDisplayableCanvasHeight Then
                        newHeight = CType(Me.getCanvas.maxDisplayableCanvasHeight, Integer)
                    End If

                    Me.Height = newHeight

                End If

                Me.fixStartAndEndPoints()
            End If
            If Me.exactHeight <> Value Then

                Me.exactHeight = Value
                Me.metaFileValid = False

            End If

        End Set
    End Property
    ''' <summary>
    ''' Copies a Long into an Integer, saturating at the Int32 limits instead of overflowing. The
    ''' fix-up below passes host handle properties as v; VB copies a property passed ByRef back into
    ''' the property after the call, so those handles are set.
    ''' </summary>
    Private Sub setMe(ByRef v As Integer, ByRef l As Long)
        If l > Int32.MaxValue Then
            v = Int32.MaxValue
        ElseIf l < Int32.MinValue Then
            v = Int32.MinValue
        Else
            v = CType(l, Integer)
        End If
    End Sub
    ''' <summary>
    ''' For line items, snaps the host's originPoint and endPoint handles onto corners or edges of
    ''' the host's current bounds, picking each handle's corner from the line's orientation. Does
    ''' nothing when DoFixStartAndEndPoints is False or the item is not a DDLine, and reads
    ''' ParentDDComponent without a null check, so it needs a host.
    ''' </summary>
    Public Sub fixStartAndEndPoints()
        If Me.DoFixStartAndEndPoints = False Then Exit Sub
        ' Bounds are copied into Long so the sums below cannot overflow Integer before setMe
        ' clamps them.
        Dim mTop As Long = Me.ParentDDComponent.Top
        Dim mLeft As Long = Me.ParentDDComponent.Left
        Dim mWidth As Long = Me.ParentDDComponent.Width
        Dim mHeight As Long = Me.ParentDDComponent.Height
        If TypeOf Me Is DDLine Then
            With CType(Me, DDLine)
                ' Horizontal line: both handles go on one row, the top plus half the origin
                ' handle's width, and the handle nearer the host's top-left corner stays on the
                ' left, so the line keeps its direction.
                If .lineAngle = 0 Or .lineAngle = -180 Or .lineAngle = 180 Then
                    ' Squared distances from the host's top-left corner are compared, so no square
                    ' root is needed. Example: origin at (10,10), end at (90,10), host at (10,5)
                    ' gives 25 against 6425, so the origin takes the left end.
                    If ((mLeft - Me.ParentDDComponent.originPoint.Left) ^ 2) + ((mTop - Me.ParentDDComponent.originPoint.Top) ^ 2) < ((mLeft - Me.ParentDDComponent.endPoint.Left) ^ 2) + ((mTop - Me.ParentDDComponent.endPoint.Top) ^ 2) Then
                        Me.ParentDDComponent.originPoint.Left = Me.ParentDDComponent.Left
                        Me.setMe(Me.ParentDDComponent.originPoint.Top, (mTop + (Me.ParentDDComponent.originPoint.Width \ 2)))
                        ' The end handle sits one handle width inside the right edge, so it stays
                        ' within the host.
                        Me.setMe(Me.ParentDDComponent.endPoint.Left, (mLeft + mWidth - Me.ParentDDComponent.endPoint.Width))

                        Me.ParentDDComponent.endPoint.Top = Me.ParentDDComponent.originPoint.Top
                    Else
                        Me.setMe(Me.ParentDDComponent.originPoint.Left, (mLeft + mWidth - Me.ParentDDComponent.endPoint.Width))
                        Me.setMe(Me.ParentDDComponent.originPoint.Top, (mTop + (Me.ParentDDComponent.originPoint.Width \ 2)))

                        Me.ParentDDComponent.endPoint.Left = Me.ParentDDComponent.Left
                        Me.ParentDDComponent.endPoint.Top = Me.ParentDDComponent.originPoint.Top
                    End If
                ' Vertical line: both handles share a column, the left plus half the end handle's
                ' width, and the handle nearer the top-left corner goes to the top.
                ElseIf .lineAngle = -90 Or .lineAngle = 90 Or .lineAngle = 270 Or .lineAngle = -270 Then
                    If ((mLeft - Me.ParentDDComponent.originPoint.Left) ^ 2) + ((mTop - Me.ParentDDComponent.originPoint.Top) ^ 2) < ((mLeft - Me.ParentDDComponent.endPoint.Left) ^ 2) + ((mTop - Me.ParentDDComponent.endPoint.Top) ^ 2) Then
                        Me.setMe(Me.ParentDDComponent.originPoint.Left, (mLeft + (Me.ParentDDComponent.endPoint.Width \ 2)))
                        Me.ParentDDComponent.originPoint.Top = Me.ParentDDComponent.Top

                        Me.ParentDDComponent.endPoint.Left = Me.ParentDDComponent.originPoint.Left
                        Me.setMe(Me.ParentDDComponent.endPoint.Top, (mTop + mHeight - Me.ParentDDComponent.endPoint.Width))
                    Else
                        Me.setMe(Me.ParentDDComponent.originPoint.Left, (mLeft + (Me.ParentDDComponent.endPoint.Width \ 2)))
                        Me.setMe(Me.ParentDDComponent.originPoint.Top, (mTop + mHeight - Me.ParentDDComponent.endPoint.Width))

                        Me.ParentDDComponent.endPoint.Left = Me.ParentDDComponent.originPoint.Left
                        Me.ParentDDComponent.endPoint.Top = Me.ParentDDComponent.Top
                    End If
                ElseIf Me.Angle = RotationAngles.angle_270 Then
                    Me.ParentDDComponent.originPoint.Left = Me.ParentDDComponent.Left
                    Me.ParentDDComponent.originPoint.Top = Me.ParentDDComponent.Top

                    Me.setMe(Me.ParentDDComponent.endPoint.Left, (mLeft + mWidth - Me.ParentDDComponent.endPoint.Width))
                    Me.setMe(Me.ParentDDComponent.endPoint.Top, (mTop + mHeight - Me.ParentDDComponent.endPoint.Height))
                ElseIf Me.Angle = RotationAngles.angle_180 Then

                    Me.setMe(Me.ParentDDComponent.originPoint.Left, (mLeft + mWidth - Me.ParentDDComponent.endPoint.Width))
                    Me.ParentDDComponent.originPoint.Top = Me.ParentDDComponent.Top

                    Me.ParentDDComponent.endPoint.Left = Me.ParentDDComponent.Left
                    Me.setMe(Me.ParentDDComponent.endPoint.Top, (mTop + mHeight - Me.ParentDDComponent.endPoint.Height))

                ElseIf Me.Angle = RotationAngles.angle_90 Then

                    Me.setMe(Me.ParentDDComponent.originPoint.Left, (mLeft + mWidth - Me.ParentDDComponent.endPoint.Width))
                    Me.setMe(Me.ParentDDComponent.originPoint.Top, (mTop + mHeight - Me.ParentDDComponent.endPoint.Height))

                    Me.ParentDDComponent.endPoint.Left = Me.ParentDDComponent.Left
                    Me.ParentDDComponent.endPoint.Top = Me.ParentDDComponent.Top

                ElseIf Me.Angle = RotationAngles.angle_0 Then
                    Me.ParentDDComponent.originPoint.Left = Me.ParentDDComponent.Left

                    Me.setMe(Me.ParentDDComponent.originPoint.Top, (mTop + mHeight - Me.ParentDDComponent.endPoint.Height))
                    Me.setMe(Me.ParentDDComponent.endPoint.Left, (mLeft + mWidth - Me.ParentDDComponent.endPoint.Width))

                    Me.ParentDDComponent.endPoint.Top = Me.ParentDDComponent.Top

                End If
            End With


        End If
    End Sub
    ''' <summary>
    ''' Last computed or assigned orientation; for hosted line items the getter overwrites it from
    ''' the handle positions on every read.
    ''' </summary>
    Private mAngle As RotationAngles = RotationAngles.angle_0
    Public Property Angle(Optional ByVal rotating As Boolean = False) As RotationAngles
        Get
            ' Screen Y grows downward, so a larger Top is lower. angle_0 means origin left of the
            ' end and not above it; angle_90, origin not left of the end and below it; angle_180,
            ' origin right of the end and not below it; angle_270, origin not right of the end and
            ' above it. Handles at the same spot give angle_Other. Example: origin (0,50), end
            ' (80,10) is angle_0.
            If IsNothing(Me.ParentDDComponent) = False Then
                If Me.ParentDDComponent.isLine = True Then
                    With Me.ParentDDComponent
                        If .originPoint.Left < .endPoint.Left And .originPoint.Top >= .endPoint.Top Then
                            Me.mAngle = RotationAngles.angle_0
                        ElseIf .originPoint.Left >= .endPoint.Left And .originPoint.Top > .endPoint.Top Then
                            Me.mAngle = RotationAngles.angle_90
                        ElseIf .originPoint.Left > .endPoint.Left And .originPoint.Top <= .endPoint.Top Then
                            Me.mAngle = RotationAngles.angle_180
                        ElseIf .originPoint.Left <= .endPoint.Left And .originPoint.Top < .endPoint.Top Then
                            Me.mAngle = RotationAngles.angle_270
                        Else
                            Me.mAngle = RotationAngles.angle_Other
                        End If
                    End With
                End If
            End If
            Return Me.mAngle
        End Get
        Set(ByVal Value As RotationAngles)
            If Me.mAngle <> Value Then
                If Math.Abs(Me.mAngle - Value) = 180 Then
                    Me.mAngle = Value
                    If rotating = False Then
                        If IsNothing(Me.ParentDDComponent) = False Then
                            If Me.ParentDDComponent.isLine = True Then
                                Me.ParentDDComponent.rotate(RotationAngles.angle_180, False)
                            End If
                            Me.metaFileValid = False
                        End If
                    End If
                    If Me.mAngle <> RotationAngles.angle_Other Then
                        If IsNothing(Me.ParentDDComponent) = False Then
                            If Me.ParentDDComponent.isLine = True Then
                                Me.ParentDDComponent.verifyStartEndPointsofLine(Me.mAngle)
                            End If
                        End If
                    End If

                Else


                    Me.mAngle = Value
                    If rotating = False And IsNothing(Me.ParentDDComponent) = False Then
                        Me.ParentDDComponent.rotate(RotationAngles.angle_90, False)
                        Me.metaFileValid = False
                    End If
                    If Me.mAngle <> RotationAngles.angle_Other Then
                        If IsNothing(Me.ParentDDComponent) = False Then
                            If Me.ParentDDComponent.isLine = True Then
                                Me.ParentDDComponent.verifyStartEndPointsofLine(Me.mAngle)
                            End If
                        End If
                    End If
                End If

            End If


        End Set
    End Property
    ''' <summary>
    ''' Before the item has a host and canvas this is cm, so maxLeftUnits and the conversion helpers
    ''' work in cm then.
    ''' </summary>
    Public Overridable ReadOnly Property Units() As supportedUnits
        Get
            If IsNothing(Me.ParentDDComponent) = True Or IsNothing(Me.getCanvas) Then
                Return supportedUnits.cm
            Else
                Return Me.getCanvas.Units
            End If
        End Get
    End Property
    ''' <summary>
    ''' With no host or canvas the factor is 1, so any pixel conversion done then is unzoomed.
    ''' </summary>
    Public Overridable ReadOnly Property Zoom() As Single
        Get
            If IsNothing(Me.ParentDDComponent) = True Or IsNothing(Me.getCanvas) Then
                Return 1
            Else
                Return Me.getCanvas.Zoom
            End If
        End Get
    End Property
    Public ReadOnly Property UnitsName() As String
        Get
            Return RulerConverter.UnitsName(Me.Units)
        End Get
    End Property
    ''' <summary>
    ''' The canvas comes through the owning LabelComponent rather than the host, so it is Nothing
    ''' until setparentDDComponent copies the owner; several members test for Nothing, while the
    ''' size setters and drawStretched use it directly.
    ''' </summary>
    Public Overridable ReadOnly Property getCanvas() As DDCanvas
        Get
            If IsNothing(Me.OwnerLabelComponent) = False Then
                Return Me.OwnerLabelComponent.DDCanvas1
            Else
                Return Nothing
            End If
        End Get
    End Property
    ''' <summary>
    ''' Numbered from the canvas's mComponentCount; written to blueprints only when the canvas saves
    ''' IDs, and read back when present.
    ''' </summary>
    Private mComponentID As Integer
    Public Property componentID() As Integer
        Get
            Return Me.mComponentID
        End Get
        Set(ByVal Value As Integer)
            Me.mComponentID = Value
        End Set
    End Property
    Public Sub New()
        'This call is required by the Windows Form Designer.
        On Error GoTo errorOut
        InitializeComponent()

        ' A transparent BackColor is accepted only after SupportsTransparentBackColor is set,
        ' which is why the style comes first.
        SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        BackColor = Color.Transparent


        Exit Sub
errorOut:
        Debugger.errorOut("DDSubComponent:New", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Element name written and expected by the bluePrint pair; the reader compares it
    ''' case-insensitively.
    ''' </summary>
    Private Const mNodeName As String = "SubComponent"
    Public Overridable ReadOnly Property NodeName() As String Implements Iblueprint.NodeName
        Get
            Return Me.mNodeName
        End Get
    End Property
    ''' <summary>
    ''' Appends a SubComponent element to parentNode carrying the exact left, top, width and height
    ''' in points, the angle and both anchors as integers, and componentID when the canvas asks for
    ''' it, then returns that element.
    ''' </summary>
    Public Overridable ReadOnly Property bluePrint(ByVal parentNode As System.Xml.XmlNode, Optional ByVal includingSubComponents As Boolean = True, _
Optional ByVal saveLocation As String = "") As System.Xml.XmlNode Implements Iblueprint.bluePrint
        Get
        On Error GoTo errorOut

        ' The new element is created from parentNode's own document so it can be appended there.
        Dim XmlDoc As System.Xml.XmlDocument = parentNode.OwnerDocument
        Dim XmlNewNode As System.Xml.XmlNode = XmlDoc.CreateNode(Xml.XmlNodeType.Element, mNodeName, "")
        Dim XmlNewAttribute As System.Xml.XmlAttribute

        XmlNewAttribute = XmlDoc.CreateAttribute("left")
        ' componentLeft and componentTop read 0 for an item without host, so an unplaced item
        ' saves at 0,0.
        XmlNewAttribute.Value = (Me.componentLeft).ToString(Me.CI_US)
        XmlNewNode.Attributes.Append(XmlNewAttribute)

        XmlNewAttribute = XmlDoc.CreateAttribute("top")
        XmlNewAttribute.Value = (Me.componentTop).ToString(Me.CI_US)
        XmlNewNode.Attributes.Append(XmlNewAttribute)

        XmlNewAttribute = XmlDoc.CreateAttribute("width")
        XmlNewAttribute.Value = (Me.componentWidth).ToString(Me.CI_US)
        XmlNewNode.Attributes.Append(XmlNewAttribute)

        XmlNewAttribute = XmlDoc.CreateAttribute("height")
        XmlNewAttribute.Value = (Me.componentHeight).ToString(Me.CI_US)
        XmlNewNode.Attributes.Append(XmlNewAttribute)


        XmlNewAttribute = XmlDoc.CreateAttribute("angle")
        ' Enum values are stored as integers; for line items Angle is recomputed from the handles
        ' at this moment.
        XmlNewAttribute.Value = CType(Me.Angle, Integer)
        XmlNewNode.Attributes.Append(XmlNewAttribute)

        XmlNewAttribute = XmlDoc.CreateAttribute("anchor_h")
        XmlNewAttribute.Value = CType(Me.anchoring_h, Integer)
        XmlNewNode.Attributes.Append(XmlNewAttribute)

        XmlNewAttribute = XmlDoc.CreateAttribute("anchor_v")
        XmlNewAttribute.Value = CType(Me.anchoring_v, Integer)
        XmlNewNode.Attributes.Append(XmlNewAttribute)
        ' The ID is optional in the file; the reader leaves componentID as it is when the
        ' attribute is missing.
        If IsNothing(Me.getCanvas) = False AndAlso Me.getCanvas.saveComponentIDs = True Then
            XmlNewAttribute = XmlDoc.CreateAttribute("componentID")
            XmlNewAttribute.Value = CType(Me.componentID, String)
            XmlNewNode.Attributes.Append(XmlNewAttribute)
        End If
        XmlDoc = Nothing
        parentNode.AppendChild(XmlNewNode)
        Return XmlNewNode
        Exit Property
errorOut:
        ' On error the getter logs and returns Nothing, which callers must allow for.
        Debugger.errorOut("DDSubComponent:bluePrint", False, True, 0, Nothing)
        End Get
    End Property
    ''' <summary>
    ''' Reads back what the getter writes. Attributes missing from the node keep their current
    ''' values, and componentID is read only when the file carries it. The angle is stored without
    ''' turning the component, as the saved width and height are already the turned ones.
    ''' </summary>
    Public Overridable WriteOnly Property bluePrint() As System.Xml.XmlNode Implements Iblueprint.bluePrint
        Set(ByVal Value As System.Xml.XmlNode)
            On Error GoTo errorOut
            ' Node names and attribute names are matched case-insensitively.
            If UCase(Value.Name) = UCase(mNodeName) Then
                Dim i As Integer
                ' Starting from the current values lets missing attributes leave them unchanged.
                Dim newLeft As Single = exactLeft
                Dim newTop As Single = exactTop
                Dim newWidth As Single = exactWidth
                Dim newHeight As Single = exactHeight
                Dim newAngle As RotationAngles = Me.Angle
                For i = 0 To Value.Attributes.Count - 1
                    Select Case UCase(Value.Attributes(i).Name)
                        Case UCase("left")
                            newLeft = Convert.ToSingle(Value.Attributes(i).Value, Me.CI_US)
                        Case UCase("top")
                            newTop = Convert.ToSingle(Value.Attributes(i).Value, Me.CI_US)
                        Case UCase("width")
                            newWidth = Convert.ToSingle(Value.Attributes(i).Value, Me.CI_US)
                        Case UCase("height")
                            newHeight = Convert.ToSingle(Value.Attributes(i).Value, Me.CI_US)
                        Case UCase("angle")
                            newAngle = CType(CInt(Value.Attributes(i).Value), RotationAngles)
                        Case UCase("anchor_h")
                            Me.anchoring_h = CType(CInt(Value.Attributes(i).Value), AnchorStyles)
                        Case UCase("anchor_v")
                            Me.anchoring_v = CType(CInt(Value.Attributes(i).Value), AnchorStyles)
                        Case UCase("componentID")
                            Me.componentID = CInt(Value.Attributes(i).Value)
                        Case Else
                            ' An unknown attribute only shows a message; the rest of the node is
                            ' still read.
                            MsgBox("Error: " & mNodeName & "-unknown attribute:" & Value.Attributes(i).Name)
                    End Select
                Next
                ' Location and size are applied together with layout suspended; force False means
                ' the host moves only if the point differs.
                Me.componentLocationAndSize(False) = New LocationAndSize(New exactPoint(newLeft, newTop), New exactSize(newWidth, newHeight))
                Me.Angle(True) = newAngle
            Else
                ' A node of another name is reported and nothing is changed.
                MsgBox(mNodeName & " was unable to parse " & Value.InnerXml & " FOR " & Value.Name & " NODE")
            End If
            Exit Property
errorOut:
            Debugger.errorOut("DDSubComponent:bluePrint", False, True, 0, Nothing)
        End Set
    End Property
    ''' <summary>
    ''' Serializes this item alone into a fresh document: the element goes under a detached
    ''' Label_Document element, and the returned node belongs to that new document, so appending it
    ''' to another document needs ImportNode first.
    ''' </summary>
    Public Function fullBluePrint(Optional ByVal includingSubComponents As Boolean = False) As System.Xml.XmlNode
        On Error GoTo errorOut
        Dim XmlDoc1 As New Xml.XmlDocument

        Dim node1 As Xml.XmlNode = XmlDoc1.CreateNode(Xml.XmlNodeType.Element, "Document", "")

        Dim XmlDocElement = XmlDoc1.CreateElement("Label_Document")
        Return bluePrint(XmlDocElement, includingSubComponents)

        Exit Function
errorOut:
        Debugger.errorOut("DDSubComponent:bluePrint", False, True, 0, Nothing)
        Return Nothing
    End Function
    ''' <summary>
    ''' Hides the host and works out the preview size and location in points, then applies them as
    ''' the real bounds for the time of drawing. It erases the old spot with the canvas background,
    ''' outlines non-line items in light grey and draws the item at half opacity or as its metafile.
    ''' At the end it restores the bounds it started with. In GDI mode drawing goes to the canvas's
    ''' offscreen graphics and mDoubleBackGroundBMP is then drawn onto g; otherwise it goes straight
    ''' to g.
    ''' </summary>
    Public Overridable Sub drawStretched(ByVal g As Graphics, ByVal thingsMoved As Boolean, ByVal StrectchByX As Single, ByVal StrectchByY As Single, ByVal locX As Single, ByVal locY As Single, ByVal DPIX As Single, ByVal DPIY As Single)


        'get info for later
        Dim ALocationAndSize As DDSubComponent.LocationAndSize
        Dim drawSize As exactSize
        Dim drawLocation As exactPoint
        With Me
            If IsNothing(.sizeToDraw) = True Then
                drawSize = .componentSize
            Else
                drawSize = .sizeToDraw
            End If
            If IsNothing(.locationToDraw) = True Then
                drawLocation = .componentLocation
            Else
                drawLocation = .locationToDraw
            End If

            ' The host control is hidden so only the painted preview shows.
            If Me.ParentDDComponent.Visible Then
                Me.ParentDDComponent.Visible = False
            End If
            Dim w As Single
            Dim h As Single
            Dim xx As Single
            Dim yy As Single
            Dim noWidth As Boolean
            Dim noHeight As Boolean
            ' After a move, the preview size is the size saved at stretch start minus the stretch
            ' amounts: an original width of 100 with StrectchByX 30 gives 70. StrectchByX 120
            ' would leave nothing, so the width becomes 1 and, with a stored original location, x
            ' stays at the last preview's x.
            If thingsMoved = True Then
                If IsNothing(.ParentDDComponent.StretchComponentOriginalSize) = True Then
                    .sizeToDraw = .componentSize
                Else
                    If .ParentDDComponent.StretchComponentOriginalSize.width - StrectchByX > 0 Then
                        w = .ParentDDComponent.StretchComponentOriginalSize.width - StrectchByX
                    Else
                        w = 1.0
                        noWidth = True
                    End If
                    If .ParentDDComponent.StretchComponentOriginalSize.height - StrectchByY > 0 Then
                        h = .ParentDDComponent.StretchComponentOriginalSize.height - StrectchByY
                    Else
                        h = 1.0
                        noHeight = True
                    End If
                    .sizeToDraw = New exactSize(w, h)
                End If
                ' Without a stored original location the preview is offset from the current
                ' position by locX, locY and the design space's scroll offsets; with one, it is
                ' offset from that original location.
                If IsNothing(.ParentDDComponent.StretchComponentOriginalLocation) = True Then
                    xx = .componentLeft - locX - getCanvas.DesignSpaceParent.ScrollX_Offset_pts
                    yy = .componentTop - locY - getCanvas.DesignSpaceParent.ScrollY_Offset_pts
                Else
                    If noWidth = True Then
                        xx = .locationToDraw.x
                    Else
                        xx = .ParentDDComponent.StretchComponentOriginalLocation.x - locX
                    End If
                    If noHeight = True Then
                        yy = .locationToDraw.y
                    Else
                        yy = .ParentDDComponent.StretchComponentOriginalLocation.y - locY
                    End If

                End If
                .locationToDraw = New exactPoint(xx, yy)

            Else
                ' Nothing moved, so the preview uses the real bounds.
                .sizeToDraw = .componentSize
                .locationToDraw = .componentLocation
            End If

            ALocationAndSize = .componentLocationAndSize() 'store previous location to be returned to on completion
            .locationToUpdateOnNextDrawing = .locationToDraw
            .sizeToUpdateOnNextDrawing = .sizeToDraw
            ' Applying the preview bounds runs the normal setters, so the host moves and
            ' metaFileValid may be cleared, and getBMP or getMetafile below render at the preview
            ' size.
            .componentLocationAndSize = New DDSubComponent.LocationAndSize(.locationToUpdateOnNextDrawing, .sizeToUpdateOnNextDrawing)

            Dim rct As New System.Drawing.RectangleF(0, 0, 0, 0) 'for line components
            Dim bufferX As Single
            Dim bufferY As Single
            ' For lines, the bounding rectangle's offset, in pixels at g's DPI, widens the
            ' background area erased around the line.
            If TypeOf Me Is DDLine Then
                With CType(Me, DDLine)
                    rct = .getBoundingRectangle(g.DpiX)
                    bufferX = rct.Left 'to make drawing region buffer
                    bufferY = rct.Top 'to make drawing region buffer
                End With
            End If
            g.CompositingQuality = Drawing2D.CompositingQuality.HighSpeed
            Dim g1 As Graphics
            g1 = Me.getCanvas.getCanvasOffscreenGraphicsGDI
            Dim h1 As Integer, w1 As Integer
            Dim xTemp As Integer
            Dim yTemp As Integer
            ' Background patch in zoomed pixels: position less the line buffer, shifted back by
            ' the host border. Example: x at 1 inch, DPIX 96, no buffer, Zoom 1 and border 4 give
            ' 92. The width and height below add both buffers and three border widths.
            xTemp = (((RulerConverter.PointsToUnits(drawLocation.x, supportedUnits.inch) * DPIX) - bufferX) * Me.Zoom) - Me.ParentDDComponent.ldd.Width
            yTemp = (((RulerConverter.PointsToUnits(drawLocation.y, supportedUnits.inch) * DPIY) - bufferY) * Me.Zoom) - Me.ParentDDComponent.ldd.Width - 1
            Dim xx1 As Integer
            Dim yy1 As Integer
            xx1 = (((RulerConverter.PointsToUnits(drawLocation.x, supportedUnits.inch) * DPIX) - bufferX) * Me.Zoom) - Me.ParentDDComponent.ldd.Width
            yy1 = (((RulerConverter.PointsToUnits(drawLocation.y, supportedUnits.inch) * DPIY) - bufferY) * Me.Zoom) - Me.ParentDDComponent.ldd.Height - 1
            w1 = ((((RulerConverter.PointsToUnits(drawSize.width, supportedUnits.inch) * DPIX) + bufferX + bufferX) * Me.Zoom) + (3 * Me.ParentDDComponent.ldd.Width))
            h1 = ((((RulerConverter.PointsToUnits(drawSize.height, supportedUnits.inch) * DPIY) + bufferY + bufferY) * Me.Zoom) + (3 * Me.ParentDDComponent.ldd.Width))


            ' Only the GDI and GDIPlusDirectX_Vista methods copy background, and only for a
            ' positive area; the source and target positions match, so the old pixels are covered
            ' with background.
            If w1 > 0 And h1 > 0 AndAlso (Me.getCanvas.RenderingMethod = RenderingTypes.GDIPlusDirectX_Vista Or Me.getCanvas.RenderingMethod = RenderingTypes.GDI) Then
                If (Me.getCanvas.mBackGroundBMP.Height < h1) Then

                End If
                If (Me.getCanvas.mBackGroundBMP.Width < w1 + xTemp) Then

                End If
                If Me.getCanvas.RenderingMethod = RenderingTypes.GDI Then
                    g1.DrawImage(Me.getCanvas.mBackGroundBMP, xTemp, yTemp, New Rectangle(xx1, yy1, w1, h1), GraphicsUnit.Pixel)
                ElseIf Me.getCanvas.RenderingMethod = RenderingTypes.GDIPlusDirectX_Vista Then
                    g.DrawImage(Me.getCanvas.mBackGroundBMP, xTemp, yTemp, New Rectangle(xx1, yy1, w1, h1), GraphicsUnit.Pixel)
                End If
            End If
            ' The outline pen is one pixel thinner than the host border, and the rectangle grows
            ' by half the border on each side so it surrounds the item.
            Dim p As New System.Drawing.Pen(Color.LightGray, Me.ParentDDComponent.ldd.Width - 1)
            If Not TypeOf Me Is DDLine Then
                Dim rectX, rectY, rectW, rectH As Integer
                rectX = (RulerConverter.PointsToUnits(CType(.locationToDraw.x, Single), supportedUnits.inch) * DPIX * Me.Zoom) - (Me.ParentDDComponent.ldd.Width \ 2)
                rectY = (RulerConverter.PointsToUnits(CType(.locationToDraw.y, Single), supportedUnits.inch) * DPIY * Me.Zoom) - (Me.ParentDDComponent.ldd.Width \ 2)
                rectW = (RulerConverter.PointsToUnits(CType(.sizeToDraw.width, Single), supportedUnits.inch) * DPIX * Me.Zoom) + Me.ParentDDComponent.ldd.Width
                rectH = (RulerConverter.PointsToUnits(CType(.sizeToDraw.height, Single), supportedUnits.inch) * DPIY * Me.Zoom) + Me.ParentDDComponent.ldd.Width

                If Me.getCanvas.RenderingMethod = RenderingTypes.GDI Then
                    g1.DrawRectangle(p, New Rectangle(rectX, rectY, rectW, rectH))
                Else
                    g.DrawRectangle(p, New Rectangle(rectX, rectY, rectW, rectH))
                End If
            End If

            p.Dispose()
            ' The target rectangle is in points, because PageUnit is set to Point before drawing;
            ' for lines it moves up and left by the bounding-rectangle offset, converted from
            ' pixels to points, and takes the bounding size.
            Dim clipRectangle As Rectangle = New Rectangle(CType(.locationToUpdateOnNextDrawing.x * Me.Zoom, Integer), CType(.locationToUpdateOnNextDrawing.y * Me.Zoom, Integer), CType(.componentWidth * Me.Zoom, Integer), CType(.componentHeight * Me.Zoom, Integer))
            If TypeOf Me Is DDLine Then
                Dim lineX As Single
                Dim lineY As Single
                Dim ww As Single
                Dim hh As Single
                lineX = RulerConverter.UnitsToPoints(rct.X / DPIX, supportedUnits.inch)
                lineY = RulerConverter.UnitsToPoints(rct.Y / DPIY, supportedUnits.inch)
                ww = RulerConverter.UnitsToPoints(rct.Width / DPIX, supportedUnits.inch) 'width
                hh = RulerConverter.UnitsToPoints(rct.Height / DPIY, supportedUnits.inch)
                clipRectangle = New Rectangle(CType(((.locationToUpdateOnNextDrawing.x - lineX) * Me.Zoom), Integer), CType(((.locationToUpdateOnNextDrawing.y - lineY) * Me.Zoom), Integer), CType(ww * Me.Zoom, Integer), CType(hh * Me.Zoom, Integer))
            End If
            ' Saves g's unit so g is handed back as it came; g1 is also set back to that same unit
            ' at the end.
            Dim uTmp As GraphicsUnit = g.PageUnit   'store previous unit
            g.PageUnit = GraphicsUnit.Point
            g1.PageUnit = GraphicsUnit.Point
            If Me.getCanvas.RenderingMethod = RenderingTypes.GDIPlusDirectX_Vista Or Me.getCanvas.RenderingMethod = RenderingTypes.GDI Then
                Dim colorMatrix As System.Drawing.Imaging.ColorMatrix
                Dim imageAttributes As System.Drawing.Imaging.ImageAttributes
                Dim ColorMatrixElements As Single()()
                Dim T As Bitmap
                ' Identity colour matrix except an alpha scale of 0.5, so the item is drawn at
                ' half opacity over the background.
                ColorMatrixElements = New Single(4)() {New Single() {1, 0, 0, 0, 0}, New Single() {0, 1, 0, 0, 0}, New Single() {0, 0, 1, 0, 0}, New Single() {0, 0, 0, 0.5F, 0}, New Single() {0, 0, 0, 0, 1}}
                colorMatrix = New System.Drawing.Imaging.ColorMatrix(ColorMatrixElements)
                imageAttributes = New System.Drawing.Imaging.ImageAttributes
                imageAttributes.SetColorMatrix(colorMatrix, Imaging.ColorMatrixFlag.[Default], Imaging.ColorAdjustType.Bitmap)

                ' getBMP revalidates the item and returns its cached bitmap on white at the
                ' control's current, preview, size.
                T = Me.getBMP()

                Dim gw As Integer = T.Width
                Dim gh As Integer = T.Height
                If gw > Me.getCanvas.Width Then
                    gw = Me.getCanvas.Width
                End If
                If gh > Me.getCanvas.Height Then
                    gh = Me.getCanvas.Height
                End If
                If Me.getCanvas.RenderingMethod = RenderingTypes.GDI Then
                    g1.DrawImage(T, New Rectangle(clipRectangle.Left, clipRectangle.Top, clipRectangle.Width, clipRectangle.Height), 0, 0, T.Width, T.Height, GraphicsUnit.Pixel, imageAttributes)
                Else
                    g.DrawImage(T, New Rectangle(clipRectangle.Left, clipRectangle.Top, clipRectangle.Width, clipRectangle.Height), 0, 0, T.Width, T.Height, GraphicsUnit.Pixel, imageAttributes)
                End If
                imageAttributes.Dispose()
            ElseIf TypeOf Me Is DDLine Or TypeOf Me Is DDText Then
                If Me.getCanvas.RenderingMethod = RenderingTypes.GDI Then
                    g1.DrawImage(Me.getMetafile, clipRectangle)
                Else
                    g.DrawImage(Me.getMetafile, clipRectangle)
                End If


            End If
            ' Pixel units again for the GDI copy of mDoubleBackGroundBMP at 0,0, after which both
            ' graphics return to the saved unit.
            g.PageUnit = GraphicsUnit.Pixel
            g1.PageUnit = GraphicsUnit.Pixel
            If Me.getCanvas.RenderingMethod = RenderingTypes.GDI Then
                g.DrawImage(Me.getCanvas.mDoubleBackGroundBMP, 0, 0) 'replace new graphic
            End If
            g.PageUnit = uTmp
            g1.PageUnit = uTmp
            g.CompositingQuality = Drawing2D.CompositingQuality.Default
            ' Real bounds are restored, while the pending drawing location and size keep the
            ' preview values.
            .componentLocationAndSize = ALocationAndSize
            .locationToUpdateOnNextDrawing = .locationToDraw
            .sizeToUpdateOnNextDrawing = .sizeToDraw

        End With

    End Sub
    Public Const MaxScaleFactorForGDI2Behave As Integer = 20
    ''' <summary>
    ''' Recorded drawing of the item, filled by subclasses; getMetafile hands it out after
    ''' validateSettings and getBMP renders it.
    ''' </summary>
    Protected mMetaFile As System.Drawing.Imaging.Metafile
    ''' <summary>
    ''' Called from a failed updateMetaFile: releases what the recording left open, the metafile
    ''' graphics, the device context (unless hdc is zero), the control graphics and the new
    ''' metafile, unless that metafile has already become mMetaFile.
    ''' </summary>
    ''' <summary>
    ''' Draws a drawing failure's message in 12-point black Arial at the given offset, where the
    ''' item would have been.
    ''' </summary>
    Protected Shared Sub drawErrorText(ByVal g As Graphics, ByVal message As String, ByVal xOffset As Single, ByVal yOffset As Single)
        ' Using disposes the font even if DrawString throws.
        Using errFont As New Font("ARIAL", 12)
            g.DrawString(message, errFont, Brushes.Black, xOffset, yOffset)
        End Using
    End Sub
    Protected Sub releaseFailedRecording(ByVal metaGraphics As Graphics, ByVal newGraphics As Graphics, ByVal hdc As IntPtr, ByVal metaFile1 As System.Drawing.Imaging.Metafile)
        If Not metaGraphics Is Nothing Then metaGraphics.Dispose()
        ' The device context is given back before its Graphics is disposed, since a Graphics with
        ' an outstanding hdc cannot be used for anything else.
        If hdc <> IntPtr.Zero Then newGraphics.ReleaseHdc(hdc)
        If Not newGraphics Is Nothing Then newGraphics.Dispose()
        ' A metafile that already became mMetaFile is still in use and is kept.
        If Not metaFile1 Is Nothing AndAlso Not metaFile1 Is mMetaFile Then metaFile1.Dispose()
    End Sub
    Public doNotDrawMe As Boolean
    ''' <summary>
    ''' Bitmap reused by getBMP across calls and replaced when the control's size changes.
    ''' </summary>
    Private cachedBMP As Bitmap

    Public stopPaint As Boolean
    ''' <summary>
    ''' Stays True until the Load handler clears it.
    ''' </summary>
    Public stopResize As Boolean = True
    ''' <summary>
    ''' validateSettings runs first so a subclass can rebuild mMetaFile; the result may be Nothing,
    ''' and on error the failure is logged and Nothing returned.
    ''' </summary>
    Public Function getMetafile() As System.Drawing.Imaging.Metafile
        On Error GoTo errorOut
        Me.validateSettings()

        Return Me.mMetaFile

        Exit Function
errorOut:
        Debugger.errorOut("DDSubComponent:getMetafile", False, True, 0, Nothing)

    End Function
    Public Function getBMP() As Bitmap
        On Error GoTo errorOut
        Me.validateSettings()
        ' Nothing is returned when there is no metafile to render.
        If IsNothing(mMetaFile) = True Then Return Nothing
        Dim g As Graphics = Me.CreateGraphics
        ' The bitmap is created to match the screen graphics and rebuilt only when its size no
        ' longer matches the control. All callers get the same instance, which stays owned by this
        ' control and is redrawn on each call.
        If IsNothing(Me.cachedBMP) = True Then
            Me.cachedBMP = New Bitmap(Me.Width, Me.Height, g)
        ElseIf Me.cachedBMP.Width <> Me.Width Or Me.cachedBMP.Height <> Me.Height Then
            Me.cachedBMP.Dispose()
            Me.cachedBMP = New Bitmap(Me.Width, Me.Height, g)
        End If
        g.Dispose()
        Dim g1 As Graphics
        g1 = Graphics.FromImage(Me.cachedBMP)
        ' White fill first, so transparent parts of the metafile come out white in the bitmap.
        g1.Clear(Color.White)
        g1.DrawImage(Me.mMetaFile, 0, 0, Me.Width, Me.Height)
        g1.Dispose()
        Return Me.cachedBMP
        Exit Function
errorOut:
        Debugger.errorOut("DDSubComponent:getMetafile", False, True, 0, Nothing)

    End Function
    Protected Overridable Function updateMetaFile() As Imaging.Metafile
        'OVERRIDE METHOD
        On Error GoTo errorOut
        ' The base returns Nothing and leaves mMetaFile unchanged.
        Return Nothing
        Exit Function
errorOut:
        Debugger.errorOut("DDSubComponent:updateMetaFile", False, True, 0, Nothing)

    End Function
    ''' <summary>
    ''' The base does nothing, so getMetafile and getBMP see mMetaFile as it stands.
    ''' </summary>
    Public Overridable Sub validateSettings()
        'OVERRIDE METHOD
        On Error GoTo errorOut
        Exit Sub
errorOut:
        Debugger.errorOut("DDSubComponent:validateSettings", False, True, 0, Nothing)

    End Sub
    ''' <summary>
    ''' The base draws nothing; the offsets and printing flag are for overrides.
    ''' </summary>
    Public Overridable Sub drawSelf(ByVal g As Graphics, ByVal xOffset As Single, ByVal yOffset As Single, ByVal printing As Boolean)
        On Error GoTo errorOut

        Exit Sub
errorOut:
        Debugger.errorOut("DDSubComponent:drawSelf", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' For the canvas itself, the window opened belongs to the ClickControl of the virtual control
    ''' last under the mouse, if there is one, else the canvas's own. Any other item opens its own
    ''' window. When an item's window opens, the host's skipGrapAndDrop_DoubleClicked flag is set.
    ''' </summary>
    Private Sub DDSubComponent_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DoubleClick
        On Error GoTo errorOut
        If TypeOf Me Is DDCanvas Then
            If IsNothing(Me.getCanvas.lastMouseOverVirtualControl.ClickControl) = True Then
                Me.showPropertyWindow()
            Else
                Me.ParentDDComponent.skipGrapAndDrop_DoubleClicked = True
                Me.getCanvas.lastMouseOverVirtualControl.ClickControl.DdSubComponent1.showPropertyWindow()

            End If
        Else
            Me.ParentDDComponent.skipGrapAndDrop_DoubleClicked = True
            Me.showPropertyWindow()
        End If
        Exit Sub
errorOut:
        Debugger.errorOut("DDSubComponent:DDSubComponent_DoubleClick", False, True, 0, Nothing)
    End Sub
    Private Sub DDSubComponent_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo errorOut
        ' Resizing is allowed from here on.
        Me.stopResize = False
        ' Once the canvas is known the item takes a fresh number, replacing any ID given earlier.
        If IsNothing(Me.getCanvas) = False Then
            Me.getCanvas.mComponentCount += 1
            Me.mComponentID = Me.getCanvas.mComponentCount
        End If
        ' Every item except the canvas is hidden together with its host, leaving the canvas as the
        ' visible control.
        If TypeOf Me Is DDCanvas = False Then
            Me.Visible = False
            If IsNothing(Me.ParentDDComponent) = False Then
                Me.ParentDDComponent.Visible = False
            End If
        End If
        Exit Sub
errorOut:
        Debugger.errorOut("DDSubComponent:DDSubComponent_Load", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Converts with the canvas units, which are cm for an unplaced item.
    ''' </summary>
    Public Function PointsToUnits(ByVal value As Single) As Single
        Return RulerConverter.PointsToUnits(value, Me.Units)
    End Function
    Public Function UnitsToPoints(ByVal value As Single) As Single
        Return RulerConverter.UnitsToPoints(value, Me.Units)
    End Function
    Public Overridable Sub onSelected()

    End Sub
    Private isDeleted As Boolean = False
    Public ReadOnly Property deleted() As Boolean
        Get
            Return Me.isDeleted
        End Get
    End Property
    Public Overridable Sub deleteMe()
        On Error GoTo errorOut
        ' The host deletes first; if that throws, the error is logged and deleted stays False.
        Me.ParentDDComponent.deleteMe()
        Me.isDeleted = True
        Exit Sub
errorOut:
        Debugger.errorOut("DDSubComponent:deleteMe", False, True, 0, Nothing)
    End Sub
    Private propertyWindow_DDSubComponent As frmDDSubComponent
    Public Overridable Sub showPropertyWindow()
        On Error GoTo errorOut
        ' The window is built once and reused on later calls, keeping its state.
        If IsNothing(Me.propertyWindow_DDSubComponent) = True Then
            propertyWindow_DDSubComponent = New frmDDSubComponent(Me)
        End If
        ' ShowDialog blocks until the window closes.
        Me.propertyWindow_DDSubComponent.ShowDialog(Me.ParentForm)

        ' Whatever the dialog did, the canvas is marked stale, revalidated and repainted.
        Me.getCanvas.metaFileValid = False
        Me.getCanvas.validateSettings(True, True)
        Me.getCanvas.Refresh()
        Exit Sub
errorOut:
        Debugger.errorOut("DDSubComponent:showPropertyWindow", False, True, 0, Nothing)
    End Sub
End Class
