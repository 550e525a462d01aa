' Declares the state and lifecycle of a design canvas control that holds a label's drawable
' components, along with its context menu items, undo and redo collections, selection and drag
' state, zoom values and background bitmap caches. The constructor links the canvas to its owning
' label component, its linked data set and its design space, and then reads the initial rendering
' method. Changing the current label number starts a refresh. The refresh invalidates the cached
' metafile of every contained component, revalidates settings, and redraws both the background and
' the control before raising LabelNumberChanged. Dispose releases the menus, graphics objects,
' layered components, undo and redo entries, and the background bitmap.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D

Partial Public Class DDCanvas
    Inherits DDSubComponent
#Region "DRAWABLE COMPONENT"


    ''' <summary>
    ''' These menu items are declared WithEvents so that handlers in the class can bind to their
    ''' events with Handles; cmCanvas is the context menu that carries them.
    ''' </summary>
    Friend WithEvents miSpacing As System.Windows.Forms.MenuItem
    Friend WithEvents miSpacingHorizontal As System.Windows.Forms.MenuItem
    Friend WithEvents miSpacingVertical As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Holds the designer-created components; Dispose disposes it first and later sets the field to
    ''' Nothing.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Friend WithEvents cmCanvas As System.Windows.Forms.ContextMenu
    Friend WithEvents miAddItem As System.Windows.Forms.MenuItem
    Friend WithEvents miAddText As System.Windows.Forms.MenuItem
    Friend WithEvents miAddImage As System.Windows.Forms.MenuItem
    Friend WithEvents miAddShape As System.Windows.Forms.MenuItem
    Friend WithEvents miAddShapeEllipse As System.Windows.Forms.MenuItem
    Friend WithEvents miAddShapeRectangle As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents miPaste As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents miProperties As System.Windows.Forms.MenuItem
    Friend WithEvents miUndo As System.Windows.Forms.MenuItem
    Friend WithEvents miRedo As System.Windows.Forms.MenuItem
    Friend WithEvents miAlign As System.Windows.Forms.MenuItem
    Friend WithEvents miAlignCenter As System.Windows.Forms.MenuItem
    Friend WithEvents miAlignHorizontal As System.Windows.Forms.MenuItem
    Friend WithEvents miAlignVertical As System.Windows.Forms.MenuItem
    Friend WithEvents miAlignHorizontalTop As System.Windows.Forms.MenuItem
    Friend WithEvents miAlignHorizontalMiddle As System.Windows.Forms.MenuItem
    Friend WithEvents miAlignHorizontalBottom As System.Windows.Forms.MenuItem
    Friend WithEvents miAlignVerticalLeft As System.Windows.Forms.MenuItem
    Friend WithEvents miAlignVerticalMiddle As System.Windows.Forms.MenuItem
    Friend WithEvents miAlignVerticalRight As System.Windows.Forms.MenuItem
    Friend WithEvents miSeperatorAlign As System.Windows.Forms.MenuItem
    Friend WithEvents miAddLine As System.Windows.Forms.MenuItem
    Friend WithEvents miAddMICR As System.Windows.Forms.MenuItem
    Friend WithEvents miAddLineH As System.Windows.Forms.MenuItem
    Friend WithEvents miAddLineV As System.Windows.Forms.MenuItem
    Friend WithEvents miAddLineD As System.Windows.Forms.MenuItem
    Friend WithEvents miAddBarcode As System.Windows.Forms.MenuItem
    Friend WithEvents miAddBarcodeLinear As System.Windows.Forms.MenuItem
    Friend WithEvents miAddBarcodePDF417 As System.Windows.Forms.MenuItem
    Friend WithEvents miAddBarcodeMaxicode As System.Windows.Forms.MenuItem
    Friend WithEvents miAddBarcodeAztec As System.Windows.Forms.MenuItem
    Friend WithEvents miAddBarcodeQRCode As System.Windows.Forms.MenuItem
    Friend WithEvents miAddBarcodeDataMatrix As System.Windows.Forms.MenuItem
    Friend WithEvents miAddBarcodeRSS As System.Windows.Forms.MenuItem
    Friend WithEvents miAddRFID As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Starts as GDI and is overwritten in the constructor with the value from
    ''' MidaDexApp.RenderingMethod_RegistryEvaluation.
    ''' </summary>
    Public mRenderingMethod As RenderingTypes = RenderingTypes.GDI
    Public bCanUseDirectX As Boolean = True
    ''' <summary>
    ''' The getter reports GDI whatever mRenderingMethod holds: a non-GDI value returns GDI early,
    ''' and a GDI value is returned unchanged. Assigning the property does not store the given
    ''' value; it only sets bCanUseDirectX to False.
    ''' </summary>
    Public Property RenderingMethod() As RenderingTypes
        Get
            If Not mRenderingMethod = RenderingTypes.GDI Then Return RenderingTypes.GDI
            Return mRenderingMethod
        End Get
        Set(ByVal Value As RenderingTypes)
            bCanUseDirectX = False
        End Set
    End Property
    ''' <summary>
    ''' Only marks as invalid the cached metafile of each contained component's sub-component and of
    ''' this canvas, and rebuilds nothing; validateAllSubControls is the variant that also
    ''' revalidates settings and calls updateMetaFile.
    ''' </summary>
    Public Sub invalidateAllSubControls()
        Dim aDDComponent As DDComponent
        For Each aDDComponent In containedDDComponents()
            aDDComponent.DdSubComponent1.metaFileValid = False
        Next
        metaFileValid = False
    End Sub

    ''' <summary>
    ''' Each sub-component's metafile is invalidated before its validateSettings call, and the
    ''' canvas's own metafile is invalidated and rebuilt through updateMetaFile only after the loop,
    ''' so the canvas rebuild runs after every component has revalidated.
    ''' </summary>
    Public Sub validateAllSubControls()
        Dim aDDComponent As DDComponent
        For Each aDDComponent In containedDDComponents()
            aDDComponent.DdSubComponent1.metaFileValid = False
            aDDComponent.DdSubComponent1.validateSettings()
        Next
        metaFileValid = False
        Me.updateMetaFile()
    End Sub
    ''' <summary>
    ''' Field initialisers run before the rest of the constructor body, so LabelFields receives this
    ''' canvas before InitializeComponent runs and before OwnerLabelComponent is set.
    ''' </summary>
    Public LabelFields As LabelFields = New LabelFields(Me)
    Dim mExternalDataSet As LinkedDataSet
    Dim mDesignSpace As DesignSpace

