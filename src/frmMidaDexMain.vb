' Sets up the main ribbon window. It hosts label documents as child windows. The constructor
' decides which insert, RFID, data-set and rendering commands are visible, then applies either the
' ribbon or the classic theme. It then either opens a file passed at startup or loops through a
' label wizard until the user opens, creates or cancels. Every startup path joins at one shared
' finishing block that refreshes the document's controls. The drawing helpers switch a control's
' repainting off and on through WM_SETREDRAW, so batches of changes can be painted once.
Imports System.Collections.Generic
Imports System.Windows.Forms
Partial Public Class frmMidaDexMain
    Inherits System.Windows.Forms.RibbonForm

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Sending WM_SETREDRAW with 1 only lets the window paint again; it does not repaint what
    ''' changed while drawing was off. Refresh forces that repaint when Redraw is True. Passing
    ''' False leaves the repaint to the next natural invalidation.
    ''' </summary>
    Public Overloads Sub ResumeDrawing(ByVal Target As Control, _
           ByVal Redraw As Boolean)
        SendMessage(Target.Handle, WM_SETREDRAW, 1, 0)
        If Redraw Then
            Target.Refresh()
        End If
    End Sub
    ' Prevents a control from being redrawn until the ResumeDrawing() method is called:

    Public Overloads Sub SuspendDrawing(ByVal Target As Control)
        ' With wParam 0 the window stops updating on screen. Changes made afterwards only appear
        ' once ResumeDrawing sends 1 again.
        SendMessage(Target.Handle, WM_SETREDRAW, 0, 0)
    End Sub
    ' Re-enables drawing of a control after a call to SuspendDrawing() and forces it to redraw:

    Public Overloads Sub ResumeDrawing(ByVal Target As Control)
        ' Convenience overload that always repaints immediately after resuming.
        ResumeDrawing(Target, True)
    End Sub

    ''' <summary>
    ''' An empty fileName (the default) means no file was given at startup, which sends control into
    ''' the wizard loop instead of a direct open.
    ''' </summary>
    Sub New(Optional ByVal fileName As String = "")
        MyBase.New()
        ' Any runtime error below jumps to errorOccured, which reports it and leaves the
        ' constructor. The form then stays in whatever partly initialised state it had reached.
        On Error GoTo errorOccured

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' The window title is VersionInfo.name, then " [DEMO] ", then the assembly's product
        ' version.
        Me.Text = VersionInfo.name & " [DEMO] " & Application.ProductVersion

        ' Every barcode type and MICR insert command is shown, while the RFID, print-job
        ' separation and advanced rendering commands are hidden.
        miEditAddItemBarcode.Visible = True
        miEditAddItemBarcodeLinear.Visible = True
        miEditAddItemBarcodeAztec.Visible = True
        miEditAddItemBarcodeQRCode.Visible = True
        miEditAddItemBarcodePDF417.Visible = True
        miEditAddItemBarcodeMaxicode.Visible = True
        miEditAddItemBarcodeDataMatrix.Visible = True
        miEditAddItemBarcodeRSS.Visible = True
        miEditAddItemMICR.Visible = True
        miToolsRemoveRFID.Visible = False
        miEditRFIDEncoding.Visible = False
        miToolsSeperatePrintJobsByLabel.Visible = False
        miToolsRemoveRFID.Visible = False
        miToolsAdvancedRenderingOptions.Visible = False
        ribButAdvancedToolsRenderingOptions.Visible = False
        miToolsSeperatePrintJobsByLabel.Visible = False
        miToolsRemoveRFID.Visible = False

        miToolsRFIDToEasyCoder.Visible = False
        ' The toolbar buttons follow the same visibility as their menu equivalents.
        tbAddBarcode.Visible = True
        tbAddBarcode_Aztec.Visible = True
        tbAddBarcode_QRCode.Visible = True
        tbAddBarcode_PDF417.Visible = True
        tbAddBarcode_Maxicode.Visible = True
        tbAddBarcode_DataMatrix.Visible = True
        tbADDBarCode_Databar.Visible = True
        tbAddMicr.Visible = True
        tbRFIDEncoding.Visible = False

        ' Only the menu caption changes here; the data-set create and manage commands stay visible
        ' on both the menu and the ribbon.
        miToolsDataSetsCreateExternalData.Text = "Create Embedded Data Set"
        miToolsDataSetsEditDataSet.Visible = True
        ribButDataSetsCreate.Visible = True
        miToolsDataSetsManageDataSets.Visible = True
        ribButDataSetsManage.Visible = True
        miEditAddItemRFID.Visible = False

        ' Panel 3 springs to fill the spare status-bar width, because panel 4 is collapsed to zero
        ' width with no text.
        StatusBarPanel3.AutoSize = StatusBarPanelAutoSize.Spring
        StatusBarPanel4.Width = 0
        StatusBarPanel4.Text = ""

        initializeQuickAccessToolBar()

        ' The document window is created and parented before any branch runs, so every path,
        ' including cancel, reaches endFunction with a valid reference.
        Dim mainDocumentWindow As New frmMidaDexDocument

        mainDocumentWindow.MdiParent = Me

        If MidaDexApp.registryUseRibbonsTheme = True Then
            setRibbonTheme()
        Else

            setClassicView()
        End If


        ' Empty name: first clear the splash screen, then loop on the wizard.
        If fileName = "" Then ' if no files are openned on startup.
makeNewDocument:
            'NewDocumentWizard
            'MidaDex Label Selector Page

            'Modified 10/3/2007
            'this is needed to make sure splashscreen goes away (dispose was not calling 
            'GC until form begins running
            While (MidaDexApp.MidaDexSplashScreen.Visible)
                Application.DoEvents()
            End While
            MidaDexApp.MidaDexSplashScreen.Dispose()


            ' The main window is shown before the modal wizard, so the wizard opens over a visible
            ' application frame.
            Me.Show()

            Dim labelCreationWizard As frmLabelCreationWizardNew
            Dim result As System.Windows.Forms.DialogResult

' Each pass through this label builds a fresh wizard. It is re-entered when a recent file has gone
' missing.
choose_create_open_label:
            labelCreationWizard = New frmLabelCreationWizardNew

            labelCreationWizard.loaded = True

            result = labelCreationWizard.ShowDialog

            ' Cancel skips opening entirely. The unused document window is neither shown nor
            ' closed before endFunction.
            If result = System.Windows.Forms.DialogResult.Cancel Then
                GoTo endFunction
            ElseIf labelCreationWizard.rbOpenExistingLabel.Checked = True Then

                ' A False return from open means the user cancelled the open dialog. The empty
                ' document window is closed so no blank child remains.
                If mainDocumentWindow.open = False Then ' if open is canceled
                    mainDocumentWindow.Close()
                    GoTo endFunction

                End If
                ' The window is maximised before it is shown, and DoEvents flushes pending
                ' messages first, so it appears already maximised.
                mainDocumentWindow.WindowState = FormWindowState.Maximized
                Application.DoEvents()
                mainDocumentWindow.Show()
            Else

                ' No recent document and no open-existing choice means the user asked for a new
                ' label.
                If labelCreationWizard.nameOfRecentDocumentToOpen = "" Then
                    GoTo createLabel
                End If

                Dim fileToOpen As String = labelCreationWizard.nameOfRecentDocumentToOpen

                ' If the file is missing, the user is told and the wizard reappears. This repeats
                ' until a valid choice or cancel is made.
                If System.IO.File.Exists(fileToOpen) Then
                    If mainDocumentWindow.openFromFile(fileToOpen) Then
                        mainDocumentWindow.WindowState = FormWindowState.Maximized
                        Application.DoEvents()
                        mainDocumentWindow.Show()
                    Else
                        ' A failed open closes the document window instead of showing it.
                        mainDocumentWindow.Close()

                    End If
                Else
                    MsgBox("The file previously located at '" & fileToOpen & "' has been moved or deleted, and therefore cannot be openned.", MsgBoxStyle.Information)
                    GoTo choose_create_open_label
                End If

            End If
            ' Jumps past createLabel, which is reached only through the GoTo above.
            GoTo endFunction
createLabel:
            ' The new-document wizard receives the document window to work on; afterwards control
            ' falls through to endFunction.
            Dim nd As New NewDocumentWizard(mainDocumentWindow)

            mainDocumentWindow.WindowState = FormWindowState.Maximized

            Application.DoEvents()

        Else
            ' A startup file is loaded before the splash screen is removed, so the splash stays up
            ' during the load.
            mainDocumentWindow.openFromFile(fileName)

            'this is needed to make sure splashscreen goes away (dispose was not calling 
            'GC until form begins running
            While (MidaDexApp.MidaDexSplashScreen.Visible)
                Application.DoEvents()
            End While
            MidaDexApp.MidaDexSplashScreen.Dispose()

            Me.Show()
            ' Activate brings the main form to the front once the splash is gone.
            Me.Activate()

            mainDocumentWindow.WindowState = FormWindowState.Maximized
            Application.DoEvents()
            mainDocumentWindow.Show()
        End If

endFunction:
        ' The finishing steps all dereference DesignSpace1, so they are skipped when it is
        ' Nothing.
        If mainDocumentWindow.DesignSpace1 Is Nothing Then
            Exit Sub
        End If

        '4/25/2007
        mainDocumentWindow.updateLabelControls()

        updateDB_RefreshIcon(mainDocumentWindow)
        ' Shrinking and then restoring the width by one pixel (for example 800 to 799 to 800)
        ' raises two resize passes. This forces the design space to lay itself out, with no net
        ' size change.
        mainDocumentWindow.DesignSpace1.Width = mainDocumentWindow.DesignSpace1.Width - 1
        mainDocumentWindow.DesignSpace1.Width = mainDocumentWindow.DesignSpace1.Width + 1
        ' Lists open document windows in the Window menu.
        miWindow.MdiList = True

        Me.Refresh()

        ' Prevents normal completion from falling into the error handler below.
        Exit Sub

errorOccured:
        ' The handler is tagged with the class and method name so the report identifies where the
        ' failure happened.
        Debugger.errorOut("frmMidaDexMain:New", False, True, 0, Nothing)

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        On Error GoTo errorOccured

        If disposing Then
            ' components is Nothing when the designer created no non-visual components.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base Dispose is called with the same flag whether or not components existed.
        MyBase.Dispose(disposing)

        Exit Sub

errorOccured:
        Debugger.errorOut("frmMidaDexMain:Dispose", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Designer-created menu and ribbon controls. WithEvents lets event handlers bind to them
    ''' through Handles clauses.
    ''' </summary>
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents miViewThemeChange As System.Windows.Forms.MenuItem
    Friend WithEvents ribPanelAdvancedView As System.Windows.Forms.RibbonPanel
    Friend WithEvents ribButQuickAccessPrintPreview As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButInsertImage As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButInsertBarcode As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButInsertPDF417Barcode As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButInsertMaxicodeBarcode As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButInsertDatamatrixBarcode As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButInsertAztecBarcode As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButInsertQRCodeBarcode As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButInsertRSSBarcode As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButInsertMICR As System.Windows.Forms.RibbonButton
    Friend WithEvents ribCbShowGridLines As System.Windows.Forms.RibbonCheckBox
    Friend WithEvents RibbonCheckBox2 As System.Windows.Forms.RibbonCheckBox
    Friend WithEvents ribPanelDelete As System.Windows.Forms.RibbonPanel
    Friend WithEvents ribButInsertLine As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButInsertLineVertical As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButInsertLineHorizontal As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButInsertEllipse As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButInsertRectangle As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButDelete As System.Windows.Forms.RibbonButton
    Friend WithEvents RibbonSeparator3 As System.Windows.Forms.RibbonSeparator
    Friend WithEvents RibbonSeparator4 As System.Windows.Forms.RibbonSeparator
    Friend WithEvents ribButQuickAccessUndo As System.Windows.Forms.RibbonButton
    Friend WithEvents ribPanelDatasets As System.Windows.Forms.RibbonPanel
    Friend WithEvents ribButDataSetsCreate As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButDataSetsEdit As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButDataSetsLink As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButDataSetsManage As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButDataSetsSync As System.Windows.Forms.RibbonButton
    Friend WithEvents ribPanelAdvancedTools As System.Windows.Forms.RibbonPanel
    Friend WithEvents ribButAdvancedToolsExportLabel As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButAdvancedToolsConfigurePrinter As System.Windows.Forms.RibbonButton
    Friend WithEvents ribCbThemeBlack As System.Windows.Forms.RibbonCheckBox
    Friend WithEvents ribCbThemeBlue As System.Windows.Forms.RibbonCheckBox
    Friend WithEvents ribButQuickAccessRedo As System.Windows.Forms.RibbonButton
    Friend WithEvents ribTabHelp As System.Windows.Forms.RibbonTab
    Friend WithEvents ribButAdvancedToolsRenderingOptions As System.Windows.Forms.RibbonButton
    ''' <summary>
    ''' Orb (application) menu entries for saving and exiting, declared with the other ribbon
    ''' controls.
    ''' </summary>
    Friend WithEvents ribOrbMenuItemSave As System.Windows.Forms.RibbonOrbMenuItem
    Friend WithEvents RibbonSeparator5 As System.Windows.Forms.RibbonSeparator
    Friend WithEvents ribOrbMenuItemSaveAs As System.Windows.Forms.RibbonOrbMenuItem
    Friend WithEvents ribOrbButExit As System.Windows.Forms.RibbonOrbOptionButton
#End Region


End Class
