' Holds ribbon control references for the main form as fields of a partial class, so the form's
' other partial files share the same instances. Each field is declared Friend WithEvents. Friend
' makes it visible anywhere in the assembly. WithEvents lets methods in the class bind to its
' events through Handles clauses. Each reference is Nothing until something assigns it, and event
' binding starts only after that assignment.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Printing

Partial Public Class frmMidaDexMain
    Inherits System.Windows.Forms.RibbonForm

#Region " Main Form Controls "

#Region " Layout control declarations "
    ''' <summary>
    ''' Assigning a new instance to any WithEvents field detaches the Handles-bound handlers from
    ''' the old object and attaches them to the new one, so swapping a control at run time keeps its
    ''' handlers.
    ''' </summary>
    Friend WithEvents ribButDropDownQuickAccess_New As System.Windows.Forms.RibbonButton
    Friend WithEvents RibbonSeparator6 As System.Windows.Forms.RibbonSeparator
    ''' <summary>
    ''' Typed as RibbonOrbMenuItem rather than RibbonButton, so this entry sits in the orb menu
    ''' instead of a tab panel.
    ''' </summary>
    Friend WithEvents ribOrbMenuItemPrintDropDown As System.Windows.Forms.RibbonOrbMenuItem
    ''' <summary>
    ''' Recent-item fields are numbered in sequence, and each is a separate reference with its own
    ''' event binding, so handling them together means listing each one in a Handles clause.
    ''' </summary>
    Friend WithEvents ribOrbRecentItem2 As System.Windows.Forms.RibbonOrbRecentItem
    Friend WithEvents ribOrbRecentItem3 As System.Windows.Forms.RibbonOrbRecentItem
    Friend WithEvents ribOrbRecentItem4 As System.Windows.Forms.RibbonOrbRecentItem
    Friend WithEvents ribOrbRecentItem5 As System.Windows.Forms.RibbonOrbRecentItem
    Friend WithEvents ribOrbRecentItem6 As System.Windows.Forms.RibbonOrbRecentItem
    Friend WithEvents ribOrbRecentItem7 As System.Windows.Forms.RibbonOrbRecentItem
    Friend WithEvents ribOrbRecentItem8 As System.Windows.Forms.RibbonOrbRecentItem
    Friend WithEvents ribOrbRecentItem9 As System.Windows.Forms.RibbonOrbRecentItem
    Friend WithEvents ribOrbRecentItem10 As System.Windows.Forms.RibbonOrbRecentItem
    ''' <summary>
    ''' Quick-access entries follow the ribButDropDownQuickAccess_ prefix, while
    ''' ribButQuickAccessSaveAs below is a separate field of the same type.
    ''' </summary>
    Friend WithEvents ribButDropDownQuickAccess_Open As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButDropDownQuickAccess_Save As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButDropDownQuickAccess_SaveAs As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButDropDownQuickAccess_Print As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButDropDownQuickAccess_PrintPreview As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButDropDownQuickAccess_Undo As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButDropDownQuickAccess_Redo As System.Windows.Forms.RibbonButton
    Friend WithEvents ribOrbMenuItemPrint As System.Windows.Forms.RibbonButton
    Friend WithEvents ribOrbMenuItemPrintPreview As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButQuickAccessSaveAs As System.Windows.Forms.RibbonButton
    ''' <summary>
    ''' Typed as RibbonButtonList, a container type, unlike the single RibbonButton fields around
    ''' it.
    ''' </summary>
    Friend WithEvents ribButListAlignment As System.Windows.Forms.RibbonButtonList
    Friend WithEvents RibbonSeparator7 As System.Windows.Forms.RibbonSeparator
    Friend WithEvents RibbonPanel2 As System.Windows.Forms.RibbonPanel
    Friend WithEvents ribButBringFront As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButSendBack As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButSelectAll As System.Windows.Forms.RibbonButton
    ''' <summary>
    ''' Ordering has two sets of fields: plain buttons and _dropdown buttons. Each set is a distinct
    ''' object with its own events, so code that should react to both must bind both.
    ''' </summary>
    Friend WithEvents ribButListOrdering As System.Windows.Forms.RibbonButtonList
    Friend WithEvents ribButBringForward As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButSendBackward As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButBringForward_dropdown As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButSendBackward_dropdown As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButBringFront_dropdown As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButSendBack_dropdown As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButAlignBoth_dropdown As System.Windows.Forms.RibbonButton
    ''' <summary>
    ''' Panel fields are typed as RibbonPanel, and the button fields after each one are declared
    ''' independently of it.
    ''' </summary>
    Friend WithEvents ribPanelProperties As System.Windows.Forms.RibbonPanel
    Friend WithEvents ribButProperties As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButUndo As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButRedo As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButHelpManual As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButHelpOnline As System.Windows.Forms.RibbonButton
    Friend WithEvents ribPanelHelpReporting As System.Windows.Forms.RibbonPanel
    Friend WithEvents ribButHelpReportBug As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButHelpRequestFeature As System.Windows.Forms.RibbonButton
    Friend WithEvents ribPanelHelpExtras As System.Windows.Forms.RibbonPanel
    Friend WithEvents ribButHelpAbout As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButHelpOrder As System.Windows.Forms.RibbonButton
    Friend WithEvents ribOrbMenuItemLabelLayoutDropDown As System.Windows.Forms.RibbonOrbMenuItem
    ''' <summary>
    ''' Typed as RibbonTab, the only field of that type in this file.
    ''' </summary>
    Friend WithEvents ribTabWindow As System.Windows.Forms.RibbonTab
    Friend WithEvents ribPanelWindowArrangement As System.Windows.Forms.RibbonPanel
    Friend WithEvents ribButWindowCascade As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButWindowTileHorizontally As System.Windows.Forms.RibbonButton

#End Region
#End Region

End Class