#End Region

#Region "XML Storable"

    ''' <summary>
    ''' Starts at 1; assign through currentLabelNumber, because only the property refreshes the
    ''' contained components and raises LabelNumberChanged.
    ''' </summary>
    Dim mcurrentLabelNumber As Integer = 1
    Dim mshowGridLines As Boolean = True

    ''' <summary>
    ''' LabelNumberChanged is raised as the last step of the currentLabelNumber setter, after every
    ''' contained component has revalidated for the new number.
    ''' </summary>
    Public Event LabelNumberChanged As LabelNumberChangedEventHandler
    Public Event CanvasStateChange As CanvasStateChangeEventHandler
    Public Event SelectedObjectChange As SelectedObjectChangeEventHandler
    Public Event NewComponentAdded As NewComponentAddedEventHandler
    Public Event ActionOccured As ActionOccuredEventHandler
    Public Event MouseMovingInCanvas As MouseMovingInCanvasEventHandler

    ''' <summary>
    ''' Setting this calls updateBackground(True, False) straight away, even when the new value
    ''' equals the old one.
    ''' </summary>
    Public Property showGridLines() As Boolean
        Get
            showGridLines = mshowGridLines
        End Get
        Set(ByVal Value As Boolean)
            mshowGridLines = Value
            updateBackground(True, False)
        End Set
    End Property

    Public Property currentLabelNumber() As Integer
        Get
            currentLabelNumber = mcurrentLabelNumber
        End Get
        Set(ByVal Value As Integer)
            ' honorAnchoring stays True for the whole refresh, including while LabelNumberChanged
            ' handlers run, and is set back to False only as the final step.
            honorAnchoring = True
            mcurrentLabelNumber = Value
            ' The invalidate, validateSettings, metaFileValid and updateBackground sequence runs
            ' twice in a row before Refresh; each pass clears metaFileValid for the canvas and for
            ' every contained sub-component.
            invalidateAllSubControls()
            validateSettings(False)
            metaFileValid = False
            updateBackground(False, False)
            invalidateAllSubControls()
            validateSettings(False)
            metaFileValid = False
            updateBackground(False, False)
            Me.Refresh()
            Dim aDDComponent As DDComponent
            ' After the repaint, each contained component's sub-component revalidates its settings
            ' once more, so LabelNumberChanged listeners see components already updated for the
            ' new label number.
            For Each aDDComponent In containedDDComponents()
                aDDComponent.DdSubComponent1.validateSettings()
            Next
            RaiseEvent LabelNumberChanged()
            honorAnchoring = False
        End Set
    End Property

    Public ReadOnly Property ExternalDataSet() As LinkedDataSet
        Get
            ExternalDataSet = mExternalDataSet
        End Get
    End Property

    ''' <summary>
    ''' Both ExternalData overloads are Default, so the canvas can be indexed directly by position
    ''' or by key. The integer form returns Nothing when the linked data set holds no entries
    ''' instead of indexing into it; the key form indexes without that check.
    ''' </summary>
    Default Public ReadOnly Property ExternalData(ByVal LinkedDataIndex As Integer) As LinkedData
        Get
            If mExternalDataSet.AllLinkedData.Count = 0 Then
                ExternalData = Nothing
            Else
                ExternalData = mExternalDataSet(LinkedDataIndex)
            End If
        End Get
    End Property

    Default Public ReadOnly Property ExternalData(ByVal LinkedDataKey As String) As LinkedData
        Get
            ExternalData = mExternalDataSet(LinkedDataKey)
        End Get
    End Property

    Public ReadOnly Property DesignSpaceParent() As DesignSpace
        Get
            DesignSpaceParent = mDesignSpace
        End Get
    End Property

    ''' <summary>
    ''' The label colour is the control's BackColor itself, with no separate backing field.
    ''' </summary>
    Public Property labelColor() As System.Drawing.Color
        Get
            labelColor = Me.BackColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            Me.BackColor = Value
        End Set
    End Property

