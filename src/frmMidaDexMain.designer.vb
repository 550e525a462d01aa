Partial Public Class frmMidaDexMain
    Inherits System.Windows.Forms.RibbonForm

#Region " Required Designer variables. "

    Private components As System.ComponentModel.IContainer
    Private Const WM_SETREDRAW As Integer = &HB
    Private Declare Auto Function SendMessage Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer

    Friend WithEvents ribButWindowTileVertically As System.Windows.Forms.RibbonButton
    Friend WithEvents ribPannelWindowOpenDocs As System.Windows.Forms.RibbonPanel
    Friend WithEvents ribWindowcmboDocuments As System.Windows.Forms.RibbonComboBox
    Friend WithEvents miEditSpacing As System.Windows.Forms.MenuItem
    Friend WithEvents miEditSpacingHorizontal As System.Windows.Forms.MenuItem
    Friend WithEvents miEditSpacingVertical As System.Windows.Forms.MenuItem
    Friend WithEvents tbRotationSeperator1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbSpacingHorizontal As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbSpacingVertical As System.Windows.Forms.ToolBarButton
    Friend WithEvents ribButSpacingHorizontal As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButSpacingVertically As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButClassicView As System.Windows.Forms.RibbonButton

#End Region

    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents miFile As System.Windows.Forms.MenuItem
    Friend WithEvents miFileNew As System.Windows.Forms.MenuItem
    Friend WithEvents miFileOpen As System.Windows.Forms.MenuItem
    Friend WithEvents miFileClose As System.Windows.Forms.MenuItem
    Friend WithEvents miFileSave As System.Windows.Forms.MenuItem
    Friend WithEvents miFilePrint As System.Windows.Forms.MenuItem
    Friend WithEvents miFileExit As System.Windows.Forms.MenuItem
    Friend WithEvents miEdit As System.Windows.Forms.MenuItem
    Friend WithEvents miEditOrder As System.Windows.Forms.MenuItem
    Friend WithEvents miOrderBringFront As System.Windows.Forms.MenuItem
    Friend WithEvents miEditOrderSendBack As System.Windows.Forms.MenuItem
    Friend WithEvents miEditRotate As System.Windows.Forms.MenuItem
    Friend WithEvents miEditRotateClockwise As System.Windows.Forms.MenuItem
    Friend WithEvents miEditRotateFlip As System.Windows.Forms.MenuItem
    Friend WithEvents miEditRotateCounterClockwise As System.Windows.Forms.MenuItem
    Friend WithEvents miEditAlign As System.Windows.Forms.MenuItem
    Friend WithEvents miEditAlignHorizontal As System.Windows.Forms.MenuItem
    Friend WithEvents miEditAlignHorizontalTop As System.Windows.Forms.MenuItem
    Friend WithEvents miEditAlignHorizontalMiddle As System.Windows.Forms.MenuItem
    Friend WithEvents miEditAlignHorizontalBottom As System.Windows.Forms.MenuItem
    Friend WithEvents miEditAlignVertical As System.Windows.Forms.MenuItem
    Friend WithEvents miEditAlignVerticalLeft As System.Windows.Forms.MenuItem
    Friend WithEvents miEditAlignVerticalMiddle As System.Windows.Forms.MenuItem
    Friend WithEvents miEditAlignVerticalRight As System.Windows.Forms.MenuItem
    Friend WithEvents miEditAlignCenter As System.Windows.Forms.MenuItem
    Friend WithEvents miEditProperties As System.Windows.Forms.MenuItem
    Friend WithEvents miFileSeperator1 As System.Windows.Forms.MenuItem
    Friend WithEvents miFileSeperator2 As System.Windows.Forms.MenuItem
    Friend WithEvents miEditSeperator1 As System.Windows.Forms.MenuItem
    Friend WithEvents miEditAddItem As System.Windows.Forms.MenuItem
    Friend WithEvents miEditAddItemText As System.Windows.Forms.MenuItem
    Friend WithEvents miEditAddItemImage As System.Windows.Forms.MenuItem
    Friend WithEvents miEditAddItemBarcode As System.Windows.Forms.MenuItem
    Friend WithEvents miEditAddItemShape As System.Windows.Forms.MenuItem
    Friend WithEvents miEditAddItemShapeEllipse As System.Windows.Forms.MenuItem
    Friend WithEvents miEditAddItemShapeRectangle As System.Windows.Forms.MenuItem
    Friend WithEvents miEditSeperator2 As System.Windows.Forms.MenuItem
    Friend WithEvents miEditCopy As System.Windows.Forms.MenuItem
    Friend WithEvents miEditPaste As System.Windows.Forms.MenuItem
    Friend WithEvents miEditSeperator3 As System.Windows.Forms.MenuItem
    Friend WithEvents miEditUndo As System.Windows.Forms.MenuItem
    Friend WithEvents miEditSeperator4 As System.Windows.Forms.MenuItem
    Friend WithEvents miEditRedo As System.Windows.Forms.MenuItem
    Friend WithEvents miHelp As System.Windows.Forms.MenuItem
    Friend WithEvents miHelpSeperator1 As System.Windows.Forms.MenuItem
    Friend WithEvents miHelpAbout As System.Windows.Forms.MenuItem
    Friend WithEvents miWindow As System.Windows.Forms.MenuItem
    Friend WithEvents miWindowTileHoritonally As System.Windows.Forms.MenuItem
    Friend WithEvents miWindowTileVertically As System.Windows.Forms.MenuItem
    Friend WithEvents miWindowCascade As System.Windows.Forms.MenuItem
    Friend WithEvents miEditSeperator5 As System.Windows.Forms.MenuItem
End Class
