' Adds keyboard shortcuts, focus behaviour and close-time cleanup to the company master form.
' Form-level keys click the Cancel, Save and Delete buttons, so their own click handlers do the
' work. The Cancel button's caption records the form's mode: it either closes the form or resets
' the Save and Cancel captions. Text boxes and combos select their whole content on focus, and
' Enter in the combos moves on like Tab. Closing drops shared references, disposes owned
' components and closes the database connection.
Imports System.Data
Imports DevExpress.Data
Imports System.Data.SqlClient

Partial Public Class compmstform
    Inherits System.Windows.Forms.Form

#Region "SUB-ROUTINES-FUNCTIONS"

    ''' <summary>
    ''' Shows any caught error as one warning box titled with the application name. Chr(13)+Chr(10)
    ''' breaks lines, and ErrGeneratedIN is a short tag such as "FCLSED" naming the handler that
    ''' failed.
    ''' </summary>
    Private Sub Exceptions(ByVal ErrMsg As String, ByVal ErrGeneratedIN As String)
        MessageBox.Show("An exception was encountered." + Chr(13) + Chr(10) + _
        "Please contact the Software Vendor to inform about this exception." + Chr(13) + Chr(10) + _
        "Sorry for the inconvenience." + Chr(13) + Chr(10) + Chr(13) + Chr(10) + _
        "Exception Description: [ " + ErrGeneratedIN + " ]" + Chr(13) + Chr(10) + ErrMsg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub

#End Region


#Region "EVENTS / AUTO-EVENTS"

    ''' <summary>
    ''' Runs once the form has closed. It clears the service and helper references, then disposes
    ''' the type table, tooltips, error provider and the form itself.
    ''' </summary>
    Private Sub CompanyMstrBasic_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            _WebServices = Nothing
            comnFunc = Nothing

            dTbleCoType.Dispose()
            Services = Nothing
            tolTips.Dispose()
            ErrProvdr.Dispose()
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
            Exceptions(ex.Message, "FCLSED")
        Finally
            ' Sits in Finally, so the connection is closed even when one of the disposals above
            ' throws. It is closed only if it is still open.
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Each shortcut clicks its button instead of copying that button's logic. F9 does not check
    ''' modifiers, while S and Delete need Ctrl.
    ''' </summary>
    Private Sub CompanyMstrBasic_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F9 Then btn_Cancel.PerformClick()
        If e.Control And e.KeyCode = Keys.S Then btn_Addnew.PerformClick()
        If e.Control And e.KeyCode = Keys.Delete Then btn_del.PerformClick()
        ' Closed by the button (under Mono a modal form closes and is disposed at once): the key goes no further.
        If IsDisposed Then e.Handled = True
    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        ' The caption doubles as the form's mode flag, so this comparison must match the caption
        ' set below exactly. Any other caption means another mode is active, and clicking restores
        ' the Save button and the Close caption instead of closing.
        If btn_Cancel.Text = "Close [F9]" Then
            Me.Close()
        Else
            btn_Addnew.Enabled = True
            btn_Addnew.Text = "Save [Ctrl+S]"
            btn_Cancel.Text = "Close [F9]"
        End If
    End Sub

    Private Sub dtPikr_FY_from_KeyPress(sender As Object, e As KeyPressEventArgs)
        If Asc(e.KeyChar) = 13 Then SendKeys.Send("{TAB}")
    End Sub

    ''' <summary>
    ''' Selecting all on focus means typing replaces the old value rather than adding to it. The
    ''' same pattern repeats for the other fields below.
    ''' </summary>
    Private Sub txtCoName_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCoName.GotFocus
        txtCoName.SelectAll()
    End Sub

    Private Sub txtShop_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtShop.GotFocus
        txtShop.SelectAll()
    End Sub

    Private Sub txtRoadStret_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRoadStret.GotFocus
        txtRoadStret.SelectAll()
    End Sub

    Private Sub txtOthers_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtOthers.GotFocus
        txtOthers.SelectAll()
    End Sub

    Private Sub cmb_State_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_State.GotFocus
        cmb_State.SelectAll()
    End Sub

    Private Sub cmb_State_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmb_State.KeyDown
        ' Only a bare Enter is turned into a Tab keystroke, which moves focus to the next control.
        ' Enter pressed with Alt, Ctrl or Shift is left to the combo.
        If e.Alt = False And e.Control = False And e.Shift = False And e.KeyValue = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtShtName_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtShtName.GotFocus
        txtShtName.SelectAll()
    End Sub

    Private Sub txtPhone_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPhone.GotFocus
        txtPhone.SelectAll()
    End Sub

    Private Sub txt_FactAddr_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_FactAddr.KeyDown
        ' This field alone hands its key code to the shared Functions.KeyPressing helper. It does
        ' not set e.Handled itself.
        Functions.KeyPressing(e.KeyCode)
    End Sub

    Private Sub txtCentralTIN_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCentralTIN.GotFocus
        txtCentralTIN.SelectAll()
    End Sub

    Private Sub txtStateTIN_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtStateTIN.GotFocus
        txtStateTIN.SelectAll()
    End Sub

    Private Sub txtExciseNo_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtExciseNo.GotFocus
        txtExciseNo.SelectAll()
    End Sub

    Private Sub txtTAN_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTAN.GotFocus
        txtTAN.SelectAll()
    End Sub

    Private Sub txtPAN_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPAN.GotFocus
        txtPAN.SelectAll()
    End Sub

    Private Sub txtAutPern_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAutPern.GotFocus
        txtAutPern.SelectAll()
    End Sub

    Private Sub txtDesignation_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDesignation.GotFocus
        txtDesignation.SelectAll()
    End Sub

    ''' <summary>
    ''' Combos get the same select-on-focus rule, so typed text replaces the current selection.
    ''' </summary>
    Private Sub cmb_CoType_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_CoType.GotFocus
        cmb_CoType.SelectAll()
    End Sub

    Private Sub cmb_CoType_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmb_CoType.KeyDown
        ' Same bare-Enter-to-Tab rule as the state combo.
        If e.Alt = False And e.Control = False And e.Shift = False And e.KeyValue = Keys.Enter Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub cmb_CoNature_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_CoNature.GotFocus
        cmb_CoNature.SelectAll()
    End Sub

    Private Sub cmb_CoNature_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmb_CoNature.KeyDown
        ' Same bare-Enter-to-Tab rule, which keeps Enter-based navigation the same across all
        ' three combos.
        If e.Alt = False And e.Control = False And e.Shift = False And e.KeyValue = Keys.Enter Then SendKeys.Send("{TAB}")
    End Sub

#End Region

End Class