#End Region

#Region "Main"

    '+----------------------------------------------------------------------------------------+
    '| Description:                                                                           |
    '|    This member is called when a reference to this class is initiated with NEW        |
    '|    statement. This member will assign a reference to Design space componenet to        |
    '|    this class. This class contains all the drawable objects.                           |
    '|                                                                                        |
    '| Argument:                                                                              |
    '|    LabelComponent - Parent Label Component which contains this control                 |
    '|    ParentDesignSpace - Design Space Component of the application. This component is    |
    '|       is top layer which contains all other controls.                                  |
    '|                                                                                        |
    '| Returns:                                                                               |
    '|    None                                                                                |
    '+----------------------------------------------------------------------------------------+
    Public Sub New(ByRef ParentLabelComponent As LabelComponent, ByRef ExternallyLinkedDataSet As LinkedDataSet, ByVal ParentDesignSpace As DesignSpace)
        ' Any error in the steps below jumps to err_Renamed, which skips the remaining steps and
        ' reports through Debugger.errorOut. The constructor still returns, so a canvas can exist
        ' with only part of this setup done.
        On Error GoTo err_Renamed

        Me.SetStyle(ControlStyles.UserPaint, True) 'Indicates that all the drawing will be done by CustomControl code only
        '"Make the control Fast and efficient"
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, False) 'All Drawing is being done in ControlPaint, it may cause flickering
        Me.SetStyle(ControlStyles.Opaque, False) 'Redraw only the paint areas ,control does not paint its own top level background
        ' Together with UserPaint, this makes the framework paint through an off-screen buffer
        ' before copying the result to the screen.
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)

        InitializeComponent()

        ' The owner label component and the linked data set are stored before the menu and
        ' rendering setup; ExternalData and ExternalDataSet both read mExternalDataSet.
        Me.OwnerLabelComponent = ParentLabelComponent
        mExternalDataSet = ExternallyLinkedDataSet

        ' Every barcode item set here and the MICR item are made visible; the RFID item is the
        ' only one hidden.
        Me.miAddBarcodeAztec.Visible = True
        Me.miAddBarcodeQRCode.Visible = True
        Me.miAddBarcodePDF417.Visible = True
        Me.miAddBarcodeDataMatrix.Visible = True

        Me.miAddBarcodeMaxicode.Visible = True
        Me.miAddBarcodeRSS.Visible = True
        Me.miAddMICR.Visible = True
        Me.miAddRFID.Visible = False

        mDesignSpace = ParentDesignSpace
        mRenderingMethod = MidaDexApp.RenderingMethod_RegistryEvaluation 'get the value initially from registry
        Exit Sub
