Partial Class frmMidaDexMain
    Inherits System.Windows.Forms.RibbonForm

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMidaDexMain))
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.miFile = New System.Windows.Forms.MenuItem()
        Me.miFileNew = New System.Windows.Forms.MenuItem()
        Me.miFileOpen = New System.Windows.Forms.MenuItem()
        Me.miFileSeperator1 = New System.Windows.Forms.MenuItem()
        Me.miFileSave = New System.Windows.Forms.MenuItem()
        Me.miFileSaveAs = New System.Windows.Forms.MenuItem()
        Me.miFileClose = New System.Windows.Forms.MenuItem()
        Me.miFileSeperator2 = New System.Windows.Forms.MenuItem()
        Me.miFileLabelStockProperties = New System.Windows.Forms.MenuItem()
        Me.miFilePrinterSelection = New System.Windows.Forms.MenuItem()
        Me.miFilePrintPreview = New System.Windows.Forms.MenuItem()
        Me.miFilePrint = New System.Windows.Forms.MenuItem()
        Me.miFileSeperator3 = New System.Windows.Forms.MenuItem()
        Me.miFileRecentFiles = New System.Windows.Forms.MenuItem()
        Me.miFileRecentFiles1 = New System.Windows.Forms.MenuItem()
        Me.miFileRecentFiles2 = New System.Windows.Forms.MenuItem()
        Me.miFileRecentFiles3 = New System.Windows.Forms.MenuItem()
        Me.miFileRecentFiles4 = New System.Windows.Forms.MenuItem()
        Me.miFileRecentFiles5 = New System.Windows.Forms.MenuItem()
        Me.miFileRecentFiles6 = New System.Windows.Forms.MenuItem()
        Me.miFileRecentFiles7 = New System.Windows.Forms.MenuItem()
        Me.miFileRecentFiles8 = New System.Windows.Forms.MenuItem()
        Me.miFileRecentFiles9 = New System.Windows.Forms.MenuItem()
        Me.miFileRecentFiles10 = New System.Windows.Forms.MenuItem()
        Me.miFileSeperator4 = New System.Windows.Forms.MenuItem()
        Me.miFileExit = New System.Windows.Forms.MenuItem()
        Me.miEdit = New System.Windows.Forms.MenuItem()
        Me.miEditUndo = New System.Windows.Forms.MenuItem()
        Me.miEditRedo = New System.Windows.Forms.MenuItem()
        Me.miEditSeperator1 = New System.Windows.Forms.MenuItem()
        Me.miEditCopy = New System.Windows.Forms.MenuItem()
        Me.miEditPaste = New System.Windows.Forms.MenuItem()
        Me.miEditSeperator2 = New System.Windows.Forms.MenuItem()
        Me.miEditAddItem = New System.Windows.Forms.MenuItem()
        Me.miEditAddItemText = New System.Windows.Forms.MenuItem()
        Me.miEditAddItemImage = New System.Windows.Forms.MenuItem()
        Me.miEditAddItemBarcode = New System.Windows.Forms.MenuItem()
        Me.miEditAddItemBarcodeAztec = New System.Windows.Forms.MenuItem()
        Me.miEditAddItemBarcodeRSS = New System.Windows.Forms.MenuItem()
        Me.miEditAddItemBarcodeDataMatrix = New System.Windows.Forms.MenuItem()
        Me.miEditAddItemBarcodeLinear = New System.Windows.Forms.MenuItem()
        Me.miEditAddItemBarcodeMaxicode = New System.Windows.Forms.MenuItem()
        Me.miEditAddItemBarcodePDF417 = New System.Windows.Forms.MenuItem()
        Me.miEditAddItemBarcodeQRCode = New System.Windows.Forms.MenuItem()
        Me.miEditAddItemShape = New System.Windows.Forms.MenuItem()
        Me.miEditAddItemShapeEllipse = New System.Windows.Forms.MenuItem()
        Me.miEditAddItemShapeRectangle = New System.Windows.Forms.MenuItem()
        Me.miEditAddItemLine = New System.Windows.Forms.MenuItem()
        Me.miEditAddItemLineHorizontal = New System.Windows.Forms.MenuItem()
        Me.miEditAddItemLineVertical = New System.Windows.Forms.MenuItem()
        Me.miEditAddItemLineDiagonal = New System.Windows.Forms.MenuItem()
        Me.miEditAddItemMICR = New System.Windows.Forms.MenuItem()
        Me.miEditAddItemRFID = New System.Windows.Forms.MenuItem()
        Me.miEditRFIDEncoding = New System.Windows.Forms.MenuItem()
        Me.miEditSeperator3 = New System.Windows.Forms.MenuItem()
        Me.miEditRotate = New System.Windows.Forms.MenuItem()
        Me.miEditRotateFlip = New System.Windows.Forms.MenuItem()
        Me.miEditRotateClockwise = New System.Windows.Forms.MenuItem()
        Me.miEditRotateCounterClockwise = New System.Windows.Forms.MenuItem()
        Me.miEditOrder = New System.Windows.Forms.MenuItem()
        Me.miOrderBringFront = New System.Windows.Forms.MenuItem()
        Me.miEditOrderSendBack = New System.Windows.Forms.MenuItem()
        Me.miEditAlign = New System.Windows.Forms.MenuItem()
        Me.miEditAlignHorizontal = New System.Windows.Forms.MenuItem()
        Me.miEditAlignHorizontalTop = New System.Windows.Forms.MenuItem()
        Me.miEditAlignHorizontalMiddle = New System.Windows.Forms.MenuItem()
        Me.miEditAlignHorizontalBottom = New System.Windows.Forms.MenuItem()
        Me.miEditAlignVertical = New System.Windows.Forms.MenuItem()
        Me.miEditAlignVerticalLeft = New System.Windows.Forms.MenuItem()
        Me.miEditAlignVerticalMiddle = New System.Windows.Forms.MenuItem()
        Me.miEditAlignVerticalRight = New System.Windows.Forms.MenuItem()
        Me.miEditAlignCenter = New System.Windows.Forms.MenuItem()
        Me.miEditSpacing = New System.Windows.Forms.MenuItem()
        Me.miEditSpacingHorizontal = New System.Windows.Forms.MenuItem()
        Me.miEditSpacingVertical = New System.Windows.Forms.MenuItem()
        Me.miEditSeperator4 = New System.Windows.Forms.MenuItem()
        Me.miEditSelectAll = New System.Windows.Forms.MenuItem()
        Me.miEditDelete = New System.Windows.Forms.MenuItem()
        Me.miEditSeperator5 = New System.Windows.Forms.MenuItem()
        Me.miEditProperties = New System.Windows.Forms.MenuItem()
        Me.miView = New System.Windows.Forms.MenuItem()
        Me.miViewZoomIn = New System.Windows.Forms.MenuItem()
        Me.miViewZoomOut = New System.Windows.Forms.MenuItem()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.miViewUnitsInInches = New System.Windows.Forms.MenuItem()
        Me.miViewUnitsInCentimeters = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.miViewShowGridLines = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.miViewThemeChange = New System.Windows.Forms.MenuItem()
        Me.miTools = New System.Windows.Forms.MenuItem()
        Me.miToolsExportLabel = New System.Windows.Forms.MenuItem()
        Me.miToolsDataSets = New System.Windows.Forms.MenuItem()
        Me.miToolsDataSetsCreateExternalData = New System.Windows.Forms.MenuItem()
        Me.miToolsDataSetsEditDataSet = New System.Windows.Forms.MenuItem()
        Me.miToolsDataSetsLinkExternalData = New System.Windows.Forms.MenuItem()
        Me.miToolsDataSetsManageDataSets = New System.Windows.Forms.MenuItem()
        Me.miToolsConfigurePrinter = New System.Windows.Forms.MenuItem()
        Me.miToolsRemoveRFID = New System.Windows.Forms.MenuItem()
        Me.miToolsSeperatePrintJobsByLabel = New System.Windows.Forms.MenuItem()
        Me.miToolsRFIDToEasyCoder = New System.Windows.Forms.MenuItem()
        Me.miToolsAdvancedRenderingOptions = New System.Windows.Forms.MenuItem()
        Me.miWindow = New System.Windows.Forms.MenuItem()
        Me.miWindowTileHoritonally = New System.Windows.Forms.MenuItem()
        Me.miWindowTileVertically = New System.Windows.Forms.MenuItem()
        Me.miWindowCascade = New System.Windows.Forms.MenuItem()
        Me.miHelp = New System.Windows.Forms.MenuItem()
        Me.miHelpPrintableUserManual = New System.Windows.Forms.MenuItem()
        Me.miHelpOrderCopies = New System.Windows.Forms.MenuItem()
        Me.miHelpOnlineHelp = New System.Windows.Forms.MenuItem()
        Me.miHelpSeperator1 = New System.Windows.Forms.MenuItem()
        Me.miHelpReportABug = New System.Windows.Forms.MenuItem()
        Me.miHelpRequestAFeature = New System.Windows.Forms.MenuItem()
        Me.miHelpSeperator2 = New System.Windows.Forms.MenuItem()
        Me.miHelpAbout = New System.Windows.Forms.MenuItem()
        Me.tbTopToolBar = New System.Windows.Forms.ToolBar()
        Me.tbbNew = New System.Windows.Forms.ToolBarButton()
        Me.tbbOpen = New System.Windows.Forms.ToolBarButton()
        Me.tbSave = New System.Windows.Forms.ToolBarButton()
        Me.tbbSeparator1 = New System.Windows.Forms.ToolBarButton()
        Me.tbPrint = New System.Windows.Forms.ToolBarButton()
        Me.tbPrintPreview = New System.Windows.Forms.ToolBarButton()
        Me.tbSeparator2 = New System.Windows.Forms.ToolBarButton()
        Me.tbUndo = New System.Windows.Forms.ToolBarButton()
        Me.tbRedo = New System.Windows.Forms.ToolBarButton()
        Me.tbSeparator3 = New System.Windows.Forms.ToolBarButton()
        Me.tbCopy = New System.Windows.Forms.ToolBarButton()
        Me.tbPaste = New System.Windows.Forms.ToolBarButton()
        Me.tbSeparator4 = New System.Windows.Forms.ToolBarButton()
        Me.tbZoomIn = New System.Windows.Forms.ToolBarButton()
        Me.tbZoomOut = New System.Windows.Forms.ToolBarButton()
        Me.tbSeparator5 = New System.Windows.Forms.ToolBarButton()
        Me.tbAddText = New System.Windows.Forms.ToolBarButton()
        Me.tbAddImage = New System.Windows.Forms.ToolBarButton()
        Me.tbAddBarcode = New System.Windows.Forms.ToolBarButton()
        Me.tbAddBarcode_PDF417 = New System.Windows.Forms.ToolBarButton()
        Me.tbAddBarcode_Maxicode = New System.Windows.Forms.ToolBarButton()
        Me.tbAddBarcode_DataMatrix = New System.Windows.Forms.ToolBarButton()
        Me.tbAddBarcode_Aztec = New System.Windows.Forms.ToolBarButton()
        Me.tbAddBarcode_QRCode = New System.Windows.Forms.ToolBarButton()
        Me.tbADDBarCode_Databar = New System.Windows.Forms.ToolBarButton()
        Me.tbAddMicr = New System.Windows.Forms.ToolBarButton()
        Me.tbRFIDEncoding = New System.Windows.Forms.ToolBarButton()
        Me.tbAddLine = New System.Windows.Forms.ToolBarButton()
        Me.cmLines = New System.Windows.Forms.ContextMenu()
        Me.miHorizontalLine = New System.Windows.Forms.MenuItem()
        Me.miVerticalLine = New System.Windows.Forms.MenuItem()
        Me.tbAddShapeEllipse = New System.Windows.Forms.ToolBarButton()
        Me.tbAddShapeRectangle = New System.Windows.Forms.ToolBarButton()
        Me.tbSeparator6 = New System.Windows.Forms.ToolBarButton()
        Me.tbDelete = New System.Windows.Forms.ToolBarButton()
        Me.tbSeparator7 = New System.Windows.Forms.ToolBarButton()
        Me.tbDBRefresh = New System.Windows.Forms.ToolBarButton()
        Me.imglstToolBar1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.imglstAlignment_Rotation = New System.Windows.Forms.ImageList(Me.components)
        Me.tbLeftToolBar = New System.Windows.Forms.ToolBar()
        Me.tbAlignLefts = New System.Windows.Forms.ToolBarButton()
        Me.tbAlignCenters = New System.Windows.Forms.ToolBarButton()
        Me.tbAlignRights = New System.Windows.Forms.ToolBarButton()
        Me.tbAlignSeperator1 = New System.Windows.Forms.ToolBarButton()
        Me.tbAlignTops = New System.Windows.Forms.ToolBarButton()
        Me.tbAlignMiddles = New System.Windows.Forms.ToolBarButton()
        Me.tbAlignBottoms = New System.Windows.Forms.ToolBarButton()
        Me.tbAlignRotationSeperator1 = New System.Windows.Forms.ToolBarButton()
        Me.tbRotationRotateClockwise = New System.Windows.Forms.ToolBarButton()
        Me.tbRotationRotateCounterCLockwise = New System.Windows.Forms.ToolBarButton()
        Me.tbRotationSeperator1 = New System.Windows.Forms.ToolBarButton()
        Me.tbSpacingHorizontal = New System.Windows.Forms.ToolBarButton()
        Me.tbSpacingVertical = New System.Windows.Forms.ToolBarButton()
        Me.StatusBar1 = New System.Windows.Forms.StatusBar()
        Me.StatusBarPanel3 = New System.Windows.Forms.StatusBarPanel()
        Me.StatusBarPanel4 = New System.Windows.Forms.StatusBarPanel()
        Me.butClosePreview = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Ribbon1 = New System.Windows.Forms.Ribbon()
        Me.ribOrbMenuItemNew = New System.Windows.Forms.RibbonOrbMenuItem()
        Me.ribOrbMenuItemOpen = New System.Windows.Forms.RibbonOrbMenuItem()
        Me.ribOrbMenuItemSave = New System.Windows.Forms.RibbonOrbMenuItem()
        Me.RibbonSeparator5 = New System.Windows.Forms.RibbonSeparator()
        Me.ribOrbMenuItemSaveAs = New System.Windows.Forms.RibbonOrbMenuItem()
        Me.RibbonSeparator6 = New System.Windows.Forms.RibbonSeparator()
        Me.ribOrbMenuItemPrintDropDown = New System.Windows.Forms.RibbonOrbMenuItem()
        Me.ribOrbMenuItemPrint = New System.Windows.Forms.RibbonButton()
        Me.ribOrbMenuItemPrintPreview = New System.Windows.Forms.RibbonButton()
        Me.ribOrbMenuItemLabelLayoutDropDown = New System.Windows.Forms.RibbonOrbMenuItem()
        Me.ribOrbButExit = New System.Windows.Forms.RibbonOrbOptionButton()
        Me.ribOrbRecentItem1 = New System.Windows.Forms.RibbonOrbRecentItem()
        Me.ribOrbRecentItem2 = New System.Windows.Forms.RibbonOrbRecentItem()
        Me.ribOrbRecentItem3 = New System.Windows.Forms.RibbonOrbRecentItem()
        Me.ribOrbRecentItem4 = New System.Windows.Forms.RibbonOrbRecentItem()
        Me.ribOrbRecentItem5 = New System.Windows.Forms.RibbonOrbRecentItem()
        Me.ribOrbRecentItem6 = New System.Windows.Forms.RibbonOrbRecentItem()
        Me.ribOrbRecentItem7 = New System.Windows.Forms.RibbonOrbRecentItem()
        Me.ribOrbRecentItem8 = New System.Windows.Forms.RibbonOrbRecentItem()
        Me.ribOrbRecentItem9 = New System.Windows.Forms.RibbonOrbRecentItem()
        Me.ribOrbRecentItem10 = New System.Windows.Forms.RibbonOrbRecentItem()
        Me.ribButDropDownQuickAccess_New = New System.Windows.Forms.RibbonButton()
        Me.ribButDropDownQuickAccess_Open = New System.Windows.Forms.RibbonButton()
        Me.ribButDropDownQuickAccess_Save = New System.Windows.Forms.RibbonButton()
        Me.ribButDropDownQuickAccess_SaveAs = New System.Windows.Forms.RibbonButton()
        Me.ribButDropDownQuickAccess_Print = New System.Windows.Forms.RibbonButton()
        Me.ribButDropDownQuickAccess_PrintPreview = New System.Windows.Forms.RibbonButton()
        Me.ribButDropDownQuickAccess_Undo = New System.Windows.Forms.RibbonButton()
        Me.ribButDropDownQuickAccess_Redo = New System.Windows.Forms.RibbonButton()
        Me.ribButQuickAccessNew = New System.Windows.Forms.RibbonButton()
        Me.ribButQuickAccessOpen = New System.Windows.Forms.RibbonButton()
        Me.RibbonButton2 = New System.Windows.Forms.RibbonButton()
        Me.ribButQuickAccessSave = New System.Windows.Forms.RibbonButton()
        Me.ribButQuickAccessSaveAs = New System.Windows.Forms.RibbonButton()
        Me.ribButQuickAccessPrint = New System.Windows.Forms.RibbonButton()
        Me.ribButQuickAccessPrintPreview = New System.Windows.Forms.RibbonButton()
        Me.RibbonSeparator3 = New System.Windows.Forms.RibbonSeparator()
        Me.RibbonSeparator4 = New System.Windows.Forms.RibbonSeparator()
        Me.ribButQuickAccessUndo = New System.Windows.Forms.RibbonButton()
        Me.ribButQuickAccessRedo = New System.Windows.Forms.RibbonButton()
        Me.ribTabHome = New System.Windows.Forms.RibbonTab()
        Me.ribPanelClipboard = New System.Windows.Forms.RibbonPanel()
        Me.ribButPaste = New System.Windows.Forms.RibbonButton()
        Me.ribButCopy = New System.Windows.Forms.RibbonButton()
        Me.ribPanelZoom = New System.Windows.Forms.RibbonPanel()
        Me.ribButZoomIn = New System.Windows.Forms.RibbonButton()
        Me.ribButZoomOut = New System.Windows.Forms.RibbonButton()
        Me.ribPanelArrange = New System.Windows.Forms.RibbonPanel()
        Me.ribButListAlignment = New System.Windows.Forms.RibbonButtonList()
        Me.ribButAlignLeft = New System.Windows.Forms.RibbonButton()
        Me.ribButAlignMiddle = New System.Windows.Forms.RibbonButton()
        Me.ribButAlignRight = New System.Windows.Forms.RibbonButton()
        Me.ribButAlignTop = New System.Windows.Forms.RibbonButton()
        Me.ribButAlignCenter = New System.Windows.Forms.RibbonButton()
        Me.ribButAlignBottom = New System.Windows.Forms.RibbonButton()
        Me.ribButAlignLeft_dropdown = New System.Windows.Forms.RibbonButton()
        Me.ribButAlignMiddle_dropdown = New System.Windows.Forms.RibbonButton()
        Me.ribButAlignRight_dropdown = New System.Windows.Forms.RibbonButton()
        Me.ribButAlignTop_dropdown = New System.Windows.Forms.RibbonButton()
        Me.ribButAlignCenter_dropdown = New System.Windows.Forms.RibbonButton()
        Me.ribButAlignBottom_dropdown = New System.Windows.Forms.RibbonButton()
        Me.ribButAlignBoth_dropdown = New System.Windows.Forms.RibbonButton()
        Me.ribButListOrdering = New System.Windows.Forms.RibbonButtonList()
        Me.ribButBringForward = New System.Windows.Forms.RibbonButton()
        Me.ribButSendBackward = New System.Windows.Forms.RibbonButton()
        Me.ribButBringFront = New System.Windows.Forms.RibbonButton()
        Me.ribButSendBack = New System.Windows.Forms.RibbonButton()
        Me.ribButBringForward_dropdown = New System.Windows.Forms.RibbonButton()
        Me.ribButSendBackward_dropdown = New System.Windows.Forms.RibbonButton()
        Me.ribButBringFront_dropdown = New System.Windows.Forms.RibbonButton()
        Me.ribButSendBack_dropdown = New System.Windows.Forms.RibbonButton()
        Me.ribButSpacingHorizontal = New System.Windows.Forms.RibbonButton()
        Me.ribButSpacingVertically = New System.Windows.Forms.RibbonButton()
        Me.RibbonSeparator7 = New System.Windows.Forms.RibbonSeparator()
        Me.ribButSelectAll = New System.Windows.Forms.RibbonButton()
        Me.ribPanelRotate = New System.Windows.Forms.RibbonPanel()
        Me.ribButRotateRight = New System.Windows.Forms.RibbonButton()
        Me.ribButRotateLeft = New System.Windows.Forms.RibbonButton()
        Me.ribPanelInsert = New System.Windows.Forms.RibbonPanel()
        Me.ribButInsertText = New System.Windows.Forms.RibbonButton()
        Me.ribButInsertImage = New System.Windows.Forms.RibbonButton()
        Me.ribButInsertBarcode = New System.Windows.Forms.RibbonButton()
        Me.ribButInsertPDF417Barcode = New System.Windows.Forms.RibbonButton()
        Me.ribButInsertMaxicodeBarcode = New System.Windows.Forms.RibbonButton()
        Me.ribButInsertDatamatrixBarcode = New System.Windows.Forms.RibbonButton()
        Me.ribButInsertAztecBarcode = New System.Windows.Forms.RibbonButton()
        Me.ribButInsertQRCodeBarcode = New System.Windows.Forms.RibbonButton()
        Me.ribButInsertRSSBarcode = New System.Windows.Forms.RibbonButton()
        Me.ribButInsertMICR = New System.Windows.Forms.RibbonButton()
        Me.ribButInsertLine = New System.Windows.Forms.RibbonButton()
        Me.ribButInsertLineVertical = New System.Windows.Forms.RibbonButton()
        Me.ribButInsertLineHorizontal = New System.Windows.Forms.RibbonButton()
        Me.ribButInsertEllipse = New System.Windows.Forms.RibbonButton()
        Me.ribButInsertRectangle = New System.Windows.Forms.RibbonButton()
        Me.ribPanelProperties = New System.Windows.Forms.RibbonPanel()
        Me.ribButUndo = New System.Windows.Forms.RibbonButton()
        Me.ribButRedo = New System.Windows.Forms.RibbonButton()
        Me.ribButProperties = New System.Windows.Forms.RibbonButton()
        Me.ribPanelDelete = New System.Windows.Forms.RibbonPanel()
        Me.ribButDelete = New System.Windows.Forms.RibbonButton()
        Me.ribTabView = New System.Windows.Forms.RibbonTab()
        Me.ribPanelZoom2 = New System.Windows.Forms.RibbonPanel()
        Me.ribButZoomIn2 = New System.Windows.Forms.RibbonButton()
        Me.ribButZoomOut2 = New System.Windows.Forms.RibbonButton()
        Me.ribPanelMeasurement = New System.Windows.Forms.RibbonPanel()
        Me.ribButMeasureInches = New System.Windows.Forms.RibbonButton()
        Me.ribButMeasureCM = New System.Windows.Forms.RibbonButton()
        Me.RibbonSeparator2 = New System.Windows.Forms.RibbonSeparator()
        Me.ribCbShowGridLines = New System.Windows.Forms.RibbonCheckBox()
        Me.ribPanelAdvancedView = New System.Windows.Forms.RibbonPanel()
        Me.ribButClassicView = New System.Windows.Forms.RibbonButton()
        Me.ribCbThemeBlack = New System.Windows.Forms.RibbonCheckBox()
        Me.ribCbThemeBlue = New System.Windows.Forms.RibbonCheckBox()
        Me.ribTabTools = New System.Windows.Forms.RibbonTab()
        Me.ribPanelDatasets = New System.Windows.Forms.RibbonPanel()
        Me.ribButDataSetsCreate = New System.Windows.Forms.RibbonButton()
        Me.ribButDataSetsEdit = New System.Windows.Forms.RibbonButton()
        Me.ribButDataSetsLink = New System.Windows.Forms.RibbonButton()
        Me.ribButDataSetsManage = New System.Windows.Forms.RibbonButton()
        Me.ribButDataSetsSync = New System.Windows.Forms.RibbonButton()
        Me.ribPanelAdvancedTools = New System.Windows.Forms.RibbonPanel()
        Me.ribButAdvancedToolsExportLabel = New System.Windows.Forms.RibbonButton()
        Me.ribButAdvancedToolsConfigurePrinter = New System.Windows.Forms.RibbonButton()
        Me.ribButAdvancedToolsRenderingOptions = New System.Windows.Forms.RibbonButton()
        Me.ribTabWindow = New System.Windows.Forms.RibbonTab()
        Me.ribPanelWindowArrangement = New System.Windows.Forms.RibbonPanel()
        Me.ribButWindowTileHorizontally = New System.Windows.Forms.RibbonButton()
        Me.ribButWindowTileVertically = New System.Windows.Forms.RibbonButton()
        Me.ribButWindowCascade = New System.Windows.Forms.RibbonButton()
        Me.ribPannelWindowOpenDocs = New System.Windows.Forms.RibbonPanel()
        Me.ribWindowcmboDocuments = New System.Windows.Forms.RibbonComboBox()
        Me.ribTabHelp = New System.Windows.Forms.RibbonTab()
        Me.RibbonPanel2 = New System.Windows.Forms.RibbonPanel()
        Me.ribButHelpManual = New System.Windows.Forms.RibbonButton()
        Me.ribButHelpOnline = New System.Windows.Forms.RibbonButton()
        Me.ribPanelHelpReporting = New System.Windows.Forms.RibbonPanel()
        Me.ribButHelpReportBug = New System.Windows.Forms.RibbonButton()
        Me.ribButHelpRequestFeature = New System.Windows.Forms.RibbonButton()
        Me.ribPanelHelpExtras = New System.Windows.Forms.RibbonPanel()
        Me.ribButHelpOrder = New System.Windows.Forms.RibbonButton()
        Me.ribButHelpAbout = New System.Windows.Forms.RibbonButton()
        Me.RibbonCheckBox2 = New System.Windows.Forms.RibbonCheckBox()
        Me.RibbonTab1 = New System.Windows.Forms.RibbonTab()
        Me.RibbonSeparator1 = New System.Windows.Forms.RibbonSeparator()
        Me.RibbonOrbMenuItem1 = New System.Windows.Forms.RibbonOrbMenuItem()
        Me.RibbonOrbMenuItem2 = New System.Windows.Forms.RibbonOrbMenuItem()
        Me.RibbonOrbOptionButton1 = New System.Windows.Forms.RibbonOrbOptionButton()
        CType(Me.StatusBarPanel3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miFile, Me.miEdit, Me.miView, Me.miTools, Me.miWindow, Me.miHelp})
        '
        'miFile
        '
        Me.miFile.Index = 0
        Me.miFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miFileNew, Me.miFileOpen, Me.miFileSeperator1, Me.miFileSave, Me.miFileSaveAs, Me.miFileClose, Me.miFileSeperator2, Me.miFileLabelStockProperties, Me.miFilePrinterSelection, Me.miFilePrintPreview, Me.miFilePrint, Me.miFileSeperator3, Me.miFileRecentFiles, Me.miFileSeperator4, Me.miFileExit})
        Me.miFile.Text = "&File"
        '
        'miFileNew
        '
        Me.miFileNew.Index = 0
        Me.miFileNew.Text = "&New"
        '
        'miFileOpen
        '
        Me.miFileOpen.Index = 1
        Me.miFileOpen.Text = "&Open"
        '
        'miFileSeperator1
        '
        Me.miFileSeperator1.Index = 2
        Me.miFileSeperator1.Text = "-"
        '
        'miFileSave
        '
        Me.miFileSave.Index = 3
        Me.miFileSave.Text = "&Save"
        '
        'miFileSaveAs
        '
        Me.miFileSaveAs.Index = 4
        Me.miFileSaveAs.Text = "Save &As"
        '
        'miFileClose
        '
        Me.miFileClose.Index = 5
        Me.miFileClose.Text = "&Close"
        '
        'miFileSeperator2
        '
        Me.miFileSeperator2.Index = 6
        Me.miFileSeperator2.Text = "-"
        '
        'miFileLabelStockProperties
        '
        Me.miFileLabelStockProperties.Index = 7
        Me.miFileLabelStockProperties.Text = "Label Stock Properties"
        '
        'miFilePrinterSelection
        '
        Me.miFilePrinterSelection.Index = 8
        Me.miFilePrinterSelection.Text = "Printer Selection"
        '
        'miFilePrintPreview
        '
        Me.miFilePrintPreview.Index = 9
        Me.miFilePrintPreview.Text = "Print Pre&view"
        '
        'miFilePrint
        '
        Me.miFilePrint.Index = 10
        Me.miFilePrint.Text = "&Print"
        '
        'miFileSeperator3
        '
        Me.miFileSeperator3.Index = 11
        Me.miFileSeperator3.Text = "-"
        '
        'miFileRecentFiles
        '
        Me.miFileRecentFiles.Index = 12
        Me.miFileRecentFiles.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miFileRecentFiles1, Me.miFileRecentFiles2, Me.miFileRecentFiles3, Me.miFileRecentFiles4, Me.miFileRecentFiles5, Me.miFileRecentFiles6, Me.miFileRecentFiles7, Me.miFileRecentFiles8, Me.miFileRecentFiles9, Me.miFileRecentFiles10})
        Me.miFileRecentFiles.Text = "Recent Files"
        '
        'miFileRecentFiles1
        '
        Me.miFileRecentFiles1.Index = 0
        Me.miFileRecentFiles1.Text = "1"
        '
        'miFileRecentFiles2
        '
        Me.miFileRecentFiles2.Index = 1
        Me.miFileRecentFiles2.Text = "2"
        '
        'miFileRecentFiles3
        '
        Me.miFileRecentFiles3.Index = 2
        Me.miFileRecentFiles3.Text = "3"
        '
        'miFileRecentFiles4
        '
        Me.miFileRecentFiles4.Index = 3
        Me.miFileRecentFiles4.Text = "4"
        '
        'miFileRecentFiles5
        '
        Me.miFileRecentFiles5.Index = 4
        Me.miFileRecentFiles5.Text = "5"
        '
        'miFileRecentFiles6
        '
        Me.miFileRecentFiles6.Index = 5
        Me.miFileRecentFiles6.Text = "6"
        '
        'miFileRecentFiles7
        '
        Me.miFileRecentFiles7.Index = 6
        Me.miFileRecentFiles7.Text = "7"
        '
        'miFileRecentFiles8
        '
        Me.miFileRecentFiles8.Index = 7
        Me.miFileRecentFiles8.Text = "8"
        '
        'miFileRecentFiles9
        '
        Me.miFileRecentFiles9.Index = 8
        Me.miFileRecentFiles9.Text = "9"
        '
        'miFileRecentFiles10
        '
        Me.miFileRecentFiles10.Index = 9
        Me.miFileRecentFiles10.Text = "10"
        '
        'miFileSeperator4
        '
        Me.miFileSeperator4.Index = 13
        Me.miFileSeperator4.Text = "-"
        '
        'miFileExit
        '
        Me.miFileExit.Index = 14
        Me.miFileExit.Text = "E&xit"
        '
        'miEdit
        '
        Me.miEdit.Index = 1
        Me.miEdit.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miEditUndo, Me.miEditRedo, Me.miEditSeperator1, Me.miEditCopy, Me.miEditPaste, Me.miEditSeperator2, Me.miEditAddItem, Me.miEditRFIDEncoding, Me.miEditSeperator3, Me.miEditRotate, Me.miEditOrder, Me.miEditAlign, Me.miEditSpacing, Me.miEditSeperator4, Me.miEditSelectAll, Me.miEditDelete, Me.miEditSeperator5, Me.miEditProperties})
        Me.miEdit.Text = "&Edit"
        '
        'miEditUndo
        '
        Me.miEditUndo.Index = 0
        Me.miEditUndo.Text = "Undo"
        '
        'miEditRedo
        '
        Me.miEditRedo.Index = 1
        Me.miEditRedo.Text = "Redo"
        '
        'miEditSeperator1
        '
        Me.miEditSeperator1.Index = 2
        Me.miEditSeperator1.Text = "-"
        '
        'miEditCopy
        '
        Me.miEditCopy.Index = 3
        Me.miEditCopy.Text = "Copy"
        '
        'miEditPaste
        '
        Me.miEditPaste.Index = 4
        Me.miEditPaste.Text = "Paste"
        '
        'miEditSeperator2
        '
        Me.miEditSeperator2.Index = 5
        Me.miEditSeperator2.Text = "-"
        '
        'miEditAddItem
        '
        Me.miEditAddItem.Index = 6
        Me.miEditAddItem.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miEditAddItemText, Me.miEditAddItemImage, Me.miEditAddItemBarcode, Me.miEditAddItemShape, Me.miEditAddItemLine, Me.miEditAddItemMICR, Me.miEditAddItemRFID})
        Me.miEditAddItem.Text = "Add Item"
        '
        'miEditAddItemText
        '
        Me.miEditAddItemText.Index = 0
        Me.miEditAddItemText.Text = "Text"
        '
        'miEditAddItemImage
        '
        Me.miEditAddItemImage.Index = 1
        Me.miEditAddItemImage.Text = "Image"
        '
        'miEditAddItemBarcode
        '
        Me.miEditAddItemBarcode.Index = 2
        Me.miEditAddItemBarcode.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miEditAddItemBarcodeAztec, Me.miEditAddItemBarcodeRSS, Me.miEditAddItemBarcodeDataMatrix, Me.miEditAddItemBarcodeLinear, Me.miEditAddItemBarcodeMaxicode, Me.miEditAddItemBarcodePDF417, Me.miEditAddItemBarcodeQRCode})
        Me.miEditAddItemBarcode.Text = "Barcode"
        '
        'miEditAddItemBarcodeAztec
        '
        Me.miEditAddItemBarcodeAztec.Index = 0
        Me.miEditAddItemBarcodeAztec.Text = "Aztec"
        '
        'miEditAddItemBarcodeRSS
        '
        Me.miEditAddItemBarcodeRSS.Index = 1
        Me.miEditAddItemBarcodeRSS.Text = "DataBar"
        '
        'miEditAddItemBarcodeDataMatrix
        '
        Me.miEditAddItemBarcodeDataMatrix.Index = 2
        Me.miEditAddItemBarcodeDataMatrix.Text = "DataMatrix"
        '
        'miEditAddItemBarcodeLinear
        '
        Me.miEditAddItemBarcodeLinear.Index = 3
        Me.miEditAddItemBarcodeLinear.Text = "Linear"
        '
        'miEditAddItemBarcodeMaxicode
        '
        Me.miEditAddItemBarcodeMaxicode.Index = 4
        Me.miEditAddItemBarcodeMaxicode.Text = "Maxicode"
        '
        'miEditAddItemBarcodePDF417
        '
        Me.miEditAddItemBarcodePDF417.Index = 5
        Me.miEditAddItemBarcodePDF417.Text = "PDF417"
        '
        'miEditAddItemBarcodeQRCode
        '
        Me.miEditAddItemBarcodeQRCode.Index = 6
        Me.miEditAddItemBarcodeQRCode.Text = "QRCode"
        '
        'miEditAddItemShape
        '
        Me.miEditAddItemShape.Index = 3
        Me.miEditAddItemShape.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miEditAddItemShapeEllipse, Me.miEditAddItemShapeRectangle})
        Me.miEditAddItemShape.Text = "Shape"
        '
        'miEditAddItemShapeEllipse
        '
        Me.miEditAddItemShapeEllipse.Index = 0
        Me.miEditAddItemShapeEllipse.Text = "Ellipse"
        '
        'miEditAddItemShapeRectangle
        '
        Me.miEditAddItemShapeRectangle.Index = 1
        Me.miEditAddItemShapeRectangle.Text = "Rectangle"
        '
        'miEditAddItemLine
        '
        Me.miEditAddItemLine.Index = 4
        Me.miEditAddItemLine.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miEditAddItemLineHorizontal, Me.miEditAddItemLineVertical, Me.miEditAddItemLineDiagonal})
        Me.miEditAddItemLine.Text = "Line"
        '
        'miEditAddItemLineHorizontal
        '
        Me.miEditAddItemLineHorizontal.Index = 0
        Me.miEditAddItemLineHorizontal.Text = "Horizontal"
        '
        'miEditAddItemLineVertical
        '
        Me.miEditAddItemLineVertical.Index = 1
        Me.miEditAddItemLineVertical.Text = "Vertical"
        '
        'miEditAddItemLineDiagonal
        '
        Me.miEditAddItemLineDiagonal.Index = 2
        Me.miEditAddItemLineDiagonal.Text = "Diagonal"
        '
        'miEditAddItemMICR
        '
        Me.miEditAddItemMICR.Index = 5
        Me.miEditAddItemMICR.Text = "MICR"
        '
        'miEditAddItemRFID
        '
        Me.miEditAddItemRFID.Index = 6
        Me.miEditAddItemRFID.Text = "RFID"
        '
        'miEditRFIDEncoding
        '
        Me.miEditRFIDEncoding.Index = 7
        Me.miEditRFIDEncoding.Text = "RFID Encoding"
        '
        'miEditSeperator3
        '
        Me.miEditSeperator3.Index = 8
        Me.miEditSeperator3.Text = "-"
        '
        'miEditRotate
        '
        Me.miEditRotate.Index = 9
        Me.miEditRotate.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miEditRotateFlip, Me.miEditRotateClockwise, Me.miEditRotateCounterClockwise})
        Me.miEditRotate.Text = "Rotate"
        '
        'miEditRotateFlip
        '
        Me.miEditRotateFlip.Index = 0
        Me.miEditRotateFlip.Text = "180°"
        '
        'miEditRotateClockwise
        '
        Me.miEditRotateClockwise.Index = 1
        Me.miEditRotateClockwise.Text = "Clockwise 90°"
        '
        'miEditRotateCounterClockwise
        '
        Me.miEditRotateCounterClockwise.Index = 2
        Me.miEditRotateCounterClockwise.Text = "Counterclockwise 90°"
        '
        'miEditOrder
        '
        Me.miEditOrder.Index = 10
        Me.miEditOrder.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miOrderBringFront, Me.miEditOrderSendBack})
        Me.miEditOrder.Text = "Order"
        '
        'miOrderBringFront
        '
        Me.miOrderBringFront.Index = 0
        Me.miOrderBringFront.Text = "Bring to Front"
        '
        'miEditOrderSendBack
        '
        Me.miEditOrderSendBack.Index = 1
        Me.miEditOrderSendBack.Text = "Send to Back"
        '
        'miEditAlign
        '
        Me.miEditAlign.Index = 11
        Me.miEditAlign.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miEditAlignHorizontal, Me.miEditAlignVertical, Me.miEditAlignCenter})
        Me.miEditAlign.Text = "Align"
        '
        'miEditAlignHorizontal
        '
        Me.miEditAlignHorizontal.Index = 0
        Me.miEditAlignHorizontal.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miEditAlignHorizontalTop, Me.miEditAlignHorizontalMiddle, Me.miEditAlignHorizontalBottom})
        Me.miEditAlignHorizontal.Text = "Horizontal"
        '
        'miEditAlignHorizontalTop
        '
        Me.miEditAlignHorizontalTop.Index = 0
        Me.miEditAlignHorizontalTop.Text = "Top"
        '
        'miEditAlignHorizontalMiddle
        '
        Me.miEditAlignHorizontalMiddle.Index = 1
        Me.miEditAlignHorizontalMiddle.Text = "Middle"
        '
        'miEditAlignHorizontalBottom
        '
        Me.miEditAlignHorizontalBottom.Index = 2
        Me.miEditAlignHorizontalBottom.Text = "Bottom"
        '
        'miEditAlignVertical
        '
        Me.miEditAlignVertical.Index = 1
        Me.miEditAlignVertical.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miEditAlignVerticalLeft, Me.miEditAlignVerticalMiddle, Me.miEditAlignVerticalRight})
        Me.miEditAlignVertical.Text = "Vertical"
        '
        'miEditAlignVerticalLeft
        '
        Me.miEditAlignVerticalLeft.Index = 0
        Me.miEditAlignVerticalLeft.Text = "Left"
        '
        'miEditAlignVerticalMiddle
        '
        Me.miEditAlignVerticalMiddle.Index = 1
        Me.miEditAlignVerticalMiddle.Text = "Middle"
        '
        'miEditAlignVerticalRight
        '
        Me.miEditAlignVerticalRight.Index = 2
        Me.miEditAlignVerticalRight.Text = "Right"
        '
        'miEditAlignCenter
        '
        Me.miEditAlignCenter.Index = 2
        Me.miEditAlignCenter.Text = "Center"
        '
        'miEditSpacing
        '
        Me.miEditSpacing.Index = 12
        Me.miEditSpacing.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miEditSpacingHorizontal, Me.miEditSpacingVertical})
        Me.miEditSpacing.Text = "Spacing"
        '
        'miEditSpacingHorizontal
        '
        Me.miEditSpacingHorizontal.Index = 0
        Me.miEditSpacingHorizontal.Text = "Horizontal"
        '
        'miEditSpacingVertical
        '
        Me.miEditSpacingVertical.Index = 1
        Me.miEditSpacingVertical.Text = "Vertical"
        '
        'miEditSeperator4
        '
        Me.miEditSeperator4.Index = 13
        Me.miEditSeperator4.Text = "-"
        '
        'miEditSelectAll
        '
        Me.miEditSelectAll.Index = 14
        Me.miEditSelectAll.Text = "Select All"
        '
        'miEditDelete
        '
        Me.miEditDelete.Index = 15
        Me.miEditDelete.Text = "&Delete"
        '
        'miEditSeperator5
        '
        Me.miEditSeperator5.Index = 16
        Me.miEditSeperator5.Text = "-"
        '
        'miEditProperties
        '
        Me.miEditProperties.Index = 17
        Me.miEditProperties.Text = "Properties"
        '
        'miView
        '
        Me.miView.Index = 2
        Me.miView.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miViewZoomIn, Me.miViewZoomOut, Me.MenuItem1, Me.miViewUnitsInInches, Me.miViewUnitsInCentimeters, Me.MenuItem2, Me.miViewShowGridLines, Me.MenuItem3, Me.miViewThemeChange})
        Me.miView.Text = "&View"
        '
        'miViewZoomIn
        '
        Me.miViewZoomIn.Index = 0
        Me.miViewZoomIn.Text = "Zoom &In"
        '
        'miViewZoomOut
        '
        Me.miViewZoomOut.Index = 1
        Me.miViewZoomOut.Text = "Zoom &Out"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 2
        Me.MenuItem1.Text = "-"
        '
        'miViewUnitsInInches
        '
        Me.miViewUnitsInInches.Checked = True
        Me.miViewUnitsInInches.Index = 3
        Me.miViewUnitsInInches.RadioCheck = True
        Me.miViewUnitsInInches.Text = "Units in Inches "
        '
        'miViewUnitsInCentimeters
        '
        Me.miViewUnitsInCentimeters.Index = 4
        Me.miViewUnitsInCentimeters.RadioCheck = True
        Me.miViewUnitsInCentimeters.Text = "Units in Centimeters"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 5
        Me.MenuItem2.Text = "-"
        '
        'miViewShowGridLines
        '
        Me.miViewShowGridLines.Checked = True
        Me.miViewShowGridLines.Index = 6
        Me.miViewShowGridLines.RadioCheck = True
        Me.miViewShowGridLines.Text = "Show Gridlines"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 7
        Me.MenuItem3.Text = "-"
        '
        'miViewThemeChange
        '
        Me.miViewThemeChange.Index = 8
        Me.miViewThemeChange.Text = "Turn Off Classic View"
        '
        'miTools
        '
        Me.miTools.Index = 3
        Me.miTools.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miToolsExportLabel, Me.miToolsDataSets, Me.miToolsConfigurePrinter, Me.miToolsRemoveRFID, Me.miToolsSeperatePrintJobsByLabel, Me.miToolsRFIDToEasyCoder, Me.miToolsAdvancedRenderingOptions})
        Me.miTools.Text = "&Tools"
        '
        'miToolsExportLabel
        '
        Me.miToolsExportLabel.Index = 0
        Me.miToolsExportLabel.Text = "Export Label"
        '
        'miToolsDataSets
        '
        Me.miToolsDataSets.Index = 1
        Me.miToolsDataSets.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miToolsDataSetsCreateExternalData, Me.miToolsDataSetsEditDataSet, Me.miToolsDataSetsLinkExternalData, Me.miToolsDataSetsManageDataSets})
        Me.miToolsDataSets.Text = "Data Sets"
        '
        'miToolsDataSetsCreateExternalData
        '
        Me.miToolsDataSetsCreateExternalData.Index = 0
        Me.miToolsDataSetsCreateExternalData.Text = "Create Data Set, Edit Data Set"
        '
        'miToolsDataSetsEditDataSet
        '
        Me.miToolsDataSetsEditDataSet.Index = 1
        Me.miToolsDataSetsEditDataSet.Text = "Edit Data Set"
        '
        'miToolsDataSetsLinkExternalData
        '
        Me.miToolsDataSetsLinkExternalData.Index = 2
        Me.miToolsDataSetsLinkExternalData.Text = "Link External Data"
        '
        'miToolsDataSetsManageDataSets
        '
        Me.miToolsDataSetsManageDataSets.Index = 3
        Me.miToolsDataSetsManageDataSets.Text = "Manage Data Sets"
        '
        'miToolsConfigurePrinter
        '
        Me.miToolsConfigurePrinter.Index = 2
        Me.miToolsConfigurePrinter.Text = "Configure Printer"
        '
        'miToolsRemoveRFID
        '
        Me.miToolsRemoveRFID.Index = 3
        Me.miToolsRemoveRFID.Text = "Remove RFID"
        Me.miToolsRemoveRFID.Visible = False
        '
        'miToolsSeperatePrintJobsByLabel
        '
        Me.miToolsSeperatePrintJobsByLabel.Checked = True
        Me.miToolsSeperatePrintJobsByLabel.Index = 4
        Me.miToolsSeperatePrintJobsByLabel.Text = "Seperate print jobs by label"
        Me.miToolsSeperatePrintJobsByLabel.Visible = False
        '
        'miToolsRFIDToEasyCoder
        '
        Me.miToolsRFIDToEasyCoder.Index = 5
        Me.miToolsRFIDToEasyCoder.Text = "Debug RFID to EasyCoder"
        '
        'miToolsAdvancedRenderingOptions
        '
        Me.miToolsAdvancedRenderingOptions.Index = 6
        Me.miToolsAdvancedRenderingOptions.Text = "Advanced Rendering Options"
        '
        'miWindow
        '
        Me.miWindow.Index = 4
        Me.miWindow.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miWindowTileHoritonally, Me.miWindowTileVertically, Me.miWindowCascade})
        Me.miWindow.Text = "&Window"
        '
        'miWindowTileHoritonally
        '
        Me.miWindowTileHoritonally.Index = 0
        Me.miWindowTileHoritonally.Text = "Tile Horizontally"
        '
        'miWindowTileVertically
        '
        Me.miWindowTileVertically.Index = 1
        Me.miWindowTileVertically.Text = "Tile Vertically"
        '
        'miWindowCascade
        '
        Me.miWindowCascade.Index = 2
        Me.miWindowCascade.Text = "Cascade"
        '
        'miHelp
        '
        Me.miHelp.Index = 5
        Me.miHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miHelpPrintableUserManual, Me.miHelpOrderCopies, Me.miHelpOnlineHelp, Me.miHelpSeperator1, Me.miHelpReportABug, Me.miHelpRequestAFeature, Me.miHelpSeperator2, Me.miHelpAbout})
        Me.miHelp.Text = "&Help"
        '
        'miHelpPrintableUserManual
        '
        Me.miHelpPrintableUserManual.Index = 0
        Me.miHelpPrintableUserManual.Text = "User Manual and Tutorial"
        '
        'miHelpOrderCopies
        '
        Me.miHelpOrderCopies.Index = 1
        Me.miHelpOrderCopies.Text = "&Order Additional Copies"
        '
        'miHelpOnlineHelp
        '
        Me.miHelpOnlineHelp.Index = 2
        Me.miHelpOnlineHelp.Text = "Online &Technical Support"
        '
        'miHelpSeperator1
        '
        Me.miHelpSeperator1.Index = 3
        Me.miHelpSeperator1.Text = "-"
        '
        'miHelpReportABug
        '
        Me.miHelpReportABug.Index = 4
        Me.miHelpReportABug.Text = "Report a bug"
        '
        'miHelpRequestAFeature
        '
        Me.miHelpRequestAFeature.Index = 5
        Me.miHelpRequestAFeature.Text = "Request a feature"
        '
        'miHelpSeperator2
        '
        Me.miHelpSeperator2.Index = 6
        Me.miHelpSeperator2.Text = "-"
        '
        'miHelpAbout
        '
        Me.miHelpAbout.Index = 7
        Me.miHelpAbout.Text = "&About"
        '
        'tbTopToolBar
        '
        Me.tbTopToolBar.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.tbTopToolBar.AutoSize = False
        Me.tbTopToolBar.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.tbTopToolBar.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbNew, Me.tbbOpen, Me.tbSave, Me.tbbSeparator1, Me.tbPrint, Me.tbPrintPreview, Me.tbSeparator2, Me.tbUndo, Me.tbRedo, Me.tbSeparator3, Me.tbCopy, Me.tbPaste, Me.tbSeparator4, Me.tbZoomIn, Me.tbZoomOut, Me.tbSeparator5, Me.tbAddText, Me.tbAddImage, Me.tbAddBarcode, Me.tbAddBarcode_PDF417, Me.tbAddBarcode_Maxicode, Me.tbAddBarcode_DataMatrix, Me.tbAddBarcode_Aztec, Me.tbAddBarcode_QRCode, Me.tbADDBarCode_Databar, Me.tbAddMicr, Me.tbRFIDEncoding, Me.tbAddLine, Me.tbAddShapeEllipse, Me.tbAddShapeRectangle, Me.tbSeparator6, Me.tbDelete, Me.tbSeparator7, Me.tbDBRefresh})
        Me.tbTopToolBar.ButtonSize = New System.Drawing.Size(32, 32)
        Me.tbTopToolBar.Divider = False
        Me.tbTopToolBar.DropDownArrows = True
        Me.tbTopToolBar.ImageList = Me.imglstToolBar1
        Me.tbTopToolBar.Location = New System.Drawing.Point(0, 0)
        Me.tbTopToolBar.Name = "tbTopToolBar"
        Me.tbTopToolBar.ShowToolTips = True
        Me.tbTopToolBar.Size = New System.Drawing.Size(1093, 35)
        Me.tbTopToolBar.TabIndex = 1
        '
        'tbbNew
        '
        Me.tbbNew.ImageIndex = 0
        Me.tbbNew.Name = "tbbNew"
        Me.tbbNew.ToolTipText = "New"
        '
        'tbbOpen
        '
        Me.tbbOpen.ImageIndex = 1
        Me.tbbOpen.Name = "tbbOpen"
        Me.tbbOpen.ToolTipText = "Open"
        '
        'tbSave
        '
        Me.tbSave.ImageIndex = 2
        Me.tbSave.Name = "tbSave"
        Me.tbSave.ToolTipText = "Save"
        '
        'tbbSeparator1
        '
        Me.tbbSeparator1.Name = "tbbSeparator1"
        Me.tbbSeparator1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbPrint
        '
        Me.tbPrint.ImageIndex = 3
        Me.tbPrint.Name = "tbPrint"
        Me.tbPrint.ToolTipText = "Print"
        '
        'tbPrintPreview
        '
        Me.tbPrintPreview.ImageIndex = 4
        Me.tbPrintPreview.Name = "tbPrintPreview"
        Me.tbPrintPreview.ToolTipText = "Print Preview"
        '
        'tbSeparator2
        '
        Me.tbSeparator2.Name = "tbSeparator2"
        Me.tbSeparator2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbUndo
        '
        Me.tbUndo.ImageIndex = 5
        Me.tbUndo.Name = "tbUndo"
        Me.tbUndo.ToolTipText = "Undo"
        '
        'tbRedo
        '
        Me.tbRedo.ImageIndex = 6
        Me.tbRedo.Name = "tbRedo"
        Me.tbRedo.ToolTipText = "Redo"
        '
        'tbSeparator3
        '
        Me.tbSeparator3.Name = "tbSeparator3"
        Me.tbSeparator3.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbCopy
        '
        Me.tbCopy.ImageIndex = 7
        Me.tbCopy.Name = "tbCopy"
        Me.tbCopy.ToolTipText = "Copy"
        '
        'tbPaste
        '
        Me.tbPaste.ImageIndex = 8
        Me.tbPaste.Name = "tbPaste"
        Me.tbPaste.ToolTipText = "Paste"
        '
        'tbSeparator4
        '
        Me.tbSeparator4.Name = "tbSeparator4"
        Me.tbSeparator4.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbZoomIn
        '
        Me.tbZoomIn.ImageIndex = 9
        Me.tbZoomIn.Name = "tbZoomIn"
        Me.tbZoomIn.ToolTipText = "Zoom In"
        '
        'tbZoomOut
        '
        Me.tbZoomOut.ImageIndex = 10
        Me.tbZoomOut.Name = "tbZoomOut"
        Me.tbZoomOut.ToolTipText = "Zoom Out"
        '
        'tbSeparator5
        '
        Me.tbSeparator5.Name = "tbSeparator5"
        Me.tbSeparator5.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbAddText
        '
        Me.tbAddText.ImageIndex = 11
        Me.tbAddText.Name = "tbAddText"
        Me.tbAddText.ToolTipText = "Add Text"
        '
        'tbAddImage
        '
        Me.tbAddImage.ImageIndex = 12
        Me.tbAddImage.Name = "tbAddImage"
        Me.tbAddImage.ToolTipText = "Add Image"
        '
        'tbAddBarcode
        '
        Me.tbAddBarcode.ImageIndex = 13
        Me.tbAddBarcode.Name = "tbAddBarcode"
        Me.tbAddBarcode.ToolTipText = "Add Linear Barcode"
        '
        'tbAddBarcode_PDF417
        '
        Me.tbAddBarcode_PDF417.ImageIndex = 14
        Me.tbAddBarcode_PDF417.Name = "tbAddBarcode_PDF417"
        Me.tbAddBarcode_PDF417.ToolTipText = "Add PDF417 Barcode"
        '
        'tbAddBarcode_Maxicode
        '
        Me.tbAddBarcode_Maxicode.ImageIndex = 15
        Me.tbAddBarcode_Maxicode.Name = "tbAddBarcode_Maxicode"
        Me.tbAddBarcode_Maxicode.ToolTipText = "Add Maxicode Barcode"
        '
        'tbAddBarcode_DataMatrix
        '
        Me.tbAddBarcode_DataMatrix.ImageIndex = 16
        Me.tbAddBarcode_DataMatrix.Name = "tbAddBarcode_DataMatrix"
        Me.tbAddBarcode_DataMatrix.ToolTipText = "Add DataMatrix Barcode"
        '
        'tbAddBarcode_Aztec
        '
        Me.tbAddBarcode_Aztec.ImageIndex = 17
        Me.tbAddBarcode_Aztec.Name = "tbAddBarcode_Aztec"
        Me.tbAddBarcode_Aztec.ToolTipText = "Add Aztec Barcode"
        '
        'tbAddBarcode_QRCode
        '
        Me.tbAddBarcode_QRCode.ImageIndex = 18
        Me.tbAddBarcode_QRCode.Name = "tbAddBarcode_QRCode"
        Me.tbAddBarcode_QRCode.ToolTipText = "Add QRCode Barcode"
        '
        'tbADDBarCode_Databar
        '
        Me.tbADDBarCode_Databar.ImageIndex = 19
        Me.tbADDBarCode_Databar.Name = "tbADDBarCode_Databar"
        Me.tbADDBarCode_Databar.ToolTipText = "Add GS1 DataBar Barcode"
        '
        'tbAddMicr
        '
        Me.tbAddMicr.ImageIndex = 20
        Me.tbAddMicr.Name = "tbAddMicr"
        Me.tbAddMicr.ToolTipText = "Add MICR"
        '
        'tbRFIDEncoding
        '
        Me.tbRFIDEncoding.ImageIndex = 21
        Me.tbRFIDEncoding.Name = "tbRFIDEncoding"
        Me.tbRFIDEncoding.ToolTipText = "RFID Encoding"
        '
        'tbAddLine
        '
        Me.tbAddLine.DropDownMenu = Me.cmLines
        Me.tbAddLine.ImageIndex = 22
        Me.tbAddLine.Name = "tbAddLine"
        Me.tbAddLine.Style = System.Windows.Forms.ToolBarButtonStyle.DropDownButton
        Me.tbAddLine.ToolTipText = "Add Line"
        '
        'cmLines
        '
        Me.cmLines.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miHorizontalLine, Me.miVerticalLine})
        '
        'miHorizontalLine
        '
        Me.miHorizontalLine.Index = 0
        Me.miHorizontalLine.Text = "Horizontal Line"
        '
        'miVerticalLine
        '
        Me.miVerticalLine.Index = 1
        Me.miVerticalLine.Text = "Vertical Line"
        '
        'tbAddShapeEllipse
        '
        Me.tbAddShapeEllipse.ImageIndex = 23
        Me.tbAddShapeEllipse.Name = "tbAddShapeEllipse"
        Me.tbAddShapeEllipse.ToolTipText = "Add Ellipse"
        '
        'tbAddShapeRectangle
        '
        Me.tbAddShapeRectangle.ImageIndex = 24
        Me.tbAddShapeRectangle.Name = "tbAddShapeRectangle"
        Me.tbAddShapeRectangle.ToolTipText = "Add Rectangle"
        '
        'tbSeparator6
        '
        Me.tbSeparator6.Name = "tbSeparator6"
        Me.tbSeparator6.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbDelete
        '
        Me.tbDelete.ImageIndex = 25
        Me.tbDelete.Name = "tbDelete"
        Me.tbDelete.ToolTipText = "Delete"
        '
        'tbSeparator7
        '
        Me.tbSeparator7.Name = "tbSeparator7"
        Me.tbSeparator7.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbDBRefresh
        '
        Me.tbDBRefresh.ImageIndex = 31
        Me.tbDBRefresh.Name = "tbDBRefresh"
        Me.tbDBRefresh.ToolTipText = "Refresh External Data Connections"
        '
        'imglstToolBar1
        '
        Me.imglstToolBar1.ImageStream = CType(resources.GetObject("imglstToolBar1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imglstToolBar1.TransparentColor = System.Drawing.Color.Lime
        Me.imglstToolBar1.Images.SetKeyName(0, "")
        Me.imglstToolBar1.Images.SetKeyName(1, "")
        Me.imglstToolBar1.Images.SetKeyName(2, "")
        Me.imglstToolBar1.Images.SetKeyName(3, "")
        Me.imglstToolBar1.Images.SetKeyName(4, "")
        Me.imglstToolBar1.Images.SetKeyName(5, "")
        Me.imglstToolBar1.Images.SetKeyName(6, "")
        Me.imglstToolBar1.Images.SetKeyName(7, "")
        Me.imglstToolBar1.Images.SetKeyName(8, "")
        Me.imglstToolBar1.Images.SetKeyName(9, "")
        Me.imglstToolBar1.Images.SetKeyName(10, "")
        Me.imglstToolBar1.Images.SetKeyName(11, "")
        Me.imglstToolBar1.Images.SetKeyName(12, "")
        Me.imglstToolBar1.Images.SetKeyName(13, "")
        Me.imglstToolBar1.Images.SetKeyName(14, "")
        Me.imglstToolBar1.Images.SetKeyName(15, "")
        Me.imglstToolBar1.Images.SetKeyName(16, "")
        Me.imglstToolBar1.Images.SetKeyName(17, "Aztec_Barcode.bmp")
        Me.imglstToolBar1.Images.SetKeyName(18, "QRCode_Barcode.bmp")
        Me.imglstToolBar1.Images.SetKeyName(19, "")
        Me.imglstToolBar1.Images.SetKeyName(20, "")
        Me.imglstToolBar1.Images.SetKeyName(21, "")
        Me.imglstToolBar1.Images.SetKeyName(22, "")
        Me.imglstToolBar1.Images.SetKeyName(23, "")
        Me.imglstToolBar1.Images.SetKeyName(24, "")
        Me.imglstToolBar1.Images.SetKeyName(25, "")
        Me.imglstToolBar1.Images.SetKeyName(26, "")
        Me.imglstToolBar1.Images.SetKeyName(27, "")
        Me.imglstToolBar1.Images.SetKeyName(28, "")
        Me.imglstToolBar1.Images.SetKeyName(29, "")
        Me.imglstToolBar1.Images.SetKeyName(30, "")
        Me.imglstToolBar1.Images.SetKeyName(31, "")
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 10000
        '
        'imglstAlignment_Rotation
        '
        Me.imglstAlignment_Rotation.ImageStream = CType(resources.GetObject("imglstAlignment_Rotation.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imglstAlignment_Rotation.TransparentColor = System.Drawing.Color.Lime
        Me.imglstAlignment_Rotation.Images.SetKeyName(0, "")
        Me.imglstAlignment_Rotation.Images.SetKeyName(1, "")
        Me.imglstAlignment_Rotation.Images.SetKeyName(2, "")
        Me.imglstAlignment_Rotation.Images.SetKeyName(3, "")
        Me.imglstAlignment_Rotation.Images.SetKeyName(4, "")
        Me.imglstAlignment_Rotation.Images.SetKeyName(5, "")
        Me.imglstAlignment_Rotation.Images.SetKeyName(6, "")
        Me.imglstAlignment_Rotation.Images.SetKeyName(7, "")
        Me.imglstAlignment_Rotation.Images.SetKeyName(8, "spaceHorizontal.bmp")
        Me.imglstAlignment_Rotation.Images.SetKeyName(9, "spaceVertical.bmp")
        '
        'tbLeftToolBar
        '
        Me.tbLeftToolBar.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.tbLeftToolBar.AutoSize = False
        Me.tbLeftToolBar.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.tbLeftToolBar.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbAlignLefts, Me.tbAlignCenters, Me.tbAlignRights, Me.tbAlignSeperator1, Me.tbAlignTops, Me.tbAlignMiddles, Me.tbAlignBottoms, Me.tbAlignRotationSeperator1, Me.tbRotationRotateClockwise, Me.tbRotationRotateCounterCLockwise, Me.tbRotationSeperator1, Me.tbSpacingHorizontal, Me.tbSpacingVertical})
        Me.tbLeftToolBar.ButtonSize = New System.Drawing.Size(24, 24)
        Me.tbLeftToolBar.Divider = False
        Me.tbLeftToolBar.Dock = System.Windows.Forms.DockStyle.Left
        Me.tbLeftToolBar.DropDownArrows = True
        Me.tbLeftToolBar.ImageList = Me.imglstAlignment_Rotation
        Me.tbLeftToolBar.Location = New System.Drawing.Point(0, 35)
        Me.tbLeftToolBar.Name = "tbLeftToolBar"
        Me.tbLeftToolBar.ShowToolTips = True
        Me.tbLeftToolBar.Size = New System.Drawing.Size(37, 284)
        Me.tbLeftToolBar.TabIndex = 5
        '
        'tbAlignLefts
        '
        Me.tbAlignLefts.ImageIndex = 0
        Me.tbAlignLefts.Name = "tbAlignLefts"
        Me.tbAlignLefts.ToolTipText = "Align Lefts"
        '
        'tbAlignCenters
        '
        Me.tbAlignCenters.ImageIndex = 1
        Me.tbAlignCenters.Name = "tbAlignCenters"
        Me.tbAlignCenters.ToolTipText = "Align Horizontal Middles"
        '
        'tbAlignRights
        '
        Me.tbAlignRights.ImageIndex = 2
        Me.tbAlignRights.Name = "tbAlignRights"
        Me.tbAlignRights.ToolTipText = "Align Rights"
        '
        'tbAlignSeperator1
        '
        Me.tbAlignSeperator1.Name = "tbAlignSeperator1"
        Me.tbAlignSeperator1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbAlignTops
        '
        Me.tbAlignTops.ImageIndex = 3
        Me.tbAlignTops.Name = "tbAlignTops"
        Me.tbAlignTops.ToolTipText = "Align Tops"
        '
        'tbAlignMiddles
        '
        Me.tbAlignMiddles.ImageIndex = 4
        Me.tbAlignMiddles.Name = "tbAlignMiddles"
        Me.tbAlignMiddles.ToolTipText = "Align Vertical Middles"
        '
        'tbAlignBottoms
        '
        Me.tbAlignBottoms.ImageIndex = 5
        Me.tbAlignBottoms.Name = "tbAlignBottoms"
        Me.tbAlignBottoms.ToolTipText = "Align Bottoms"
        '
        'tbAlignRotationSeperator1
        '
        Me.tbAlignRotationSeperator1.Name = "tbAlignRotationSeperator1"
        Me.tbAlignRotationSeperator1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbRotationRotateClockwise
        '
        Me.tbRotationRotateClockwise.ImageIndex = 6
        Me.tbRotationRotateClockwise.Name = "tbRotationRotateClockwise"
        Me.tbRotationRotateClockwise.ToolTipText = "Rotate Clockwise 90°"
        '
        'tbRotationRotateCounterCLockwise
        '
        Me.tbRotationRotateCounterCLockwise.ImageIndex = 7
        Me.tbRotationRotateCounterCLockwise.Name = "tbRotationRotateCounterCLockwise"
        Me.tbRotationRotateCounterCLockwise.ToolTipText = "Rotate Counterclockwise 90°"
        '
        'tbRotationSeperator1
        '
        Me.tbRotationSeperator1.Name = "tbRotationSeperator1"
        Me.tbRotationSeperator1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbSpacingHorizontal
        '
        Me.tbSpacingHorizontal.ImageIndex = 8
        Me.tbSpacingHorizontal.Name = "tbSpacingHorizontal"
        Me.tbSpacingHorizontal.ToolTipText = "Evenly Space Items Horizontally"
        '
        'tbSpacingVertical
        '
        Me.tbSpacingVertical.ImageIndex = 9
        Me.tbSpacingVertical.Name = "tbSpacingVertical"
        Me.tbSpacingVertical.ToolTipText = "Evenly Space Items Vertically"
        '
        'StatusBar1
        '
        Me.StatusBar1.AccessibleRole = System.Windows.Forms.AccessibleRole.MenuBar
        Me.StatusBar1.Location = New System.Drawing.Point(37, 303)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.StatusBarPanel3, Me.StatusBarPanel4})
        Me.StatusBar1.ShowPanels = True
        Me.StatusBar1.Size = New System.Drawing.Size(1056, 16)
        Me.StatusBar1.TabIndex = 7
        '
        'StatusBarPanel3
        '
        Me.StatusBarPanel3.Name = "StatusBarPanel3"
        Me.StatusBarPanel3.Width = 150
        '
        'StatusBarPanel4
        '
        Me.StatusBarPanel4.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.StatusBarPanel4.MinWidth = 0
        Me.StatusBarPanel4.Name = "StatusBarPanel4"
        Me.StatusBarPanel4.Width = 889
        '
        'butClosePreview
        '
        Me.butClosePreview.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butClosePreview.Location = New System.Drawing.Point(1033, 0)
        Me.butClosePreview.Name = "butClosePreview"
        Me.butClosePreview.Size = New System.Drawing.Size(60, 32)
        Me.butClosePreview.TabIndex = 9
        Me.butClosePreview.Text = "Close"
        Me.ToolTip1.SetToolTip(Me.butClosePreview, "Close Print Preview")
        Me.butClosePreview.UseVisualStyleBackColor = True
        Me.butClosePreview.Visible = False
        '
        'Ribbon1
        '
        Me.Ribbon1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Ribbon1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Ribbon1.Location = New System.Drawing.Point(19, 39)
        Me.Ribbon1.Minimized = False
        Me.Ribbon1.Name = "Ribbon1"
        '
        '
        '
        Me.Ribbon1.OrbDropDown.BorderRoundness = 8
        Me.Ribbon1.OrbDropDown.Location = New System.Drawing.Point(0, 0)
        Me.Ribbon1.OrbDropDown.MenuItems.Add(Me.ribOrbMenuItemNew)
        Me.Ribbon1.OrbDropDown.MenuItems.Add(Me.ribOrbMenuItemOpen)
        Me.Ribbon1.OrbDropDown.MenuItems.Add(Me.ribOrbMenuItemSave)
        Me.Ribbon1.OrbDropDown.MenuItems.Add(Me.RibbonSeparator5)
        Me.Ribbon1.OrbDropDown.MenuItems.Add(Me.ribOrbMenuItemSaveAs)
        Me.Ribbon1.OrbDropDown.MenuItems.Add(Me.RibbonSeparator6)
        Me.Ribbon1.OrbDropDown.MenuItems.Add(Me.ribOrbMenuItemPrintDropDown)
        Me.Ribbon1.OrbDropDown.MenuItems.Add(Me.ribOrbMenuItemLabelLayoutDropDown)
        Me.Ribbon1.OrbDropDown.Name = ""
        Me.Ribbon1.OrbDropDown.OptionItems.Add(Me.ribOrbButExit)
        Me.Ribbon1.OrbDropDown.RecentItems.Add(Me.ribOrbRecentItem1)
        Me.Ribbon1.OrbDropDown.RecentItems.Add(Me.ribOrbRecentItem2)
        Me.Ribbon1.OrbDropDown.RecentItems.Add(Me.ribOrbRecentItem3)
        Me.Ribbon1.OrbDropDown.RecentItems.Add(Me.ribOrbRecentItem4)
        Me.Ribbon1.OrbDropDown.RecentItems.Add(Me.ribOrbRecentItem5)
        Me.Ribbon1.OrbDropDown.RecentItems.Add(Me.ribOrbRecentItem6)
        Me.Ribbon1.OrbDropDown.RecentItems.Add(Me.ribOrbRecentItem7)
        Me.Ribbon1.OrbDropDown.RecentItems.Add(Me.ribOrbRecentItem8)
        Me.Ribbon1.OrbDropDown.RecentItems.Add(Me.ribOrbRecentItem9)
        Me.Ribbon1.OrbDropDown.RecentItems.Add(Me.ribOrbRecentItem10)
        Me.Ribbon1.OrbDropDown.Size = New System.Drawing.Size(527, 342)
        Me.Ribbon1.OrbDropDown.TabIndex = 0
        Me.Ribbon1.OrbImage = CType(resources.GetObject("Ribbon1.OrbImage"), System.Drawing.Image)
        '
        '
        '
        Me.Ribbon1.QuickAcessToolbar.DropDownButtonItems.Add(Me.ribButDropDownQuickAccess_New)
        Me.Ribbon1.QuickAcessToolbar.DropDownButtonItems.Add(Me.ribButDropDownQuickAccess_Open)
        Me.Ribbon1.QuickAcessToolbar.DropDownButtonItems.Add(Me.ribButDropDownQuickAccess_Save)
        Me.Ribbon1.QuickAcessToolbar.DropDownButtonItems.Add(Me.ribButDropDownQuickAccess_SaveAs)
        Me.Ribbon1.QuickAcessToolbar.DropDownButtonItems.Add(Me.ribButDropDownQuickAccess_Print)
        Me.Ribbon1.QuickAcessToolbar.DropDownButtonItems.Add(Me.ribButDropDownQuickAccess_PrintPreview)
        Me.Ribbon1.QuickAcessToolbar.DropDownButtonItems.Add(Me.ribButDropDownQuickAccess_Undo)
        Me.Ribbon1.QuickAcessToolbar.DropDownButtonItems.Add(Me.ribButDropDownQuickAccess_Redo)
        Me.Ribbon1.QuickAcessToolbar.Items.Add(Me.ribButQuickAccessNew)
        Me.Ribbon1.QuickAcessToolbar.Items.Add(Me.ribButQuickAccessOpen)
        Me.Ribbon1.QuickAcessToolbar.Items.Add(Me.ribButQuickAccessSave)
        Me.Ribbon1.QuickAcessToolbar.Items.Add(Me.ribButQuickAccessSaveAs)
        Me.Ribbon1.QuickAcessToolbar.Items.Add(Me.ribButQuickAccessPrint)
        Me.Ribbon1.QuickAcessToolbar.Items.Add(Me.ribButQuickAccessPrintPreview)
        Me.Ribbon1.QuickAcessToolbar.Items.Add(Me.ribButQuickAccessUndo)
        Me.Ribbon1.QuickAcessToolbar.Items.Add(Me.ribButQuickAccessRedo)
        Me.Ribbon1.Size = New System.Drawing.Size(1074, 138)
        Me.Ribbon1.TabIndex = 11
        Me.Ribbon1.Tabs.Add(Me.ribTabHome)
        Me.Ribbon1.Tabs.Add(Me.ribTabView)
        Me.Ribbon1.Tabs.Add(Me.ribTabTools)
        Me.Ribbon1.Tabs.Add(Me.ribTabWindow)
        Me.Ribbon1.Tabs.Add(Me.ribTabHelp)
        Me.Ribbon1.TabsMargin = New System.Windows.Forms.Padding(12, 26, 20, 0)
        Me.Ribbon1.Text = "Ribbon1"
        '
        'ribOrbMenuItemNew
        '
        Me.ribOrbMenuItemNew.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Left
        Me.ribOrbMenuItemNew.Image = CType(resources.GetObject("ribOrbMenuItemNew.Image"), System.Drawing.Image)
        Me.ribOrbMenuItemNew.SmallImage = CType(resources.GetObject("ribOrbMenuItemNew.SmallImage"), System.Drawing.Image)
        Me.ribOrbMenuItemNew.Text = "New"
        '
        'ribOrbMenuItemOpen
        '
        Me.ribOrbMenuItemOpen.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Left
        Me.ribOrbMenuItemOpen.Image = CType(resources.GetObject("ribOrbMenuItemOpen.Image"), System.Drawing.Image)
        Me.ribOrbMenuItemOpen.SmallImage = CType(resources.GetObject("ribOrbMenuItemOpen.SmallImage"), System.Drawing.Image)
        Me.ribOrbMenuItemOpen.Text = "Open"
        '
        'ribOrbMenuItemSave
        '
        Me.ribOrbMenuItemSave.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Left
        Me.ribOrbMenuItemSave.Image = CType(resources.GetObject("ribOrbMenuItemSave.Image"), System.Drawing.Image)
        Me.ribOrbMenuItemSave.SmallImage = CType(resources.GetObject("ribOrbMenuItemSave.SmallImage"), System.Drawing.Image)
        Me.ribOrbMenuItemSave.Text = "Save"
        '
        'ribOrbMenuItemSaveAs
        '
        Me.ribOrbMenuItemSaveAs.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Left
        Me.ribOrbMenuItemSaveAs.Image = CType(resources.GetObject("ribOrbMenuItemSaveAs.Image"), System.Drawing.Image)
        Me.ribOrbMenuItemSaveAs.SmallImage = CType(resources.GetObject("ribOrbMenuItemSaveAs.SmallImage"), System.Drawing.Image)
        Me.ribOrbMenuItemSaveAs.Text = "Save As"
        '
        'ribOrbMenuItemPrintDropDown
        '
        Me.ribOrbMenuItemPrintDropDown.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Left
        Me.ribOrbMenuItemPrintDropDown.DropDownItems.Add(Me.ribOrbMenuItemPrint)
        Me.ribOrbMenuItemPrintDropDown.DropDownItems.Add(Me.ribOrbMenuItemPrintPreview)
        Me.ribOrbMenuItemPrintDropDown.Image = CType(resources.GetObject("ribOrbMenuItemPrintDropDown.Image"), System.Drawing.Image)
        Me.ribOrbMenuItemPrintDropDown.SmallImage = CType(resources.GetObject("ribOrbMenuItemPrintDropDown.SmallImage"), System.Drawing.Image)
        Me.ribOrbMenuItemPrintDropDown.Style = System.Windows.Forms.RibbonButtonStyle.DropDown
        Me.ribOrbMenuItemPrintDropDown.Text = "Print"
        '
        'ribOrbMenuItemPrint
        '
        Me.ribOrbMenuItemPrint.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Left
        Me.ribOrbMenuItemPrint.Image = CType(resources.GetObject("ribOrbMenuItemPrint.Image"), System.Drawing.Image)
        Me.ribOrbMenuItemPrint.MinSizeMode = System.Windows.Forms.RibbonElementSizeMode.Large
        Me.ribOrbMenuItemPrint.SmallImage = CType(resources.GetObject("ribOrbMenuItemPrint.SmallImage"), System.Drawing.Image)
        Me.ribOrbMenuItemPrint.Text = "Print"
        '
        'ribOrbMenuItemPrintPreview
        '
        Me.ribOrbMenuItemPrintPreview.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Left
        Me.ribOrbMenuItemPrintPreview.Image = CType(resources.GetObject("ribOrbMenuItemPrintPreview.Image"), System.Drawing.Image)
        Me.ribOrbMenuItemPrintPreview.SmallImage = CType(resources.GetObject("ribOrbMenuItemPrintPreview.SmallImage"), System.Drawing.Image)
        Me.ribOrbMenuItemPrintPreview.Text = "Print Preview"
        Me.ribOrbMenuItemPrintPreview.ToolTip = "Tip"
        Me.ribOrbMenuItemPrintPreview.ToolTipTitle = "TipTitle"
        '
        'ribOrbMenuItemLabelLayoutDropDown
        '
        Me.ribOrbMenuItemLabelLayoutDropDown.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Left
        Me.ribOrbMenuItemLabelLayoutDropDown.Image = CType(resources.GetObject("ribOrbMenuItemLabelLayoutDropDown.Image"), System.Drawing.Image)
        Me.ribOrbMenuItemLabelLayoutDropDown.SmallImage = CType(resources.GetObject("ribOrbMenuItemLabelLayoutDropDown.SmallImage"), System.Drawing.Image)
        Me.ribOrbMenuItemLabelLayoutDropDown.Text = "Label Layout"
        '
        'ribOrbButExit
        '
        Me.ribOrbButExit.Image = CType(resources.GetObject("ribOrbButExit.Image"), System.Drawing.Image)
        Me.ribOrbButExit.SmallImage = CType(resources.GetObject("ribOrbButExit.SmallImage"), System.Drawing.Image)
        Me.ribOrbButExit.Text = "Exit"
        '
        'ribOrbRecentItem1
        '
        Me.ribOrbRecentItem1.Image = CType(resources.GetObject("ribOrbRecentItem1.Image"), System.Drawing.Image)
        Me.ribOrbRecentItem1.SmallImage = CType(resources.GetObject("ribOrbRecentItem1.SmallImage"), System.Drawing.Image)
        Me.ribOrbRecentItem1.Text = "1"
        '
        'ribOrbRecentItem2
        '
        Me.ribOrbRecentItem2.Image = CType(resources.GetObject("ribOrbRecentItem2.Image"), System.Drawing.Image)
        Me.ribOrbRecentItem2.SmallImage = CType(resources.GetObject("ribOrbRecentItem2.SmallImage"), System.Drawing.Image)
        Me.ribOrbRecentItem2.Text = "2"
        '
        'ribOrbRecentItem3
        '
        Me.ribOrbRecentItem3.Image = CType(resources.GetObject("ribOrbRecentItem3.Image"), System.Drawing.Image)
        Me.ribOrbRecentItem3.SmallImage = CType(resources.GetObject("ribOrbRecentItem3.SmallImage"), System.Drawing.Image)
        Me.ribOrbRecentItem3.Text = "3"
        '
        'ribOrbRecentItem4
        '
        Me.ribOrbRecentItem4.Image = CType(resources.GetObject("ribOrbRecentItem4.Image"), System.Drawing.Image)
        Me.ribOrbRecentItem4.SmallImage = CType(resources.GetObject("ribOrbRecentItem4.SmallImage"), System.Drawing.Image)
        Me.ribOrbRecentItem4.Text = "4"
        '
        'ribOrbRecentItem5
        '
        Me.ribOrbRecentItem5.Image = CType(resources.GetObject("ribOrbRecentItem5.Image"), System.Drawing.Image)
        Me.ribOrbRecentItem5.SmallImage = CType(resources.GetObject("ribOrbRecentItem5.SmallImage"), System.Drawing.Image)
        Me.ribOrbRecentItem5.Text = "5"
        '
        'ribOrbRecentItem6
        '
        Me.ribOrbRecentItem6.Image = CType(resources.GetObject("ribOrbRecentItem6.Image"), System.Drawing.Image)
        Me.ribOrbRecentItem6.SmallImage = CType(resources.GetObject("ribOrbRecentItem6.SmallImage"), System.Drawing.Image)
        Me.ribOrbRecentItem6.Text = "6"
        '
        'ribOrbRecentItem7
        '
        Me.ribOrbRecentItem7.Image = CType(resources.GetObject("ribOrbRecentItem7.Image"), System.Drawing.Image)
        Me.ribOrbRecentItem7.SmallImage = CType(resources.GetObject("ribOrbRecentItem7.SmallImage"), System.Drawing.Image)
        Me.ribOrbRecentItem7.Text = "7"
        '
        'ribOrbRecentItem8
        '
        Me.ribOrbRecentItem8.Image = CType(resources.GetObject("ribOrbRecentItem8.Image"), System.Drawing.Image)
        Me.ribOrbRecentItem8.SmallImage = CType(resources.GetObject("ribOrbRecentItem8.SmallImage"), System.Drawing.Image)
        Me.ribOrbRecentItem8.Text = "8"
        '
        'ribOrbRecentItem9
        '
        Me.ribOrbRecentItem9.Image = CType(resources.GetObject("ribOrbRecentItem9.Image"), System.Drawing.Image)
        Me.ribOrbRecentItem9.SmallImage = CType(resources.GetObject("ribOrbRecentItem9.SmallImage"), System.Drawing.Image)
        Me.ribOrbRecentItem9.Text = "9"
        '
        'ribOrbRecentItem10
        '
        Me.ribOrbRecentItem10.Image = CType(resources.GetObject("ribOrbRecentItem10.Image"), System.Drawing.Image)
        Me.ribOrbRecentItem10.SmallImage = CType(resources.GetObject("ribOrbRecentItem10.SmallImage"), System.Drawing.Image)
        Me.ribOrbRecentItem10.Text = "10"
        '
        'ribButDropDownQuickAccess_New
        '
        Me.ribButDropDownQuickAccess_New.CheckOnClick = True
        Me.ribButDropDownQuickAccess_New.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Left
        Me.ribButDropDownQuickAccess_New.Image = CType(resources.GetObject("ribButDropDownQuickAccess_New.Image"), System.Drawing.Image)
        Me.ribButDropDownQuickAccess_New.SmallImage = CType(resources.GetObject("ribButDropDownQuickAccess_New.SmallImage"), System.Drawing.Image)
        Me.ribButDropDownQuickAccess_New.Text = "New"
        Me.ribButDropDownQuickAccess_New.ToolTip = "Add to Quick Access Toolbar"
        '
        'ribButDropDownQuickAccess_Open
        '
        Me.ribButDropDownQuickAccess_Open.Checked = True
        Me.ribButDropDownQuickAccess_Open.CheckOnClick = True
        Me.ribButDropDownQuickAccess_Open.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Left
        Me.ribButDropDownQuickAccess_Open.Image = CType(resources.GetObject("ribButDropDownQuickAccess_Open.Image"), System.Drawing.Image)
        Me.ribButDropDownQuickAccess_Open.SmallImage = CType(resources.GetObject("ribButDropDownQuickAccess_Open.SmallImage"), System.Drawing.Image)
        Me.ribButDropDownQuickAccess_Open.Text = "Open"
        Me.ribButDropDownQuickAccess_Open.ToolTip = "Add to Quick Access Toolbar"
        '
        'ribButDropDownQuickAccess_Save
        '
        Me.ribButDropDownQuickAccess_Save.CheckOnClick = True
        Me.ribButDropDownQuickAccess_Save.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Left
        Me.ribButDropDownQuickAccess_Save.Image = CType(resources.GetObject("ribButDropDownQuickAccess_Save.Image"), System.Drawing.Image)
        Me.ribButDropDownQuickAccess_Save.SmallImage = CType(resources.GetObject("ribButDropDownQuickAccess_Save.SmallImage"), System.Drawing.Image)
        Me.ribButDropDownQuickAccess_Save.Text = "Save"
        Me.ribButDropDownQuickAccess_Save.ToolTip = "Add to Quick Access Toolbar"
        '
        'ribButDropDownQuickAccess_SaveAs
        '
        Me.ribButDropDownQuickAccess_SaveAs.DrawIconsBar = False
        Me.ribButDropDownQuickAccess_SaveAs.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Left
        Me.ribButDropDownQuickAccess_SaveAs.Image = CType(resources.GetObject("ribButDropDownQuickAccess_SaveAs.Image"), System.Drawing.Image)
        Me.ribButDropDownQuickAccess_SaveAs.SmallImage = CType(resources.GetObject("ribButDropDownQuickAccess_SaveAs.SmallImage"), System.Drawing.Image)
        Me.ribButDropDownQuickAccess_SaveAs.Text = "Save As"
        Me.ribButDropDownQuickAccess_SaveAs.ToolTip = "Add to Quick Access Toolbar"
        '
        'ribButDropDownQuickAccess_Print
        '
        Me.ribButDropDownQuickAccess_Print.CheckOnClick = True
        Me.ribButDropDownQuickAccess_Print.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Left
        Me.ribButDropDownQuickAccess_Print.Image = CType(resources.GetObject("ribButDropDownQuickAccess_Print.Image"), System.Drawing.Image)
        Me.ribButDropDownQuickAccess_Print.SmallImage = CType(resources.GetObject("ribButDropDownQuickAccess_Print.SmallImage"), System.Drawing.Image)
        Me.ribButDropDownQuickAccess_Print.Text = "Print"
        Me.ribButDropDownQuickAccess_Print.ToolTip = "Add to Quick Access Toolbar"
        '
        'ribButDropDownQuickAccess_PrintPreview
        '
        Me.ribButDropDownQuickAccess_PrintPreview.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Left
        Me.ribButDropDownQuickAccess_PrintPreview.Image = CType(resources.GetObject("ribButDropDownQuickAccess_PrintPreview.Image"), System.Drawing.Image)
        Me.ribButDropDownQuickAccess_PrintPreview.SmallImage = CType(resources.GetObject("ribButDropDownQuickAccess_PrintPreview.SmallImage"), System.Drawing.Image)
        Me.ribButDropDownQuickAccess_PrintPreview.Text = "Print Preview"
        Me.ribButDropDownQuickAccess_PrintPreview.ToolTip = "Add to Quick Access Toolbar"
        '
        'ribButDropDownQuickAccess_Undo
        '
        Me.ribButDropDownQuickAccess_Undo.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Left
        Me.ribButDropDownQuickAccess_Undo.Image = CType(resources.GetObject("ribButDropDownQuickAccess_Undo.Image"), System.Drawing.Image)
        Me.ribButDropDownQuickAccess_Undo.SmallImage = CType(resources.GetObject("ribButDropDownQuickAccess_Undo.SmallImage"), System.Drawing.Image)
        Me.ribButDropDownQuickAccess_Undo.Text = "Undo"
        Me.ribButDropDownQuickAccess_Undo.ToolTip = "Add to Quick Access Toolbar"
        '
        'ribButDropDownQuickAccess_Redo
        '
        Me.ribButDropDownQuickAccess_Redo.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Left
        Me.ribButDropDownQuickAccess_Redo.Image = CType(resources.GetObject("ribButDropDownQuickAccess_Redo.Image"), System.Drawing.Image)
        Me.ribButDropDownQuickAccess_Redo.SmallImage = CType(resources.GetObject("ribButDropDownQuickAccess_Redo.SmallImage"), System.Drawing.Image)
        Me.ribButDropDownQuickAccess_Redo.Text = "Redo"
        Me.ribButDropDownQuickAccess_Redo.ToolTip = "Add to Quick Access Toolbar"
        '
        'ribButQuickAccessNew
        '
        Me.ribButQuickAccessNew.Image = CType(resources.GetObject("ribButQuickAccessNew.Image"), System.Drawing.Image)
        Me.ribButQuickAccessNew.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Compact
        Me.ribButQuickAccessNew.SmallImage = CType(resources.GetObject("ribButQuickAccessNew.SmallImage"), System.Drawing.Image)
        Me.ribButQuickAccessNew.Text = ""
        Me.ribButQuickAccessNew.ToolTip = "New"
        '
        'ribButQuickAccessOpen
        '
        Me.ribButQuickAccessOpen.DropDownItems.Add(Me.RibbonButton2)
        Me.ribButQuickAccessOpen.Image = CType(resources.GetObject("ribButQuickAccessOpen.Image"), System.Drawing.Image)
        Me.ribButQuickAccessOpen.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Compact
        Me.ribButQuickAccessOpen.SmallImage = CType(resources.GetObject("ribButQuickAccessOpen.SmallImage"), System.Drawing.Image)
        Me.ribButQuickAccessOpen.Text = ""
        Me.ribButQuickAccessOpen.ToolTip = "Open"
        '
        'RibbonButton2
        '
        Me.RibbonButton2.Image = CType(resources.GetObject("RibbonButton2.Image"), System.Drawing.Image)
        Me.RibbonButton2.SmallImage = CType(resources.GetObject("RibbonButton2.SmallImage"), System.Drawing.Image)
        Me.RibbonButton2.Text = "RibbonButton2"
        '
        'ribButQuickAccessSave
        '
        Me.ribButQuickAccessSave.Image = CType(resources.GetObject("ribButQuickAccessSave.Image"), System.Drawing.Image)
        Me.ribButQuickAccessSave.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Compact
        Me.ribButQuickAccessSave.SmallImage = CType(resources.GetObject("ribButQuickAccessSave.SmallImage"), System.Drawing.Image)
        Me.ribButQuickAccessSave.Text = ""
        Me.ribButQuickAccessSave.ToolTip = "Save"
        '
        'ribButQuickAccessSaveAs
        '
        Me.ribButQuickAccessSaveAs.Image = CType(resources.GetObject("ribButQuickAccessSaveAs.Image"), System.Drawing.Image)
        Me.ribButQuickAccessSaveAs.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Compact
        Me.ribButQuickAccessSaveAs.SmallImage = CType(resources.GetObject("ribButQuickAccessSaveAs.SmallImage"), System.Drawing.Image)
        Me.ribButQuickAccessSaveAs.Text = "Save As"
        '
        'ribButQuickAccessPrint
        '
        Me.ribButQuickAccessPrint.Image = CType(resources.GetObject("ribButQuickAccessPrint.Image"), System.Drawing.Image)
        Me.ribButQuickAccessPrint.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Compact
        Me.ribButQuickAccessPrint.SmallImage = CType(resources.GetObject("ribButQuickAccessPrint.SmallImage"), System.Drawing.Image)
        Me.ribButQuickAccessPrint.Text = ""
        Me.ribButQuickAccessPrint.ToolTip = "Print"
        '
        'ribButQuickAccessPrintPreview
        '
        Me.ribButQuickAccessPrintPreview.DropDownItems.Add(Me.RibbonSeparator3)
        Me.ribButQuickAccessPrintPreview.DropDownItems.Add(Me.RibbonSeparator4)
        Me.ribButQuickAccessPrintPreview.Image = CType(resources.GetObject("ribButQuickAccessPrintPreview.Image"), System.Drawing.Image)
        Me.ribButQuickAccessPrintPreview.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Compact
        Me.ribButQuickAccessPrintPreview.SmallImage = CType(resources.GetObject("ribButQuickAccessPrintPreview.SmallImage"), System.Drawing.Image)
        Me.ribButQuickAccessPrintPreview.Text = ""
        Me.ribButQuickAccessPrintPreview.ToolTip = "Print Preview"
        '
        'ribButQuickAccessUndo
        '
        Me.ribButQuickAccessUndo.Image = CType(resources.GetObject("ribButQuickAccessUndo.Image"), System.Drawing.Image)
        Me.ribButQuickAccessUndo.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Compact
        Me.ribButQuickAccessUndo.SmallImage = CType(resources.GetObject("ribButQuickAccessUndo.SmallImage"), System.Drawing.Image)
        Me.ribButQuickAccessUndo.Text = ""
        Me.ribButQuickAccessUndo.ToolTip = "Undo last action"
        Me.ribButQuickAccessUndo.ToolTipTitle = "Undo"
        '
        'ribButQuickAccessRedo
        '
        Me.ribButQuickAccessRedo.Image = CType(resources.GetObject("ribButQuickAccessRedo.Image"), System.Drawing.Image)
        Me.ribButQuickAccessRedo.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Compact
        Me.ribButQuickAccessRedo.SmallImage = CType(resources.GetObject("ribButQuickAccessRedo.SmallImage"), System.Drawing.Image)
        Me.ribButQuickAccessRedo.Text = ""
        Me.ribButQuickAccessRedo.ToolTip = "Redo last action"
        Me.ribButQuickAccessRedo.ToolTipTitle = "Redo"
        '
        'ribTabHome
        '
        Me.ribTabHome.Panels.Add(Me.ribPanelClipboard)
        Me.ribTabHome.Panels.Add(Me.ribPanelZoom)
        Me.ribTabHome.Panels.Add(Me.ribPanelArrange)
        Me.ribTabHome.Panels.Add(Me.ribPanelRotate)
        Me.ribTabHome.Panels.Add(Me.ribPanelInsert)
        Me.ribTabHome.Panels.Add(Me.ribPanelProperties)
        Me.ribTabHome.Panels.Add(Me.ribPanelDelete)
        Me.ribTabHome.Text = "Home"
        '
        'ribPanelClipboard
        '
        Me.ribPanelClipboard.ButtonMoreVisible = False
        Me.ribPanelClipboard.Image = CType(resources.GetObject("ribPanelClipboard.Image"), System.Drawing.Image)
        Me.ribPanelClipboard.Items.Add(Me.ribButPaste)
        Me.ribPanelClipboard.Items.Add(Me.ribButCopy)
        Me.ribPanelClipboard.Text = "Clipboard"
        '
        'ribButPaste
        '
        Me.ribButPaste.Image = CType(resources.GetObject("ribButPaste.Image"), System.Drawing.Image)
        Me.ribButPaste.SmallImage = CType(resources.GetObject("ribButPaste.SmallImage"), System.Drawing.Image)
        Me.ribButPaste.Text = "Paste"
        Me.ribButPaste.ToolTip = "Paste copied items"
        '
        'ribButCopy
        '
        Me.ribButCopy.Image = CType(resources.GetObject("ribButCopy.Image"), System.Drawing.Image)
        Me.ribButCopy.SmallImage = CType(resources.GetObject("ribButCopy.SmallImage"), System.Drawing.Image)
        Me.ribButCopy.Text = "Copy"
        Me.ribButCopy.ToolTip = "Copy selected items"
        '
        'ribPanelZoom
        '
        Me.ribPanelZoom.ButtonMoreVisible = False
        Me.ribPanelZoom.Image = CType(resources.GetObject("ribPanelZoom.Image"), System.Drawing.Image)
        Me.ribPanelZoom.Items.Add(Me.ribButZoomIn)
        Me.ribPanelZoom.Items.Add(Me.ribButZoomOut)
        Me.ribPanelZoom.Text = "Zoom"
        '
        'ribButZoomIn
        '
        Me.ribButZoomIn.Image = CType(resources.GetObject("ribButZoomIn.Image"), System.Drawing.Image)
        Me.ribButZoomIn.SmallImage = CType(resources.GetObject("ribButZoomIn.SmallImage"), System.Drawing.Image)
        Me.ribButZoomIn.Text = "Zoom In"
        Me.ribButZoomIn.ToolTip = "Zoom in"
        '
        'ribButZoomOut
        '
        Me.ribButZoomOut.Image = CType(resources.GetObject("ribButZoomOut.Image"), System.Drawing.Image)
        Me.ribButZoomOut.SmallImage = CType(resources.GetObject("ribButZoomOut.SmallImage"), System.Drawing.Image)
        Me.ribButZoomOut.Text = "Zoom Out"
        Me.ribButZoomOut.ToolTip = "Zoom out"
        '
        'ribPanelArrange
        '
        Me.ribPanelArrange.ButtonMoreVisible = False
        Me.ribPanelArrange.Image = CType(resources.GetObject("ribPanelArrange.Image"), System.Drawing.Image)
        Me.ribPanelArrange.Items.Add(Me.ribButListAlignment)
        Me.ribPanelArrange.Items.Add(Me.ribButListOrdering)
        Me.ribPanelArrange.Items.Add(Me.ribButSpacingHorizontal)
        Me.ribPanelArrange.Items.Add(Me.ribButSpacingVertically)
        Me.ribPanelArrange.Items.Add(Me.RibbonSeparator7)
        Me.ribPanelArrange.Items.Add(Me.ribButSelectAll)
        Me.ribPanelArrange.Text = "Arrange"
        '
        'ribButListAlignment
        '
        Me.ribButListAlignment.Buttons.Add(Me.ribButAlignLeft)
        Me.ribButListAlignment.Buttons.Add(Me.ribButAlignMiddle)
        Me.ribButListAlignment.Buttons.Add(Me.ribButAlignRight)
        Me.ribButListAlignment.Buttons.Add(Me.ribButAlignTop)
        Me.ribButListAlignment.Buttons.Add(Me.ribButAlignCenter)
        Me.ribButListAlignment.Buttons.Add(Me.ribButAlignBottom)
        Me.ribButListAlignment.ButtonsSizeMode = System.Windows.Forms.RibbonElementSizeMode.Medium
        Me.ribButListAlignment.DropDownItems.Add(Me.ribButAlignLeft_dropdown)
        Me.ribButListAlignment.DropDownItems.Add(Me.ribButAlignMiddle_dropdown)
        Me.ribButListAlignment.DropDownItems.Add(Me.ribButAlignRight_dropdown)
        Me.ribButListAlignment.DropDownItems.Add(Me.ribButAlignTop_dropdown)
        Me.ribButListAlignment.DropDownItems.Add(Me.ribButAlignCenter_dropdown)
        Me.ribButListAlignment.DropDownItems.Add(Me.ribButAlignBottom_dropdown)
        Me.ribButListAlignment.DropDownItems.Add(Me.ribButAlignBoth_dropdown)
        Me.ribButListAlignment.FlowToBottom = False
        Me.ribButListAlignment.Image = CType(resources.GetObject("ribButListAlignment.Image"), System.Drawing.Image)
        Me.ribButListAlignment.ItemsSizeInDropwDownMode = New System.Drawing.Size(7, 5)
        Me.ribButListAlignment.ItemsWideInLargeMode = 1
        Me.ribButListAlignment.ItemsWideInMediumMode = 1
        Me.ribButListAlignment.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Medium
        Me.ribButListAlignment.MinSizeMode = System.Windows.Forms.RibbonElementSizeMode.Compact
        Me.ribButListAlignment.Text = "Alignment"
        Me.ribButListAlignment.ToolTip = "Alignment"
        '
        'ribButAlignLeft
        '
        Me.ribButAlignLeft.Image = CType(resources.GetObject("ribButAlignLeft.Image"), System.Drawing.Image)
        Me.ribButAlignLeft.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Medium
        Me.ribButAlignLeft.MinSizeMode = System.Windows.Forms.RibbonElementSizeMode.Compact
        Me.ribButAlignLeft.SmallImage = CType(resources.GetObject("ribButAlignLeft.SmallImage"), System.Drawing.Image)
        Me.ribButAlignLeft.Text = "Align Lefts"
        Me.ribButAlignLeft.ToolTip = "Align left sides of the selected items"
        '
        'ribButAlignMiddle
        '
        Me.ribButAlignMiddle.Image = CType(resources.GetObject("ribButAlignMiddle.Image"), System.Drawing.Image)
        Me.ribButAlignMiddle.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Medium
        Me.ribButAlignMiddle.MinSizeMode = System.Windows.Forms.RibbonElementSizeMode.Compact
        Me.ribButAlignMiddle.SmallImage = CType(resources.GetObject("ribButAlignMiddle.SmallImage"), System.Drawing.Image)
        Me.ribButAlignMiddle.Text = "Align Middles"
        Me.ribButAlignMiddle.ToolTip = "Align middle of the selected items according to height"
        '
        'ribButAlignRight
        '
        Me.ribButAlignRight.Image = CType(resources.GetObject("ribButAlignRight.Image"), System.Drawing.Image)
        Me.ribButAlignRight.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Medium
        Me.ribButAlignRight.MinSizeMode = System.Windows.Forms.RibbonElementSizeMode.Compact
        Me.ribButAlignRight.SmallImage = CType(resources.GetObject("ribButAlignRight.SmallImage"), System.Drawing.Image)
        Me.ribButAlignRight.Text = "Align Rights"
        Me.ribButAlignRight.ToolTip = "Align right sides of the selected items"
        '
        'ribButAlignTop
        '
        Me.ribButAlignTop.Image = CType(resources.GetObject("ribButAlignTop.Image"), System.Drawing.Image)
        Me.ribButAlignTop.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Medium
        Me.ribButAlignTop.MinSizeMode = System.Windows.Forms.RibbonElementSizeMode.Compact
        Me.ribButAlignTop.SmallImage = CType(resources.GetObject("ribButAlignTop.SmallImage"), System.Drawing.Image)
        Me.ribButAlignTop.Text = "Align Tops"
        Me.ribButAlignTop.ToolTip = "Align top sides of the selected items"
        '
        'ribButAlignCenter
        '
        Me.ribButAlignCenter.Image = CType(resources.GetObject("ribButAlignCenter.Image"), System.Drawing.Image)
        Me.ribButAlignCenter.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Medium
        Me.ribButAlignCenter.MinSizeMode = System.Windows.Forms.RibbonElementSizeMode.Compact
        Me.ribButAlignCenter.SmallImage = CType(resources.GetObject("ribButAlignCenter.SmallImage"), System.Drawing.Image)
        Me.ribButAlignCenter.Text = "Align Centers"
        Me.ribButAlignCenter.ToolTip = "Align middle of the selected items according to width"
        '
        'ribButAlignBottom
        '
        Me.ribButAlignBottom.Image = CType(resources.GetObject("ribButAlignBottom.Image"), System.Drawing.Image)
        Me.ribButAlignBottom.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Medium
        Me.ribButAlignBottom.MinSizeMode = System.Windows.Forms.RibbonElementSizeMode.Compact
        Me.ribButAlignBottom.SmallImage = CType(resources.GetObject("ribButAlignBottom.SmallImage"), System.Drawing.Image)
        Me.ribButAlignBottom.Text = "Align Bottoms"
        Me.ribButAlignBottom.ToolTip = "Align bottom sides of the selected items"
        '
        'ribButAlignLeft_dropdown
        '
        Me.ribButAlignLeft_dropdown.Image = CType(resources.GetObject("ribButAlignLeft_dropdown.Image"), System.Drawing.Image)
        Me.ribButAlignLeft_dropdown.SmallImage = CType(resources.GetObject("ribButAlignLeft_dropdown.SmallImage"), System.Drawing.Image)
        Me.ribButAlignLeft_dropdown.Text = "Align Lefts"
        Me.ribButAlignLeft_dropdown.ToolTip = "Align left sides of the selected items"
        '
        'ribButAlignMiddle_dropdown
        '
        Me.ribButAlignMiddle_dropdown.Image = CType(resources.GetObject("ribButAlignMiddle_dropdown.Image"), System.Drawing.Image)
        Me.ribButAlignMiddle_dropdown.SmallImage = CType(resources.GetObject("ribButAlignMiddle_dropdown.SmallImage"), System.Drawing.Image)
        Me.ribButAlignMiddle_dropdown.Text = "Align Middles"
        Me.ribButAlignMiddle_dropdown.ToolTip = "Align middle of the selected items according to height"
        '
        'ribButAlignRight_dropdown
        '
        Me.ribButAlignRight_dropdown.Image = CType(resources.GetObject("ribButAlignRight_dropdown.Image"), System.Drawing.Image)
        Me.ribButAlignRight_dropdown.SmallImage = CType(resources.GetObject("ribButAlignRight_dropdown.SmallImage"), System.Drawing.Image)
        Me.ribButAlignRight_dropdown.Text = "Align Rights"
        Me.ribButAlignRight_dropdown.ToolTip = "Align right sides of the selected items"
        '
        'ribButAlignTop_dropdown
        '
        Me.ribButAlignTop_dropdown.Image = CType(resources.GetObject("ribButAlignTop_dropdown.Image"), System.Drawing.Image)
        Me.ribButAlignTop_dropdown.SmallImage = CType(resources.GetObject("ribButAlignTop_dropdown.SmallImage"), System.Drawing.Image)
        Me.ribButAlignTop_dropdown.Text = "Align Tops"
        Me.ribButAlignTop_dropdown.ToolTip = "Align top sides of the selected items"
        '
        'ribButAlignCenter_dropdown
        '
        Me.ribButAlignCenter_dropdown.Image = CType(resources.GetObject("ribButAlignCenter_dropdown.Image"), System.Drawing.Image)
        Me.ribButAlignCenter_dropdown.SmallImage = CType(resources.GetObject("ribButAlignCenter_dropdown.SmallImage"), System.Drawing.Image)
        Me.ribButAlignCenter_dropdown.Text = "Align Centers"
        Me.ribButAlignCenter_dropdown.ToolTip = "Align middle of the selected items according to width"
        '
        'ribButAlignBottom_dropdown
        '
        Me.ribButAlignBottom_dropdown.Image = CType(resources.GetObject("ribButAlignBottom_dropdown.Image"), System.Drawing.Image)
        Me.ribButAlignBottom_dropdown.SmallImage = CType(resources.GetObject("ribButAlignBottom_dropdown.SmallImage"), System.Drawing.Image)
        Me.ribButAlignBottom_dropdown.Text = "Align Bottoms"
        Me.ribButAlignBottom_dropdown.ToolTip = "Align bottom sides of the selected items"
        '
        'ribButAlignBoth_dropdown
        '
        Me.ribButAlignBoth_dropdown.Image = CType(resources.GetObject("ribButAlignBoth_dropdown.Image"), System.Drawing.Image)
        Me.ribButAlignBoth_dropdown.SmallImage = CType(resources.GetObject("ribButAlignBoth_dropdown.SmallImage"), System.Drawing.Image)
        Me.ribButAlignBoth_dropdown.Text = "Align Midpoints"
        Me.ribButAlignBoth_dropdown.ToolTip = "Align midpoints of the selected items according to both height and width"
        '
        'ribButListOrdering
        '
        Me.ribButListOrdering.Buttons.Add(Me.ribButBringForward)
        Me.ribButListOrdering.Buttons.Add(Me.ribButSendBackward)
        Me.ribButListOrdering.Buttons.Add(Me.ribButBringFront)
        Me.ribButListOrdering.Buttons.Add(Me.ribButSendBack)
        Me.ribButListOrdering.ButtonsSizeMode = System.Windows.Forms.RibbonElementSizeMode.Medium
        Me.ribButListOrdering.DropDownItems.Add(Me.ribButBringForward_dropdown)
        Me.ribButListOrdering.DropDownItems.Add(Me.ribButSendBackward_dropdown)
        Me.ribButListOrdering.DropDownItems.Add(Me.ribButBringFront_dropdown)
        Me.ribButListOrdering.DropDownItems.Add(Me.ribButSendBack_dropdown)
        Me.ribButListOrdering.FlowToBottom = False
        Me.ribButListOrdering.Image = CType(resources.GetObject("ribButListOrdering.Image"), System.Drawing.Image)
        Me.ribButListOrdering.ItemsSizeInDropwDownMode = New System.Drawing.Size(7, 5)
        Me.ribButListOrdering.ItemsWideInLargeMode = 1
        Me.ribButListOrdering.ItemsWideInMediumMode = 1
        Me.ribButListOrdering.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Medium
        Me.ribButListOrdering.MinSizeMode = System.Windows.Forms.RibbonElementSizeMode.Compact
        Me.ribButListOrdering.Text = "Ordering"
        Me.ribButListOrdering.ToolTipTitle = "Ordering"
        '
        'ribButBringForward
        '
        Me.ribButBringForward.Image = CType(resources.GetObject("ribButBringForward.Image"), System.Drawing.Image)
        Me.ribButBringForward.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Medium
        Me.ribButBringForward.MinSizeMode = System.Windows.Forms.RibbonElementSizeMode.Compact
        Me.ribButBringForward.SmallImage = CType(resources.GetObject("ribButBringForward.SmallImage"), System.Drawing.Image)
        Me.ribButBringForward.Text = "Bring Forward"
        Me.ribButBringForward.ToolTip = "Bring the selected object foward so that it is hidden by fewer objects that are i" & _
            "n front of it"
        Me.ribButBringForward.ToolTipTitle = "Bring Forward"
        '
        'ribButSendBackward
        '
        Me.ribButSendBackward.Image = CType(resources.GetObject("ribButSendBackward.Image"), System.Drawing.Image)
        Me.ribButSendBackward.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Medium
        Me.ribButSendBackward.MinSizeMode = System.Windows.Forms.RibbonElementSizeMode.Compact
        Me.ribButSendBackward.SmallImage = CType(resources.GetObject("ribButSendBackward.SmallImage"), System.Drawing.Image)
        Me.ribButSendBackward.Text = "Send Backward"
        Me.ribButSendBackward.ToolTip = "Send the selected object backward so that it is hidden by the objects in front o" & _
            "f it"
        Me.ribButSendBackward.ToolTipTitle = "Send Backward"
        '
        'ribButBringFront
        '
        Me.ribButBringFront.Image = CType(resources.GetObject("ribButBringFront.Image"), System.Drawing.Image)
        Me.ribButBringFront.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Medium
        Me.ribButBringFront.SmallImage = CType(resources.GetObject("ribButBringFront.SmallImage"), System.Drawing.Image)
        Me.ribButBringFront.Text = "Bring to Front"
        Me.ribButBringFront.ToolTip = "Bring the selected object in front of all other objects so that no part of it is " & _
            "hidden behind another object"
        Me.ribButBringFront.ToolTipTitle = "Bring to Front"
        '
        'ribButSendBack
        '
        Me.ribButSendBack.Image = CType(resources.GetObject("ribButSendBack.Image"), System.Drawing.Image)
        Me.ribButSendBack.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Medium
        Me.ribButSendBack.SmallImage = CType(resources.GetObject("ribButSendBack.SmallImage"), System.Drawing.Image)
        Me.ribButSendBack.Text = "Send to Back"
        Me.ribButSendBack.ToolTip = "Send the selected object behind all other objects"
        Me.ribButSendBack.ToolTipTitle = "Send to Back"
        '
        'ribButBringForward_dropdown
        '
        Me.ribButBringForward_dropdown.Image = CType(resources.GetObject("ribButBringForward_dropdown.Image"), System.Drawing.Image)
        Me.ribButBringForward_dropdown.SmallImage = CType(resources.GetObject("ribButBringForward_dropdown.SmallImage"), System.Drawing.Image)
        Me.ribButBringForward_dropdown.Text = "Bring Forward"
        Me.ribButBringForward_dropdown.ToolTip = "Bring the selected object foward so that it is hidden by fewer objects that are i" & _
            "n front of it"
        Me.ribButBringForward_dropdown.ToolTipTitle = "Bring Forward"
        '
        'ribButSendBackward_dropdown
        '
        Me.ribButSendBackward_dropdown.Image = CType(resources.GetObject("ribButSendBackward_dropdown.Image"), System.Drawing.Image)
        Me.ribButSendBackward_dropdown.SmallImage = CType(resources.GetObject("ribButSendBackward_dropdown.SmallImage"), System.Drawing.Image)
        Me.ribButSendBackward_dropdown.Text = "Send Backward"
        Me.ribButSendBackward_dropdown.ToolTip = "Send the selected object backward so that it is hidden by the objects in front o" & _
            "f it"
        Me.ribButSendBackward_dropdown.ToolTipTitle = "Send Backward"
        '
        'ribButBringFront_dropdown
        '
        Me.ribButBringFront_dropdown.Image = CType(resources.GetObject("ribButBringFront_dropdown.Image"), System.Drawing.Image)
        Me.ribButBringFront_dropdown.SmallImage = CType(resources.GetObject("ribButBringFront_dropdown.SmallImage"), System.Drawing.Image)
        Me.ribButBringFront_dropdown.Text = "Bring to Front"
        Me.ribButBringFront_dropdown.ToolTip = "Bring the selected object in front of all other objects so that no part of it is " & _
            "hidden behind another object"
        Me.ribButBringFront_dropdown.ToolTipTitle = "Bring to Front"
        '
        'ribButSendBack_dropdown
        '
        Me.ribButSendBack_dropdown.Image = CType(resources.GetObject("ribButSendBack_dropdown.Image"), System.Drawing.Image)
        Me.ribButSendBack_dropdown.SmallImage = CType(resources.GetObject("ribButSendBack_dropdown.SmallImage"), System.Drawing.Image)
        Me.ribButSendBack_dropdown.Text = "Send to Back"
        Me.ribButSendBack_dropdown.ToolTip = "Send the selected object behind all other objects"
        Me.ribButSendBack_dropdown.ToolTipTitle = "Send to Back"
        '
        'ribButSpacingHorizontal
        '
        Me.ribButSpacingHorizontal.Image = CType(resources.GetObject("ribButSpacingHorizontal.Image"), System.Drawing.Image)
        Me.ribButSpacingHorizontal.SmallImage = CType(resources.GetObject("ribButSpacingHorizontal.SmallImage"), System.Drawing.Image)
        Me.ribButSpacingHorizontal.Text = "Space Horizontally"
        Me.ribButSpacingHorizontal.TextAlignment = System.Windows.Forms.RibbonItem.RibbonItemTextAlignment.Right
        Me.ribButSpacingHorizontal.ToolTip = "Space Horizontally"
        Me.ribButSpacingHorizontal.ToolTipTitle = "Evenly Space Selected Items Horizontally"
        '
        'ribButSpacingVertically
        '
        Me.ribButSpacingVertically.Image = CType(resources.GetObject("ribButSpacingVertically.Image"), System.Drawing.Image)
        Me.ribButSpacingVertically.SmallImage = CType(resources.GetObject("ribButSpacingVertically.SmallImage"), System.Drawing.Image)
        Me.ribButSpacingVertically.Text = "Space Vertically"
        Me.ribButSpacingVertically.TextAlignment = System.Windows.Forms.RibbonItem.RibbonItemTextAlignment.Right
        Me.ribButSpacingVertically.ToolTip = "Space Vertically"
        Me.ribButSpacingVertically.ToolTipTitle = "Evenly Space Selected Items Vertically"
        '
        'ribButSelectAll
        '
        Me.ribButSelectAll.Image = CType(resources.GetObject("ribButSelectAll.Image"), System.Drawing.Image)
        Me.ribButSelectAll.SmallImage = CType(resources.GetObject("ribButSelectAll.SmallImage"), System.Drawing.Image)
        Me.ribButSelectAll.Text = "Select All"
        Me.ribButSelectAll.ToolTip = "Select all objects on the label"
        Me.ribButSelectAll.ToolTipTitle = "Select All"
        '
        'ribPanelRotate
        '
        Me.ribPanelRotate.ButtonMoreVisible = False
        Me.ribPanelRotate.Image = CType(resources.GetObject("ribPanelRotate.Image"), System.Drawing.Image)
        Me.ribPanelRotate.Items.Add(Me.ribButRotateRight)
        Me.ribPanelRotate.Items.Add(Me.ribButRotateLeft)
        Me.ribPanelRotate.Text = "Rotate"
        '
        'ribButRotateRight
        '
        Me.ribButRotateRight.Image = CType(resources.GetObject("ribButRotateRight.Image"), System.Drawing.Image)
        Me.ribButRotateRight.SmallImage = CType(resources.GetObject("ribButRotateRight.SmallImage"), System.Drawing.Image)
        Me.ribButRotateRight.Text = "Rotate Right"
        Me.ribButRotateRight.ToolTip = "Rotate selected items right (clockwise)"
        '
        'ribButRotateLeft
        '
        Me.ribButRotateLeft.Image = CType(resources.GetObject("ribButRotateLeft.Image"), System.Drawing.Image)
        Me.ribButRotateLeft.SmallImage = CType(resources.GetObject("ribButRotateLeft.SmallImage"), System.Drawing.Image)
        Me.ribButRotateLeft.Text = "Rotate Left"
        Me.ribButRotateLeft.ToolTip = "Rotate selected items left (counter-clockwise)"
        '
        'ribPanelInsert
        '
        Me.ribPanelInsert.ButtonMoreEnabled = False
        Me.ribPanelInsert.ButtonMoreVisible = False
        Me.ribPanelInsert.Image = CType(resources.GetObject("ribPanelInsert.Image"), System.Drawing.Image)
        Me.ribPanelInsert.Items.Add(Me.ribButInsertText)
        Me.ribPanelInsert.Items.Add(Me.ribButInsertImage)
        Me.ribPanelInsert.Items.Add(Me.ribButInsertBarcode)
        Me.ribPanelInsert.Items.Add(Me.ribButInsertPDF417Barcode)
        Me.ribPanelInsert.Items.Add(Me.ribButInsertMaxicodeBarcode)
        Me.ribPanelInsert.Items.Add(Me.ribButInsertDatamatrixBarcode)
        Me.ribPanelInsert.Items.Add(Me.ribButInsertAztecBarcode)
        Me.ribPanelInsert.Items.Add(Me.ribButInsertQRCodeBarcode)
        Me.ribPanelInsert.Items.Add(Me.ribButInsertRSSBarcode)
        Me.ribPanelInsert.Items.Add(Me.ribButInsertMICR)
        Me.ribPanelInsert.Items.Add(Me.ribButInsertLine)
        Me.ribPanelInsert.Items.Add(Me.ribButInsertEllipse)
        Me.ribPanelInsert.Items.Add(Me.ribButInsertRectangle)
        Me.ribPanelInsert.Text = "Insert"
        '
        'ribButInsertText
        '
        Me.ribButInsertText.Image = CType(resources.GetObject("ribButInsertText.Image"), System.Drawing.Image)
        Me.ribButInsertText.SmallImage = CType(resources.GetObject("ribButInsertText.SmallImage"), System.Drawing.Image)
        Me.ribButInsertText.ToolTip = "Add Text"
        '
        'ribButInsertImage
        '
        Me.ribButInsertImage.Image = CType(resources.GetObject("ribButInsertImage.Image"), System.Drawing.Image)
        Me.ribButInsertImage.SmallImage = CType(resources.GetObject("ribButInsertImage.SmallImage"), System.Drawing.Image)
        Me.ribButInsertImage.Text = ""
        Me.ribButInsertImage.ToolTip = "Add Image"
        '
        'ribButInsertBarcode
        '
        Me.ribButInsertBarcode.Image = CType(resources.GetObject("ribButInsertBarcode.Image"), System.Drawing.Image)
        Me.ribButInsertBarcode.SmallImage = CType(resources.GetObject("ribButInsertBarcode.SmallImage"), System.Drawing.Image)
        Me.ribButInsertBarcode.Text = ""
        Me.ribButInsertBarcode.ToolTip = "Add Linear Barcode"
        '
        'ribButInsertPDF417Barcode
        '
        Me.ribButInsertPDF417Barcode.Image = CType(resources.GetObject("ribButInsertPDF417Barcode.Image"), System.Drawing.Image)
        Me.ribButInsertPDF417Barcode.SmallImage = CType(resources.GetObject("ribButInsertPDF417Barcode.SmallImage"), System.Drawing.Image)
        Me.ribButInsertPDF417Barcode.Text = ""
        Me.ribButInsertPDF417Barcode.ToolTip = "Add PDF417 Barcode"
        '
        'ribButInsertMaxicodeBarcode
        '
        Me.ribButInsertMaxicodeBarcode.Image = CType(resources.GetObject("ribButInsertMaxicodeBarcode.Image"), System.Drawing.Image)
        Me.ribButInsertMaxicodeBarcode.SmallImage = CType(resources.GetObject("ribButInsertMaxicodeBarcode.SmallImage"), System.Drawing.Image)
        Me.ribButInsertMaxicodeBarcode.Text = ""
        Me.ribButInsertMaxicodeBarcode.ToolTip = "Add Maxicode Barcode"
        '
        'ribButInsertDatamatrixBarcode
        '
        Me.ribButInsertDatamatrixBarcode.Image = CType(resources.GetObject("ribButInsertDatamatrixBarcode.Image"), System.Drawing.Image)
        Me.ribButInsertDatamatrixBarcode.SmallImage = CType(resources.GetObject("ribButInsertDatamatrixBarcode.SmallImage"), System.Drawing.Image)
        Me.ribButInsertDatamatrixBarcode.Text = ""
        Me.ribButInsertDatamatrixBarcode.ToolTip = "Add Datamatrix Barcode"
        '
        'ribButInsertAztecBarcode
        '
        Me.ribButInsertAztecBarcode.Image = CType(resources.GetObject("ribButInsertAztecBarcode.Image"), System.Drawing.Image)
        Me.ribButInsertAztecBarcode.SmallImage = CType(resources.GetObject("ribButInsertAztecBarcode.SmallImage"), System.Drawing.Image)
        Me.ribButInsertAztecBarcode.Text = ""
        Me.ribButInsertAztecBarcode.ToolTip = "Add Aztec Barcode"
        '
        'ribButInsertQRCodeBarcode
        '
        Me.ribButInsertQRCodeBarcode.Image = CType(resources.GetObject("ribButInsertQRCodeBarcode.Image"), System.Drawing.Image)
        Me.ribButInsertQRCodeBarcode.SmallImage = CType(resources.GetObject("ribButInsertQRCodeBarcode.SmallImage"), System.Drawing.Image)
        Me.ribButInsertQRCodeBarcode.Text = ""
        Me.ribButInsertQRCodeBarcode.ToolTip = "Add QRCode Barcode"
        '
        'ribButInsertRSSBarcode
        '
        Me.ribButInsertRSSBarcode.Image = CType(resources.GetObject("ribButInsertRSSBarcode.Image"), System.Drawing.Image)
        Me.ribButInsertRSSBarcode.SmallImage = CType(resources.GetObject("ribButInsertRSSBarcode.SmallImage"), System.Drawing.Image)
        Me.ribButInsertRSSBarcode.Text = ""
        Me.ribButInsertRSSBarcode.ToolTip = "Add GS1 DataBar Barcode"
        '
        'ribButInsertMICR
        '
        Me.ribButInsertMICR.Image = CType(resources.GetObject("ribButInsertMICR.Image"), System.Drawing.Image)
        Me.ribButInsertMICR.SmallImage = CType(resources.GetObject("ribButInsertMICR.SmallImage"), System.Drawing.Image)
        Me.ribButInsertMICR.Text = ""
        Me.ribButInsertMICR.ToolTip = "Add MICR Component"
        '
        'ribButInsertLine
        '
        Me.ribButInsertLine.DropDownItems.Add(Me.ribButInsertLineVertical)
        Me.ribButInsertLine.DropDownItems.Add(Me.ribButInsertLineHorizontal)
        Me.ribButInsertLine.Image = CType(resources.GetObject("ribButInsertLine.Image"), System.Drawing.Image)
        Me.ribButInsertLine.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Compact
        Me.ribButInsertLine.SmallImage = CType(resources.GetObject("ribButInsertLine.SmallImage"), System.Drawing.Image)
        Me.ribButInsertLine.Style = System.Windows.Forms.RibbonButtonStyle.SplitDropDown
        Me.ribButInsertLine.Text = ""
        Me.ribButInsertLine.ToolTip = "Add Line"
        '
        'ribButInsertLineVertical
        '
        Me.ribButInsertLineVertical.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Left
        Me.ribButInsertLineVertical.Image = CType(resources.GetObject("ribButInsertLineVertical.Image"), System.Drawing.Image)
        Me.ribButInsertLineVertical.SmallImage = CType(resources.GetObject("ribButInsertLineVertical.SmallImage"), System.Drawing.Image)
        Me.ribButInsertLineVertical.ToolTip = "Add Vertical Line"
        '
        'ribButInsertLineHorizontal
        '
        Me.ribButInsertLineHorizontal.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Left
        Me.ribButInsertLineHorizontal.Image = CType(resources.GetObject("ribButInsertLineHorizontal.Image"), System.Drawing.Image)
        Me.ribButInsertLineHorizontal.SmallImage = CType(resources.GetObject("ribButInsertLineHorizontal.SmallImage"), System.Drawing.Image)
        Me.ribButInsertLineHorizontal.Text = ""
        Me.ribButInsertLineHorizontal.ToolTip = "Add Horizontal Line"
        '
        'ribButInsertEllipse
        '
        Me.ribButInsertEllipse.Image = CType(resources.GetObject("ribButInsertEllipse.Image"), System.Drawing.Image)
        Me.ribButInsertEllipse.SmallImage = CType(resources.GetObject("ribButInsertEllipse.SmallImage"), System.Drawing.Image)
        Me.ribButInsertEllipse.Text = ""
        Me.ribButInsertEllipse.ToolTip = "Add Ellipse"
        '
        'ribButInsertRectangle
        '
        Me.ribButInsertRectangle.Image = CType(resources.GetObject("ribButInsertRectangle.Image"), System.Drawing.Image)
        Me.ribButInsertRectangle.SmallImage = CType(resources.GetObject("ribButInsertRectangle.SmallImage"), System.Drawing.Image)
        Me.ribButInsertRectangle.Text = ""
        Me.ribButInsertRectangle.ToolTip = "Add Rectangle"
        '
        'ribPanelProperties
        '
        Me.ribPanelProperties.ButtonMoreEnabled = False
        Me.ribPanelProperties.ButtonMoreVisible = False
        Me.ribPanelProperties.Image = CType(resources.GetObject("ribPanelProperties.Image"), System.Drawing.Image)
        Me.ribPanelProperties.Items.Add(Me.ribButUndo)
        Me.ribPanelProperties.Items.Add(Me.ribButRedo)
        Me.ribPanelProperties.Items.Add(Me.ribButProperties)
        Me.ribPanelProperties.Text = "Edit"
        '
        'ribButUndo
        '
        Me.ribButUndo.Image = CType(resources.GetObject("ribButUndo.Image"), System.Drawing.Image)
        Me.ribButUndo.SmallImage = CType(resources.GetObject("ribButUndo.SmallImage"), System.Drawing.Image)
        Me.ribButUndo.Text = ""
        Me.ribButUndo.TextAlignment = System.Windows.Forms.RibbonItem.RibbonItemTextAlignment.Center
        '
        'ribButRedo
        '
        Me.ribButRedo.Image = CType(resources.GetObject("ribButRedo.Image"), System.Drawing.Image)
        Me.ribButRedo.SmallImage = CType(resources.GetObject("ribButRedo.SmallImage"), System.Drawing.Image)
        Me.ribButRedo.Text = ""
        '
        'ribButProperties
        '
        Me.ribButProperties.Image = CType(resources.GetObject("ribButProperties.Image"), System.Drawing.Image)
        Me.ribButProperties.SmallImage = CType(resources.GetObject("ribButProperties.SmallImage"), System.Drawing.Image)
        Me.ribButProperties.Text = "Item Properties"
        '
        'ribPanelDelete
        '
        Me.ribPanelDelete.ButtonMoreVisible = False
        Me.ribPanelDelete.Image = CType(resources.GetObject("ribPanelDelete.Image"), System.Drawing.Image)
        Me.ribPanelDelete.Items.Add(Me.ribButDelete)
        Me.ribPanelDelete.Text = "Delete"
        '
        'ribButDelete
        '
        Me.ribButDelete.Image = CType(resources.GetObject("ribButDelete.Image"), System.Drawing.Image)
        Me.ribButDelete.SmallImage = CType(resources.GetObject("ribButDelete.SmallImage"), System.Drawing.Image)
        Me.ribButDelete.Text = ""
        Me.ribButDelete.ToolTip = "Delete selected items"
        '
        'ribTabView
        '
        Me.ribTabView.Panels.Add(Me.ribPanelZoom2)
        Me.ribTabView.Panels.Add(Me.ribPanelMeasurement)
        Me.ribTabView.Panels.Add(Me.ribPanelAdvancedView)
        Me.ribTabView.Text = "View"
        '
        'ribPanelZoom2
        '
        Me.ribPanelZoom2.ButtonMoreVisible = False
        Me.ribPanelZoom2.Image = CType(resources.GetObject("ribPanelZoom2.Image"), System.Drawing.Image)
        Me.ribPanelZoom2.Items.Add(Me.ribButZoomIn2)
        Me.ribPanelZoom2.Items.Add(Me.ribButZoomOut2)
        Me.ribPanelZoom2.Text = "Zoom"
        '
        'ribButZoomIn2
        '
        Me.ribButZoomIn2.Image = CType(resources.GetObject("ribButZoomIn2.Image"), System.Drawing.Image)
        Me.ribButZoomIn2.SmallImage = CType(resources.GetObject("ribButZoomIn2.SmallImage"), System.Drawing.Image)
        Me.ribButZoomIn2.Text = "Zoom In"
        '
        'ribButZoomOut2
        '
        Me.ribButZoomOut2.Image = CType(resources.GetObject("ribButZoomOut2.Image"), System.Drawing.Image)
        Me.ribButZoomOut2.SmallImage = CType(resources.GetObject("ribButZoomOut2.SmallImage"), System.Drawing.Image)
        Me.ribButZoomOut2.Text = "Zoom Out"
        '
        'ribPanelMeasurement
        '
        Me.ribPanelMeasurement.ButtonMoreVisible = False
        Me.ribPanelMeasurement.Image = CType(resources.GetObject("ribPanelMeasurement.Image"), System.Drawing.Image)
        Me.ribPanelMeasurement.Items.Add(Me.ribButMeasureInches)
        Me.ribPanelMeasurement.Items.Add(Me.ribButMeasureCM)
        Me.ribPanelMeasurement.Items.Add(Me.RibbonSeparator2)
        Me.ribPanelMeasurement.Items.Add(Me.ribCbShowGridLines)
        Me.ribPanelMeasurement.Text = "Measurement"
        '
        'ribButMeasureInches
        '
        Me.ribButMeasureInches.Checked = True
        Me.ribButMeasureInches.CheckedGroup = "ribCheckGroupMeasure"
        Me.ribButMeasureInches.CheckOnClick = True
        Me.ribButMeasureInches.Image = CType(resources.GetObject("ribButMeasureInches.Image"), System.Drawing.Image)
        Me.ribButMeasureInches.SmallImage = CType(resources.GetObject("ribButMeasureInches.SmallImage"), System.Drawing.Image)
        Me.ribButMeasureInches.Text = "Inches"
        '
        'ribButMeasureCM
        '
        Me.ribButMeasureCM.CheckedGroup = "ribCheckGroupMeasure"
        Me.ribButMeasureCM.CheckOnClick = True
        Me.ribButMeasureCM.Image = CType(resources.GetObject("ribButMeasureCM.Image"), System.Drawing.Image)
        Me.ribButMeasureCM.SmallImage = CType(resources.GetObject("ribButMeasureCM.SmallImage"), System.Drawing.Image)
        Me.ribButMeasureCM.Text = "Centimeters"
        '
        'ribCbShowGridLines
        '
        Me.ribCbShowGridLines.Checked = True
        Me.ribCbShowGridLines.Text = "Gridlines"
        '
        'ribPanelAdvancedView
        '
        Me.ribPanelAdvancedView.ButtonMoreVisible = False
        Me.ribPanelAdvancedView.Image = CType(resources.GetObject("ribPanelAdvancedView.Image"), System.Drawing.Image)
        Me.ribPanelAdvancedView.Items.Add(Me.ribButClassicView)
        Me.ribPanelAdvancedView.Items.Add(Me.ribCbThemeBlack)
        Me.ribPanelAdvancedView.Items.Add(Me.ribCbThemeBlue)
        Me.ribPanelAdvancedView.Text = "Advanced View"
        '
        'ribButClassicView
        '
        Me.ribButClassicView.Image = CType(resources.GetObject("ribButClassicView.Image"), System.Drawing.Image)
        Me.ribButClassicView.SmallImage = CType(resources.GetObject("ribButClassicView.SmallImage"), System.Drawing.Image)
        Me.ribButClassicView.Text = "Classic View"
        '
        'ribCbThemeBlack
        '
        Me.ribCbThemeBlack.Checked = True
        Me.ribCbThemeBlack.CheckedGroup = "Theme"
        Me.ribCbThemeBlack.Text = "Black Theme"
        Me.ribCbThemeBlack.Visible = False
        '
        'ribCbThemeBlue
        '
        Me.ribCbThemeBlue.CheckedGroup = "Theme"
        Me.ribCbThemeBlue.Text = "Blue Theme"
        Me.ribCbThemeBlue.Visible = False
        '
        'ribTabTools
        '
        Me.ribTabTools.Panels.Add(Me.ribPanelDatasets)
        Me.ribTabTools.Panels.Add(Me.ribPanelAdvancedTools)
        Me.ribTabTools.Text = "Tools"
        '
        'ribPanelDatasets
        '
        Me.ribPanelDatasets.ButtonMoreVisible = False
        Me.ribPanelDatasets.Image = CType(resources.GetObject("ribPanelDatasets.Image"), System.Drawing.Image)
        Me.ribPanelDatasets.Items.Add(Me.ribButDataSetsCreate)
        Me.ribPanelDatasets.Items.Add(Me.ribButDataSetsEdit)
        Me.ribPanelDatasets.Items.Add(Me.ribButDataSetsLink)
        Me.ribPanelDatasets.Items.Add(Me.ribButDataSetsManage)
        Me.ribPanelDatasets.Items.Add(Me.ribButDataSetsSync)
        Me.ribPanelDatasets.Text = "Data Sets"
        '
        'ribButDataSetsCreate
        '
        Me.ribButDataSetsCreate.Image = CType(resources.GetObject("ribButDataSetsCreate.Image"), System.Drawing.Image)
        Me.ribButDataSetsCreate.SmallImage = CType(resources.GetObject("ribButDataSetsCreate.SmallImage"), System.Drawing.Image)
        Me.ribButDataSetsCreate.Text = "Create"
        Me.ribButDataSetsCreate.ToolTip = "Create a data set"
        Me.ribButDataSetsCreate.ToolTipTitle = "Create"
        '
        'ribButDataSetsEdit
        '
        Me.ribButDataSetsEdit.Image = CType(resources.GetObject("ribButDataSetsEdit.Image"), System.Drawing.Image)
        Me.ribButDataSetsEdit.SmallImage = CType(resources.GetObject("ribButDataSetsEdit.SmallImage"), System.Drawing.Image)
        Me.ribButDataSetsEdit.Text = "Edit"
        Me.ribButDataSetsEdit.TextAlignment = System.Windows.Forms.RibbonItem.RibbonItemTextAlignment.Center
        Me.ribButDataSetsEdit.ToolTip = "Edit existing data set"
        Me.ribButDataSetsEdit.ToolTipTitle = "Edit"
        '
        'ribButDataSetsLink
        '
        Me.ribButDataSetsLink.Image = CType(resources.GetObject("ribButDataSetsLink.Image"), System.Drawing.Image)
        Me.ribButDataSetsLink.SmallImage = CType(resources.GetObject("ribButDataSetsLink.SmallImage"), System.Drawing.Image)
        Me.ribButDataSetsLink.Text = "Link"
        Me.ribButDataSetsLink.ToolTip = "Link external data set"
        Me.ribButDataSetsLink.ToolTipTitle = "Link"
        '
        'ribButDataSetsManage
        '
        Me.ribButDataSetsManage.Image = CType(resources.GetObject("ribButDataSetsManage.Image"), System.Drawing.Image)
        Me.ribButDataSetsManage.SmallImage = CType(resources.GetObject("ribButDataSetsManage.SmallImage"), System.Drawing.Image)
        Me.ribButDataSetsManage.Text = "Manage"
        Me.ribButDataSetsManage.ToolTip = "Manage data sets"
        Me.ribButDataSetsManage.ToolTipTitle = "Manage"
        '
        'ribButDataSetsSync
        '
        Me.ribButDataSetsSync.Image = CType(resources.GetObject("ribButDataSetsSync.Image"), System.Drawing.Image)
        Me.ribButDataSetsSync.SmallImage = CType(resources.GetObject("ribButDataSetsSync.SmallImage"), System.Drawing.Image)
        Me.ribButDataSetsSync.Text = "Sync"
        Me.ribButDataSetsSync.ToolTip = "Refresh label's values from linked data sets"
        Me.ribButDataSetsSync.ToolTipTitle = "Sync"
        '
        'ribPanelAdvancedTools
        '
        Me.ribPanelAdvancedTools.ButtonMoreVisible = False
        Me.ribPanelAdvancedTools.Image = CType(resources.GetObject("ribPanelAdvancedTools.Image"), System.Drawing.Image)
        Me.ribPanelAdvancedTools.Items.Add(Me.ribButAdvancedToolsExportLabel)
        Me.ribPanelAdvancedTools.Items.Add(Me.ribButAdvancedToolsConfigurePrinter)
        Me.ribPanelAdvancedTools.Items.Add(Me.ribButAdvancedToolsRenderingOptions)
        Me.ribPanelAdvancedTools.Text = "Advanced Tools"
        '
        'ribButAdvancedToolsExportLabel
        '
        Me.ribButAdvancedToolsExportLabel.Image = CType(resources.GetObject("ribButAdvancedToolsExportLabel.Image"), System.Drawing.Image)
        Me.ribButAdvancedToolsExportLabel.SmallImage = CType(resources.GetObject("ribButAdvancedToolsExportLabel.SmallImage"), System.Drawing.Image)
        Me.ribButAdvancedToolsExportLabel.Text = "Export"
        '
        'ribButAdvancedToolsConfigurePrinter
        '
        Me.ribButAdvancedToolsConfigurePrinter.Image = CType(resources.GetObject("ribButAdvancedToolsConfigurePrinter.Image"), System.Drawing.Image)
        Me.ribButAdvancedToolsConfigurePrinter.SmallImage = CType(resources.GetObject("ribButAdvancedToolsConfigurePrinter.SmallImage"), System.Drawing.Image)
        Me.ribButAdvancedToolsConfigurePrinter.Text = "Configure Printer"
        '
        'ribButAdvancedToolsRenderingOptions
        '
        Me.ribButAdvancedToolsRenderingOptions.Image = CType(resources.GetObject("ribButAdvancedToolsRenderingOptions.Image"), System.Drawing.Image)
        Me.ribButAdvancedToolsRenderingOptions.SmallImage = CType(resources.GetObject("ribButAdvancedToolsRenderingOptions.SmallImage"), System.Drawing.Image)
        Me.ribButAdvancedToolsRenderingOptions.Text = "Rendering Options"
        '
        'ribTabWindow
        '
        Me.ribTabWindow.Panels.Add(Me.ribPanelWindowArrangement)
        Me.ribTabWindow.Panels.Add(Me.ribPannelWindowOpenDocs)
        Me.ribTabWindow.Text = "Window"
        '
        'ribPanelWindowArrangement
        '
        Me.ribPanelWindowArrangement.ButtonMoreVisible = False
        Me.ribPanelWindowArrangement.Items.Add(Me.ribButWindowTileHorizontally)
        Me.ribPanelWindowArrangement.Items.Add(Me.ribButWindowTileVertically)
        Me.ribPanelWindowArrangement.Items.Add(Me.ribButWindowCascade)
        Me.ribPanelWindowArrangement.Text = "Window Arrangement"
        '
        'ribButWindowTileHorizontally
        '
        Me.ribButWindowTileHorizontally.Image = CType(resources.GetObject("ribButWindowTileHorizontally.Image"), System.Drawing.Image)
        Me.ribButWindowTileHorizontally.SmallImage = CType(resources.GetObject("ribButWindowTileHorizontally.SmallImage"), System.Drawing.Image)
        Me.ribButWindowTileHorizontally.Text = "Tile Horizontally"
        Me.ribButWindowTileHorizontally.ToolTip = "Tile Windows Horizontally"
        Me.ribButWindowTileHorizontally.ToolTipTitle = "Tile Horizontally"
        '
        'ribButWindowTileVertically
        '
        Me.ribButWindowTileVertically.Image = CType(resources.GetObject("ribButWindowTileVertically.Image"), System.Drawing.Image)
        Me.ribButWindowTileVertically.SmallImage = CType(resources.GetObject("ribButWindowTileVertically.SmallImage"), System.Drawing.Image)
        Me.ribButWindowTileVertically.Text = "Tile Vertically"
        Me.ribButWindowTileVertically.ToolTip = "Tile Windows Vertically"
        Me.ribButWindowTileVertically.ToolTipTitle = "Tile Vertically"
        '
        'ribButWindowCascade
        '
        Me.ribButWindowCascade.Image = CType(resources.GetObject("ribButWindowCascade.Image"), System.Drawing.Image)
        Me.ribButWindowCascade.SmallImage = CType(resources.GetObject("ribButWindowCascade.SmallImage"), System.Drawing.Image)
        Me.ribButWindowCascade.Text = "Cascade"
        Me.ribButWindowCascade.ToolTip = "Cascade Windows"
        Me.ribButWindowCascade.ToolTipTitle = "Cascade"
        '
        'ribPannelWindowOpenDocs
        '
        Me.ribPannelWindowOpenDocs.ButtonMoreVisible = False
        Me.ribPannelWindowOpenDocs.Items.Add(Me.ribWindowcmboDocuments)
        Me.ribPannelWindowOpenDocs.Text = "Open Documents"
        '
        'ribWindowcmboDocuments
        '
        Me.ribWindowcmboDocuments.Text = ""
        Me.ribWindowcmboDocuments.TextBoxText = ""
        Me.ribWindowcmboDocuments.TextBoxWidth = 150
        '
        'ribTabHelp
        '
        Me.ribTabHelp.Panels.Add(Me.RibbonPanel2)
        Me.ribTabHelp.Panels.Add(Me.ribPanelHelpReporting)
        Me.ribTabHelp.Panels.Add(Me.ribPanelHelpExtras)
        Me.ribTabHelp.Text = "Help"
        '
        'RibbonPanel2
        '
        Me.RibbonPanel2.ButtonMoreVisible = False
        Me.RibbonPanel2.Image = CType(resources.GetObject("RibbonPanel2.Image"), System.Drawing.Image)
        Me.RibbonPanel2.Items.Add(Me.ribButHelpManual)
        Me.RibbonPanel2.Items.Add(Me.ribButHelpOnline)
        Me.RibbonPanel2.Text = "Help"
        '
        'ribButHelpManual
        '
        Me.ribButHelpManual.Image = CType(resources.GetObject("ribButHelpManual.Image"), System.Drawing.Image)
        Me.ribButHelpManual.SmallImage = CType(resources.GetObject("ribButHelpManual.SmallImage"), System.Drawing.Image)
        Me.ribButHelpManual.Text = "Help Manual"
        '
        'ribButHelpOnline
        '
        Me.ribButHelpOnline.Image = CType(resources.GetObject("ribButHelpOnline.Image"), System.Drawing.Image)
        Me.ribButHelpOnline.SmallImage = CType(resources.GetObject("ribButHelpOnline.SmallImage"), System.Drawing.Image)
        Me.ribButHelpOnline.Text = "Online Help"
        '
        'ribPanelHelpReporting
        '
        Me.ribPanelHelpReporting.ButtonMoreVisible = False
        Me.ribPanelHelpReporting.Items.Add(Me.ribButHelpReportBug)
        Me.ribPanelHelpReporting.Items.Add(Me.ribButHelpRequestFeature)
        Me.ribPanelHelpReporting.Text = "Reporting"
        '
        'ribButHelpReportBug
        '
        Me.ribButHelpReportBug.Image = CType(resources.GetObject("ribButHelpReportBug.Image"), System.Drawing.Image)
        Me.ribButHelpReportBug.SmallImage = CType(resources.GetObject("ribButHelpReportBug.SmallImage"), System.Drawing.Image)
        Me.ribButHelpReportBug.Text = "Report Bugs"
        '
        'ribButHelpRequestFeature
        '
        Me.ribButHelpRequestFeature.Image = CType(resources.GetObject("ribButHelpRequestFeature.Image"), System.Drawing.Image)
        Me.ribButHelpRequestFeature.SmallImage = CType(resources.GetObject("ribButHelpRequestFeature.SmallImage"), System.Drawing.Image)
        Me.ribButHelpRequestFeature.Text = "Request Features"
        '
        'ribPanelHelpExtras
        '
        Me.ribPanelHelpExtras.ButtonMoreVisible = False
        Me.ribPanelHelpExtras.Image = CType(resources.GetObject("ribPanelHelpExtras.Image"), System.Drawing.Image)
        Me.ribPanelHelpExtras.Items.Add(Me.ribButHelpOrder)
        Me.ribPanelHelpExtras.Items.Add(Me.ribButHelpAbout)
        Me.ribPanelHelpExtras.Text = "Extras"
        '
        'ribButHelpOrder
        '
        Me.ribButHelpOrder.Image = CType(resources.GetObject("ribButHelpOrder.Image"), System.Drawing.Image)
        Me.ribButHelpOrder.SmallImage = CType(resources.GetObject("ribButHelpOrder.SmallImage"), System.Drawing.Image)
        Me.ribButHelpOrder.Text = "Order More"
        '
        'ribButHelpAbout
        '
        Me.ribButHelpAbout.Image = CType(resources.GetObject("ribButHelpAbout.Image"), System.Drawing.Image)
        Me.ribButHelpAbout.SmallImage = CType(resources.GetObject("ribButHelpAbout.SmallImage"), System.Drawing.Image)
        Me.ribButHelpAbout.Text = "App  Info"
        '
        'RibbonCheckBox2
        '
        Me.RibbonCheckBox2.Text = "RibbonCheckBox2"
        '
        'RibbonTab1
        '
        Me.RibbonTab1.Text = Nothing
        '
        'RibbonOrbMenuItem1
        '
        Me.RibbonOrbMenuItem1.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Left
        Me.RibbonOrbMenuItem1.Image = CType(resources.GetObject("RibbonOrbMenuItem1.Image"), System.Drawing.Image)
        Me.RibbonOrbMenuItem1.SmallImage = CType(resources.GetObject("RibbonOrbMenuItem1.SmallImage"), System.Drawing.Image)
        '
        'RibbonOrbMenuItem2
        '
        Me.RibbonOrbMenuItem2.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Left
        Me.RibbonOrbMenuItem2.Image = CType(resources.GetObject("RibbonOrbMenuItem2.Image"), System.Drawing.Image)
        Me.RibbonOrbMenuItem2.SmallImage = CType(resources.GetObject("RibbonOrbMenuItem2.SmallImage"), System.Drawing.Image)
        '
        'RibbonOrbOptionButton1
        '
        Me.RibbonOrbOptionButton1.Image = CType(resources.GetObject("RibbonOrbOptionButton1.Image"), System.Drawing.Image)
        Me.RibbonOrbOptionButton1.SmallImage = CType(resources.GetObject("RibbonOrbOptionButton1.SmallImage"), System.Drawing.Image)
        '
        'frmMidaDexMain
        '
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1093, 319)
        Me.Controls.Add(Me.Ribbon1)
        Me.Controls.Add(Me.butClosePreview)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.tbLeftToolBar)
        Me.Controls.Add(Me.tbTopToolBar)
        Me.MinimumSize = New System.Drawing.Size(520, 319)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Menu = Me.MainMenu1
        Me.Name = "frmMidaDexMain"
        Me.Text = "Northwind Barcode Label Designer"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.StatusBarPanel3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
