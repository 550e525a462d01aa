' A debugging window over a document form. It reads that form's design canvas to list undo and
' redo entries as text, write the stacking order and the current selection onto itself, and paint
' selected components' metafiles. A timer keeps redrawing the canvas into a picture box. The timer
' starts on load, stops itself when Erroring is set or a draw raises an error, and restarts when
' the form is clicked. The text and paint handlers share mlocation as the vertical position of
' their next output. Errors go to errorOut, except in the timer, which shows its own message box.
Option Strict Off
Option Explicit On

Public Class frmDebug
    Inherits frmBaseForm
    ''' <summary>
    ''' Set once in the constructor; every handler except the empty one reads the canvas through it.
    ''' </summary>
    Dim mFrmDocument As frmMidaDexDocument

    ''' <summary>
    ''' Y coordinate for the next drawn output; text handlers advance it and paintSelected_Click
    ''' resets it to 0.
    ''' </summary>
    Private mlocation As Integer = 0

    Public Sub New(ByVal mDoc As frmMidaDexDocument)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        On Error GoTo errRoutine

        InitializeComponent()

        mFrmDocument = mDoc

        ' Fills the printer combo box; a failure there is reported under the
        ' frmPrintOptions:populatePrinters label.
        Me.populatePrinters(Me.cmboPrinter)

        Exit Sub
errRoutine:
        errorOut("frmDebug:New", False, True, 0, Nothing)
    End Sub

    Private Sub butListUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butListUndo.Click
        On Error GoTo errRoutine

        Me.txUndoRedo.Clear()
        Dim strItem As String = ""
        Dim mItem As undoRedoItem

        ' Each entry becomes one line "componentID - action", with the action type mapped to a
        ' short word.
        For Each mItem In mFrmDocument.DesignSpace1.LabelComponent1.DDCanvas1.undoList
            Select Case mItem.actionType
                Case actionTypes.canvasAddDDComponent
                    strItem = "add"
                Case actionTypes.canvasChangeDDComponentState
                    strItem = "change"
                Case actionTypes.canvasRemoveDDComponent
                    strItem = "remove"
                Case actionTypes.canvasOrderChanged
                    strItem = "reorder"
                Case actionTypes.canvasAddExternalData
                    strItem = "addExternalData"
                Case actionTypes.canvasRemoveExternalData
                    strItem = "removeExternalData"
            End Select
            txUndoRedo.AppendText(mItem.componentID & " - " & strItem & vbLf)
        Next


        Exit Sub
errRoutine:
        errorOut("frmDebug:butListUndo_Click", False, True, 0, Nothing)
    End Sub

    Private Sub butListRedo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butListRedo.Click
        On Error GoTo errRoutine
        Me.txUndoRedo.Clear()
        Dim strItem As String = ""
        Dim mItem As undoRedoItem

        ' Uses the same mapping as the undo listing, applied to redoList.
        For Each mItem In mFrmDocument.DesignSpace1.LabelComponent1.DDCanvas1.redoList
            Select Case mItem.actionType
                Case actionTypes.canvasRemoveDDComponent
                    strItem = "remove"
                Case actionTypes.canvasChangeDDComponentState
                    strItem = "change"
                Case actionTypes.canvasAddDDComponent
                    strItem = "add"
                Case actionTypes.canvasOrderChanged
                    strItem = "reorder"
                Case actionTypes.canvasAddExternalData
                    strItem = "addExternalData"
                Case actionTypes.canvasRemoveExternalData
                    strItem = "removeExternalData"
            End Select
            txUndoRedo.AppendText(mItem.componentID & " - " & strItem & vbLf)
        Next

        Exit Sub
errRoutine:
        errorOut("frmDebug:butListRedo_Click", False, True, 0, Nothing)
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        On Error GoTo tickErr
        ' A new Graphics is created on every tick and disposed on each exit path, including the
        ' error handler.
        Dim g As Graphics = Me.PictureBox1.CreateGraphics()
        ' When the error flag is set the timer stops, the title says so, and this tick does not
        ' draw.
        If Erroring = True Then
            Timer1.Enabled = False
            Me.Text = "Stopped Drawing due to the error message: Click form to continue"
            g.Dispose()
            Exit Sub
        End If
        ' Paints the whole canvas at the origin of the picture box on each tick.
        mFrmDocument.DesignSpace1.LabelComponent1.DDCanvas1.drawSelfExtended(g, 0, 0, False, True)
        g.Dispose()
        Exit Sub
tickErr:
        ' g is Nothing here if CreateGraphics itself failed.
        If Not g Is Nothing Then g.Dispose()
        Timer1.Enabled = False
        MsgBox("The following error occured in the frmDebug:" & vbCr & Err.Description)
        Err.Clear()
        ' The suffix is appended on each failure, so the title can grow; clicking the form
        ' re-enables the timer.
        Me.Text = Me.Text & " ---------------TIMER OFF"
    End Sub

    Private Sub populatePrinters(ByRef mCmboPrinter As ComboBox)
        'Used to populate the Printer Combo Box
        On Error GoTo printerErr
        Dim PrinterString As String
        With mCmboPrinter
            For Each PrinterString In System.Drawing.Printing.PrinterSettings.InstalledPrinters
                .Items.Add(PrinterString)
            Next

        End With
        Exit Sub
printerErr:
        errorOut("frmPrintOptions:populatePrinters", False, True, 0, Nothing)
    End Sub

    Private Sub frmDebug_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo errRoutine
        ' Drawing begins when the form loads and continues at the timer's interval.
        Me.Timer1.Enabled = True
        Exit Sub
errRoutine:
        errorOut("frmDebug:frmDebug_Load", False, True, 0, Nothing)
    End Sub

    Private Sub showOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles showOrder.Click
        On Error GoTo errOut
        Dim g As Graphics = Me.CreateGraphics()
        ' Each click draws 10 pixels lower: the first at y=10, the next at y=20.
        mlocation = mlocation + 10
        Dim str As String
        ' Walks the chain from the bottom component through nextComponentForward, building a comma
        ' list of orderedID values; bottom 3 then 1 gives "3,1".
        Dim mDD As LayeredDDComponent = mFrmDocument.DesignSpace1.LabelComponent1.DDCanvas1.bottomDDComponent
        ' With an empty canvas nothing is drawn, though mlocation has already advanced.
        If mDD Is Nothing Then g.Dispose() : Exit Sub
        str = mDD.component.orderedID
        While Not mDD.nextComponentForward Is Nothing
            mDD = mDD.nextComponentForward
            str = str & "," & mDD.component.orderedID
        End While

        Dim mFont As New Font("Arial", 11)
        g.DrawString(str, mFont, Brushes.Black, 200, mlocation)
        mFont.Dispose()
        g.Dispose()

        Exit Sub
errOut:
        errorOut("frmDebug:showOrder_Click", False, True, 0, Nothing)
    End Sub

    Private Sub butShowSelected_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butShowSelected.Click
        On Error GoTo errOut
        Dim g As Graphics = Me.CreateGraphics()
        mlocation = mlocation + 10
        Dim str As String = ""
        ' The text starts with the ddsetter's orderedID when one exists, otherwise with an empty
        ' string, so the first selected entry then begins with a comma.
        If DDComponent.ddsetter Is Nothing = False Then str = DDComponent.ddsetter.orderedID
        Dim mDD As DDComponent

        For Each mDD In mFrmDocument.DesignSpace1.LabelComponent1.DDCanvas1.selectedDDComponents()
            str = str & "," & mDD.Name & " (" & mDD.setter & ")" & "-" & mDD.orderedID
        Next


        Dim mFont As New Font("Arial", 11)
        g.DrawString(str, mFont, Brushes.Black, 200, mlocation)
        mFont.Dispose()
        g.Dispose()

        Exit Sub
errOut:
        errorOut("frmDebug:showOrder_Click", False, True, 0, Nothing)
    End Sub

    Private Sub paintSelected_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles paintSelected.Click
        On Error GoTo errOut
        Dim g As Graphics = Me.CreateGraphics()
        ' Starts at the top so the images stack downward: components 40 and 30 high are drawn at
        ' y=0 and y=40, leaving mlocation at 70.
        mlocation = 0
        Dim mDD As DDComponent

        For Each mDD In mFrmDocument.DesignSpace1.LabelComponent1.DDCanvas1.selectedDDComponents()
            ' Images are aligned with the left edge of the paintSelected button.
            g.DrawImage(mDD.DdSubComponent1.getMetafile(), New Point(Me.paintSelected.Left, mlocation))
            mlocation = mlocation + mDD.Height
        Next
        g.Dispose()

        Exit Sub
errOut:
        errorOut("frmDebug:showOrder_Click", False, True, 0, Nothing)
    End Sub

    Private Sub butGC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butGC.Click
        ' Shows the document form's GC generation, then collects that generation and all younger
        ' ones.
        MsgBox(GC.GetGeneration(mFrmDocument))
        GC.Collect(GC.GetGeneration(mFrmDocument))
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butGetForms.Click

    End Sub

    Private Sub frmDebug_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseClick
        ' Restarts the timer that the tick handler switches off on error.
        Me.Timer1.Enabled = True
    End Sub
End Class
