' Shows an error's method, source, number, description and optional details in a dialog, hiding
' empty fields and moving controls to fill the space they leave. The constructor fills the fields
' and arranges the buttons. Load then shrinks the window so the details box is cut off, and the
' Details and Hide buttons grow and shrink it again. OK or Continue closes the form with
' DialogResult OK. The send buttons either set the public SendErrorReport flag or, in Cancel mode,
' close it with DialogResult Cancel.
#Region " Imports  "
Imports System
Imports System.Drawing
Imports System.ComponentModel
Imports System.Windows.Forms.Ribbon35
Imports System.Windows.Forms
Imports System.ComponentModel.Design
Imports Microsoft.Win32
Imports System.Environment
Imports MidaDex.LinearBarCode


#End Region


Public Class frmErrorDisplay
    Inherits frmBaseForm

    ''' <summary>
    ''' When True, the send buttons are relabelled Cancel and close the form with DialogResult
    ''' Cancel instead of setting SendErrorReport.
    ''' </summary>
    Private bDisplaySendAsCancelOption As Boolean = False
    ''' <summary>
    ''' Pixel gap left below butDetails when the window shrinks, and used when the description is
    ''' laid out.
    ''' </summary>
    Private spacerSize As Integer = 5
    ''' <summary>
    ''' Set True only when a send button is pressed outside Cancel mode, so callers can read it
    ''' after the form closes.
    ''' </summary>
    Public SendErrorReport As Boolean = False

    ''' <summary>
    ''' Allows users to send errors to the MidaDex database or 
    ''' view the details of the errors.
    ''' </summary>
    Public Sub New(ByVal method As String, ByVal description As String, Optional ByVal details As String = "", Optional ByVal source As String = "", Optional ByVal errNumber As String = "", Optional ByVal DisplaySendOption As Boolean = True, Optional ByVal DisplaySendAsCancelOption As Boolean = False)

        bDisplaySendAsCancelOption = DisplaySendAsCancelOption

        InitializeComponent()
        Me.Text = VersionInfo.name & " - Error"
        ' Counts how many of method, source and error number are empty. The description layout
        ' below changes only when all three are, giving 3.
        Dim heightAdjustment As Integer = 0


        'make text fields invisible as needed
        If method = "" Then
            heightAdjustment += 1
            Me.lblSourceMethod.Visible = False
            Me.lblSourceMethodValue.Visible = False
        Else
            Me.lblSourceMethodValue.Text = method
        End If

        If description = "" Then
            Me.lblDesc.Visible = False
            Me.txDescr.Visible = False

        Else
            Me.txDescr.Text = description

        End If

        If details = "" Then
            Me.butDetails.Visible = False
        Else
            Me.butDetails.Visible = True
            Me.txDetails.Text = details
        End If


        If source = "" Then
            heightAdjustment += 1
            Me.lblSource.Visible = False
            Me.lblSourceValue.Visible = False
        Else
            Me.lblSourceValue.Text = source
        End If


        ' With both source rows hidden, the description box moves up to the method label's top.
        ' Its height grows by the same amount, so its bottom edge stays where it was.
        If source = "" And method = "" Then
            txDescr.Height += txDescr.Top - lblSourceMethod.Top
            txDescr.Top = lblSourceMethod.Top
            lblDesc.Top = lblSourceMethod.Top
        End If

        If errNumber = "" Then
            heightAdjustment += 1
            Me.lblNumber.Visible = False
            Me.lblNumberValue.Visible = False
        Else
            Me.lblNumberValue.Text = errNumber
        End If


        'Adjust elements now that we know how many fields to display

        butSend.Visible = DisplaySendOption
        butSend2.Visible = DisplaySendOption

        ' The send buttons take the OK buttons' position and width, and OK moves left by its own
        ' width plus 10. For example, OK at Left 300 with width 75 moves to 215.
        If bDisplaySendAsCancelOption = True Then
            butSend.Left = butOK.Left
            butSend2.Left = butOK2.Left
            butSend.Width = butOK.Width
            butSend2.Width = butOK2.Width
            butOK.Left = butSend.Left - butOK.Width - 10
            butOK2.Left = butSend2.Left - butOK2.Width - 10

            butSend.Text = "Cancel"
            butSend2.Text = "Cancel"


            butOK.TabIndex = 0
            butOK.Text = "Continue"

            butOK2.TabIndex = 1
            butOK2.Text = "Continue"

        End If

        'Adjust Description
        Select Case heightAdjustment
            ' The box widens to start at the label's left edge, the label moves to top 10 and the
            ' box to top 30. Its height grows by its current top minus 15.
            Case 3  'Description is only field displayed
                txDescr.Width += txDescr.Left - lblDesc.Left
                txDescr.Left = lblDesc.Left
                lblDesc.Top = 10
                txDescr.Height += txDescr.Top - (spacerSize * 3)
                txDescr.Top = 30
                txDetails.WordWrap = True
        End Select


    End Sub
#Region " Buttons "

    Private Sub butDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butDetails.Click

        butDetails.Visible = False
        butHide.Visible = True
        butOK.Visible = False
        butSend.Visible = False
        ' Shows the details by making the window 100 pixels taller than the details box's top.
        ' Only the upper OK and send buttons are hidden.
        Me.ClientSize = New Size(Me.ClientSize.Width, txDetails.Top + 100)
        ' Mono leaves a hidden control where it was and lets the details box, squeezed to nothing
        ' while collapsed, grow past the lower row: put both back above the bottom edge.
        butHide.Top = butOK2.Top
        txDetails.Height = butOK2.Top - txDetails.Top - 8

    End Sub

    Private Sub butHide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butHide.Click

        butDetails.Visible = True
        butHide.Visible = False
        butOK.Visible = True
        ' The upper send button comes back only if its lower twin is visible, which follows
        ' DisplaySendOption.
        butSend.Visible = butSend2.Visible
        Me.ClientSize = New Size(Me.ClientSize.Width, butDetails.Top + butDetails.Height + spacerSize)

    End Sub

    Private Sub frmErrorDisplay_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load


        Me.butHide.Visible = False
        ' Ends the window just below the Details button, so the details box starts out of view.
        Me.ClientSize = New Size(Me.ClientSize.Width, butDetails.Top + butDetails.Height + spacerSize)

    End Sub
    Private Sub butOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOK.Click, butOK2.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub butSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butSend.Click, butSend2.Click

        ' Outside Cancel mode only the flag is set before closing.
        If bDisplaySendAsCancelOption = False Then
            SendErrorReport = True
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        End If
        Me.Close()

    End Sub

#End Region

End Class