err_Renamed:
        ' Reports under the source name DDCanvas:New with a fixed error code; Debugger.errorOut
        ' decides what the two Boolean flags do.
        Debugger.errorOut("DDCanvas:New", False, True, -2147221170, Nothing)
    End Sub

    '+----------------------------------------------------------------------------------------+
    '| Description:                                                                           |
    '|   Releases object references                                                           |
    '|                                                                                        |
    '| Argument:                                                                              |
    '|                                                                                        |
    '| Returns: Nothing                                                                       |
    '+----------------------------------------------------------------------------------------+
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' With Resume Next, a Dispose call that fails is skipped and the remaining cleanup
        ' continues, so one failing object does not halt the rest of the teardown.
        On Error Resume Next

        ' Managed objects are released only when disposing is True; the reference-clearing lines
        ' after MyBase.Dispose run in both cases.
        If disposing Then

            If Not (components Is Nothing) Then
                components.Dispose()
            End If

            If Not (Me.cmCanvas Is Nothing) Then
                Me.cmCanvas.Dispose()
            End If
            ' Each Graphics field is set to Nothing right after disposal, so later code sees
            ' Nothing here rather than a disposed object.
            If Not Me.canvasGraphics Is Nothing Then
                Me.canvasGraphics.Dispose()
                Me.canvasGraphics = Nothing
            End If
            If Not Me.canvasGraphicsGDI Is Nothing Then
                Me.canvasGraphicsGDI.Dispose()
                Me.canvasGraphicsGDI = Nothing
            End If
            Me.miAddItem.Dispose()
            Me.miAddText.Dispose()
            Me.miAddImage.Dispose()
            Me.miAddBarcode.Dispose()
            Me.miAddShape.Dispose()
            Me.miAddShapeEllipse.Dispose()
            Me.miAddShapeRectangle.Dispose()
            Me.MenuItem2.Dispose()
            Me.miPaste.Dispose()
            Me.MenuItem5.Dispose()
            Me.MenuItem4.Dispose()
            Me.miProperties.Dispose()

            Me.miUndo.Dispose()
            Me.miRedo.Dispose()

            Me.miAlign.Dispose()
            Me.miAlignCenter.Dispose()
            Me.miAlignHorizontal.Dispose()
            Me.miAlignVertical.Dispose()
            Me.miAlignHorizontalTop.Dispose()
            Me.miAlignHorizontalMiddle.Dispose()
            Me.miAlignHorizontalBottom.Dispose()
            Me.miAlignVerticalLeft.Dispose()
            Me.miAlignVerticalMiddle.Dispose()
            Me.miAlignVerticalRight.Dispose()
            Me.miSeperatorAlign.Dispose()

            Dim aDDComponent As DDComponent
            ' Entries that are Nothing are skipped; every other layered component is disposed
            ' together with the canvas.
            For Each aDDComponent In Me.layeredDDComponents

                If Not aDDComponent Is Nothing Then
                    aDDComponent.Dispose()
                End If
            Next

            Dim i As Integer
            ' VB Collection indices start at 1, and Count is read once when the loop begins, so
            ' removing item 1 Count times empties the collection. With three entries, i runs from
            ' 0 to 2 and item 1 is removed three times, leaving zero. An empty collection gives 0
            ' To -1, which runs no iterations.
            If Not undoList Is Nothing Then
                For i = 0 To undoList.Count - 1
                    undoList.Remove(1)
                Next
            End If

            If Not redoList Is Nothing Then
                For i = 0 To redoList.Count - 1
                    redoList.Remove(1)
                Next
            End If
            ' Dispose the bitmap.
            If Not mBackGroundBMP Is Nothing Then
                mBackGroundBMP.Dispose()
            End If
        End If
        ' The base class is disposed after this class's own resources; the fields below are set to
        ' Nothing whether or not disposing was True.
        MyBase.Dispose(disposing)
        components = Nothing
        cmCanvas = Nothing
        undoList = Nothing
        redoList = Nothing
        xmlClipboard = Nothing

        mBackGroundBMP = Nothing
    End Sub

#End Region

#Region "Drawing the Canvas"
#Region "Variables"

    Dim mChangeBackground As Boolean
    Dim mZoomRatio As Single = 1
    Dim lastDeviceSize As Size
    Dim suspendingUpdateBackground As Boolean = False
    Dim zooming As Boolean = False
    Dim skipPaint As Boolean = False
    Dim paintingBackground As Boolean
    Dim tmpBackGroundBMP As Bitmap = Nothing
    Dim loaded As Boolean
