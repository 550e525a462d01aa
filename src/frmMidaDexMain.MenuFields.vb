' Declares the controls of the main form's classic menu and toolbar layer as Friend WithEvents
' fields of the partial frmMidaDexMain class, which derives from RibbonForm. The fields cover
' edit, file, tools, view and help menu items, a top toolbar with file, clipboard, undo, zoom and
' item-insertion buttons, a second toolbar declared next to alignment and rotation buttons, two
' image lists, a context menu and a timer. Only declarations appear here, so every field stays
' Nothing until other code in the class assigns it. Event handlers bind to these names through
' Handles clauses.
Imports System
Imports Microsoft.Win32
Imports System.Drawing              ' Graphics functions
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.IO 'Stream
Imports System.Drawing.Imaging
Imports System.Reflection 'ProcessModule
Imports System.Runtime.InteropServices 'MTA STA
Imports System.Windows.Forms
Imports System.Threading 'Thread.CurrentThread.GetApartmentState
Imports System.Runtime.Remoting
Imports System.Drawing.Printing
Imports wfR = System.Windows.Forms.Ribbon35


Partial Public Class frmMidaDexMain
    Inherits System.Windows.Forms.RibbonForm

#Region "Windows Designer Code"
#Region "Edit Menu"
    ''' <summary>
    ''' WithEvents lets methods in the class handle this item's events through a Handles clause, and
    ''' reassigning the field moves those handlers from the old object to the new one.
    ''' </summary>
    Friend WithEvents miEditDelete As System.Windows.Forms.MenuItem
#End Region
#Region "Toolbar"
    ''' <summary>
    ''' Friend makes the toolbar reachable from any code in the same assembly, not only from this
    ''' form.
    ''' </summary>
    Friend WithEvents tbTopToolBar As System.Windows.Forms.ToolBar
    Friend WithEvents tbbNew As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbOpen As System.Windows.Forms.ToolBarButton
    ''' <summary>
    ''' Separators are declared as plain ToolBarButton objects, so the declaration alone does not
    ''' give them a separator look or behaviour.
    ''' </summary>
    Friend WithEvents tbbSeparator1 As System.Windows.Forms.ToolBarButton
    ''' <summary>
    ''' An ImageList stores bitmaps by index, but this declaration neither ties it to a toolbar nor
    ''' gives it any images.
    ''' </summary>
    Friend WithEvents imglstToolBar1 As System.Windows.Forms.ImageList
    Friend WithEvents tbSave As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbPrint As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbUndo As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbRedo As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbSeparator2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbPrintPreview As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbAddText As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbAddImage As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbAddBarcode As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbAddShapeEllipse As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbAddShapeRectangle As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbSeparator3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbSeparator4 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbDelete As System.Windows.Forms.ToolBarButton
#End Region
#Region "File Menu"
    Friend WithEvents miFilePrintPreview As System.Windows.Forms.MenuItem
#End Region
#Region "Tools Menu"
    Friend WithEvents miTools As System.Windows.Forms.MenuItem
#End Region
#Region "View Menu"
    Friend WithEvents miEditSelectAll As System.Windows.Forms.MenuItem
    Friend WithEvents tbCopy As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbPaste As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbSeparator5 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbSeparator6 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbZoomIn As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbZoomOut As System.Windows.Forms.ToolBarButton
    Friend WithEvents miView As System.Windows.Forms.MenuItem
    Friend WithEvents miViewZoomIn As System.Windows.Forms.MenuItem
    Friend WithEvents miViewZoomOut As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents miViewUnitsInInches As System.Windows.Forms.MenuItem
    Friend WithEvents miViewUnitsInCentimeters As System.Windows.Forms.MenuItem
#End Region
#Region "Help Menu"
    Friend WithEvents miHelpOnlineHelp As System.Windows.Forms.MenuItem
    Friend WithEvents miHelpOrderCopies As System.Windows.Forms.MenuItem
    Friend WithEvents miFileLabelStockProperties As System.Windows.Forms.MenuItem
    Friend WithEvents miFileSaveAs As System.Windows.Forms.MenuItem
#End Region
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handler can touch these controls
    ''' directly without Invoke.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents tbLeftToolBar As System.Windows.Forms.ToolBar
    Friend WithEvents tbAlignLefts As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbAlignCenters As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbAlignRights As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbAlignSeperator1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbAlignTops As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbAlignMiddles As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbAlignBottoms As System.Windows.Forms.ToolBarButton
    Friend WithEvents miToolsExportLabel As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents miViewShowGridLines As System.Windows.Forms.MenuItem
    Friend WithEvents miToolsConfigurePrinter As System.Windows.Forms.MenuItem
    Friend WithEvents tbAddLine As System.Windows.Forms.ToolBarButton
    Friend WithEvents miEditAddItemLine As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' This is a second image list, kept separate from imglstToolBar1, and the declaration does not
    ''' set which control uses it.
    ''' </summary>
    Friend WithEvents imglstAlignment_Rotation As System.Windows.Forms.ImageList
    Friend WithEvents tbAlignRotationSeperator1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbRotationRotateClockwise As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbRotationRotateCounterCLockwise As System.Windows.Forms.ToolBarButton
    ''' <summary>
    ''' ContextMenu is the pop-up counterpart of MainMenu, and the two MenuItem fields after it are
    ''' only declared here, not attached to it.
    ''' </summary>
    Friend WithEvents cmLines As System.Windows.Forms.ContextMenu
    Friend WithEvents miHorizontalLine As System.Windows.Forms.MenuItem
    Friend WithEvents miVerticalLine As System.Windows.Forms.MenuItem
    Friend WithEvents miEditAddItemLineHorizontal As System.Windows.Forms.MenuItem
    Friend WithEvents miEditAddItemLineVertical As System.Windows.Forms.MenuItem
    Friend WithEvents miEditAddItemLineDiagonal As System.Windows.Forms.MenuItem
    Friend WithEvents miFilePrinterSelection As System.Windows.Forms.MenuItem
    Friend WithEvents tbAddBarcode_DataMatrix As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbAddBarcode_PDF417 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbAddBarcode_Maxicode As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbADDBarCode_Databar As System.Windows.Forms.ToolBarButton
    Friend WithEvents miEditAddItemBarcodeLinear As System.Windows.Forms.MenuItem
    Friend WithEvents miEditAddItemBarcodePDF417 As System.Windows.Forms.MenuItem
    Friend WithEvents miEditAddItemBarcodeMaxicode As System.Windows.Forms.MenuItem

#End Region


End Class
