' Declares the main form's classic menu items, toolbar buttons, status bar, tooltip, preview
' button and ribbon controls as Friend WithEvents fields of the partial form class, whose base is
' RibbonForm. Because each field is WithEvents, any method of the class that names one in a
' Handles clause is attached to the events of whatever control the field is set to, and detached
' from the previous one. Setting a field to Nothing drops those handlers. Option Strict Off
' applies to this file only and permits late binding and implicit narrowing conversions here.
Option Strict Off
Option Explicit On
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports System.Security.AccessControl
Imports System.Security.Principal
Imports Microsoft.Win32

Partial Public Class frmMidaDexMain
    Inherits System.Windows.Forms.RibbonForm


    ''' <summary>
    ''' Friend access lets any code in the same assembly reach these controls directly, not only the
    ''' form itself.
    ''' </summary>
    Friend WithEvents miEditAddItemBarcodeDataMatrix As System.Windows.Forms.MenuItem
    Friend WithEvents miEditAddItemBarcodeRSS As System.Windows.Forms.MenuItem
    Friend WithEvents miToolsDataSetsCreateExternalData As System.Windows.Forms.MenuItem
    Friend WithEvents miToolsDataSetsLinkExternalData As System.Windows.Forms.MenuItem
    Friend WithEvents miToolsDataSetsEditDataSet As System.Windows.Forms.MenuItem
    Friend WithEvents miToolsDataSets As System.Windows.Forms.MenuItem
    Friend WithEvents miToolsDataSetsManageDataSets As System.Windows.Forms.MenuItem
    Friend WithEvents myHelpProvider1 As myHelpProvider
    Friend WithEvents miFileSeperator3 As System.Windows.Forms.MenuItem
    Friend WithEvents miFileSeperator4 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' A parent recent-files item is followed by ten numbered slots, 1 to 10. Slots 1 to 4 are
    ''' declared here and 5 to 10 further down, so changing the slot count means editing both
    ''' groups.
    ''' </summary>
    Friend WithEvents miFileRecentFiles As System.Windows.Forms.MenuItem
    Friend WithEvents miFileRecentFiles1 As System.Windows.Forms.MenuItem
    Friend WithEvents miFileRecentFiles2 As System.Windows.Forms.MenuItem
    Friend WithEvents miFileRecentFiles3 As System.Windows.Forms.MenuItem
    Friend WithEvents miFileRecentFiles4 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' RFID encoding has both a toolbar button and an Edit menu item, so the two handlers must stay
    ''' in step.
    ''' </summary>
    Friend WithEvents tbRFIDEncoding As System.Windows.Forms.ToolBarButton
    Friend WithEvents miEditRFIDEncoding As System.Windows.Forms.MenuItem
    Friend WithEvents miToolsRemoveRFID As System.Windows.Forms.MenuItem
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents miEditAddItemRFID As System.Windows.Forms.MenuItem
    Friend WithEvents miFileRecentFiles5 As System.Windows.Forms.MenuItem
    Friend WithEvents miFileRecentFiles6 As System.Windows.Forms.MenuItem
    Friend WithEvents miFileRecentFiles7 As System.Windows.Forms.MenuItem
    Friend WithEvents miFileRecentFiles8 As System.Windows.Forms.MenuItem
    Friend WithEvents miFileRecentFiles9 As System.Windows.Forms.MenuItem
    Friend WithEvents miFileRecentFiles10 As System.Windows.Forms.MenuItem
    Friend WithEvents miHelpPrintableUserManual As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Only panels 3 and 4 get fields; any other panel on StatusBar1 has no named reference in this
    ''' class.
    ''' </summary>
    Friend WithEvents StatusBarPanel3 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel4 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents miToolsSeperatePrintJobsByLabel As System.Windows.Forms.MenuItem
    Friend WithEvents miHelpSeperator2 As System.Windows.Forms.MenuItem
    Friend WithEvents miHelpReportABug As System.Windows.Forms.MenuItem
    Friend WithEvents miHelpRequestAFeature As System.Windows.Forms.MenuItem
    Friend WithEvents miEditAddItemMICR As System.Windows.Forms.MenuItem
    Friend WithEvents tbAddMicr As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbSeparator7 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbDBRefresh As System.Windows.Forms.ToolBarButton
    Friend WithEvents miToolsAdvancedRenderingOptions As System.Windows.Forms.MenuItem
    Friend WithEvents butClosePreview As System.Windows.Forms.Button
    ''' <summary>
    ''' A single ToolTip component can serve many controls, each given its own text through
    ''' SetToolTip.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents miEditAddItemBarcodeAztec As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Aztec and QR Code barcodes each appear both as a toolbar button and as an Edit menu item
    ''' (tbAddBarcode_QRCode beside miEditAddItemBarcodeQRCode).
    ''' </summary>
    Friend WithEvents tbAddBarcode_Aztec As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbAddBarcode_QRCode As System.Windows.Forms.ToolBarButton
    Friend WithEvents miEditAddItemBarcodeQRCode As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' The ribbon fields sit alongside the classic MenuItem and ToolBarButton fields above, so a
    ''' command can be reachable from more than one control.
    ''' </summary>
    Friend WithEvents Ribbon1 As System.Windows.Forms.Ribbon
    Friend WithEvents ribButQuickAccessNew As System.Windows.Forms.RibbonButton
    Friend WithEvents ribTabHome As System.Windows.Forms.RibbonTab
    Friend WithEvents ribPanelClipboard As System.Windows.Forms.RibbonPanel
    Friend WithEvents ribPanelZoom As System.Windows.Forms.RibbonPanel
    Friend WithEvents ribTabView As System.Windows.Forms.RibbonTab
    Friend WithEvents RibbonTab1 As System.Windows.Forms.RibbonTab
    Friend WithEvents RibbonSeparator1 As System.Windows.Forms.RibbonSeparator
    ''' <summary>
    ''' Orb menu items, the recent item and the option button make up the ribbon's application menu
    ''' rather than a tab.
    ''' </summary>
    Friend WithEvents RibbonOrbMenuItem1 As System.Windows.Forms.RibbonOrbMenuItem
    Friend WithEvents RibbonOrbMenuItem2 As System.Windows.Forms.RibbonOrbMenuItem
    Friend WithEvents ribOrbMenuItemNew As System.Windows.Forms.RibbonOrbMenuItem
    Friend WithEvents ribOrbMenuItemOpen As System.Windows.Forms.RibbonOrbMenuItem
    Friend WithEvents ribOrbRecentItem1 As System.Windows.Forms.RibbonOrbRecentItem
    Friend WithEvents RibbonOrbOptionButton1 As System.Windows.Forms.RibbonOrbOptionButton
    ''' <summary>
    ''' Each ribbon button raises its own events, separate from any menu item or toolbar button for
    ''' the same command.
    ''' </summary>
    Friend WithEvents ribButZoomIn As System.Windows.Forms.RibbonButton
    Friend WithEvents ribPanelArrange As System.Windows.Forms.RibbonPanel
    Friend WithEvents ribButAlignLeft As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButAlignCenter As System.Windows.Forms.RibbonButton
End Class