#End Region

#End Region
#Region "XML Calls"
    Private Const mNodeName As String = "Canvas"
    Public saveComponentIDs As Boolean = False


#End Region


#Region "DRAWABLE COMPONENT"
#End Region


#Region "Undo/Redo"

    ''' <summary>
    ''' Undo and redo entries are kept in VB Collection objects indexed from 1; Dispose empties both
    ''' and then sets them to Nothing.
    ''' </summary>
    Public undoList As New Collection
    Public redoList As New Collection
    Dim skipUndoAdditions As Boolean = False
    Dim cachedBlueprint As Xml.XmlNode

#End Region

#Region "Larger canvas"
    ''' <summary>
    ''' Both start at 0 and are Friend, so any class in the same assembly can read or set them.
    ''' </summary>
    Friend maxDisplayableCanvasHeight As Single = 0
    Friend maxDisplayableCanvasWidth As Single = 0
    Public mComponentCount As Integer
    ''' <summary>
    ''' The currentLabelNumber setter sets this True for the length of its refresh and back to False
    ''' at the end.
    ''' </summary>
    Public honorAnchoring As Boolean = False


#End Region

#Region "Starting DoubleBuffer"

    ''' <summary>
    ''' Disposed when disposing is True and set to Nothing at the end of Dispose in every case.
    ''' </summary>
    Public mBackGroundBMP As Bitmap
    Public mDoubleBackGroundBMP As Bitmap
#End Region


    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox

#Region "Selection Rectangle"
    Public bDrawingFocusRectange As Boolean
    Public draggingItems As Boolean
    Public drawSelectionRectangle As Boolean
    Public StretchingComponents As Boolean
    Dim selectionRectangle As RectangleF
    Dim selectionRectangleAbsoluteStart As Point = New Point(0, 0)
    Dim startCornerX As Single
    Dim startCornerY As Single
    Dim startCornerXPixels As Integer
    Dim startCornerYPixels As Integer
    Dim initialX As Single
    Dim initialY As Single
    Dim printerOK As Boolean
    Dim minLeftInRange As Single
    Dim minTopInRange As Single
    Dim maxRightInRange As Single
    Dim maxBottomInRange As Single
    Dim currentMetaFileWithSelected As Boolean
    Dim backMetaFile As Metafile
    Public lastMouseOverVirtualControl As ClickedVirtualControl
    Private lastSelectedItemCountInRubberBand As Integer = 0
    Private lastMouseDownLocation As Point
    Dim mouseDownOnCanvasAtPoint As PointF
    ''' <summary>
    ''' Set to Nothing at the end of Dispose, whether or not disposing was True.
    ''' </summary>
    Dim xmlClipboard As Xml.XmlNode
    Dim mIsClipboardFull As Boolean = False
    Public pasteCount As Integer = 0

#End Region

    ''' <summary>
    ''' canvasGraphics and canvasGraphicsGDI are disposed and set to Nothing in Dispose when
    ''' disposing is True.
    ''' </summary>
    Dim canvasGraphics As System.Drawing.Graphics
    Dim canvasGraphicsGDIGoodAtZoom As Single
    Dim canvasOffscreenGraphicsGDIGoodAtZoom As Single
    Dim canvasGraphicsGDI As System.Drawing.Graphics
    Dim canvasOffscreenGraphicsGDI As System.Drawing.Graphics

    Dim cachedWidthofMe As Integer
    Dim cachedHeightofMe As Integer

    Dim cachedWidthofMeOffscreen As Integer
    Dim cachedHeightofMeOffscreen As Integer

    Dim itemsToMove As Collection
    Dim updatenow As Boolean
    Dim haveSavedInitialState As Boolean = False
    Dim mSelectedDDComponents As Collection
    Dim mIsLineSelected As Boolean 'Is current selection a Straight line or line(s)
    Private propertyWindow_DDSubComponent As frmDDCanvas
    Dim mUnits As supportedUnits
    Public bottomDDComponent As LayeredDDComponent
    'a variable to count components added(not layeredDDComponents(1)) when this DDCanvas is used as MasterCanvas
    'in the DesignSpace. This is put to reduce the unnecessary iterations thru containedComponents collection
    'in DD code
    Private orderItemsCount As Integer

    Private scrollAtMin_neg_Or_Max_pos As Integer = 0
End Class
