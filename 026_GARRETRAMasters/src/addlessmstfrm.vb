' Maintains add/less description records in addless_master: it creates, edits and deletes them,
' and pushes edited values into a linked item. ShowMeNow builds the Services fetcher and one MySQL
' connection, which every later query and stored procedure shares until FormClosed closes both.
' Typing a description and pressing Enter looks up its id into txtDescrptn.Tag; a found record is
' loaded and the button captions switch to Update/Cancel. Those captions act as the mode flag that
' btn_ItemSave_Click and btn_Close_Click test. The click then calls either the insert procedure or
' the update procedure followed by the item update. cmb_ConnAc.Tag carries the chosen account id,
' which is what gets saved.
Imports GARRETRA.Common.clsCommon
Imports GARRETRA.Listers
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports System.ComponentModel
Imports MySql.Data.MySqlClient

Public Class addlessmstfrm

    Private CallFrom_MDI As Boolean
    Private AddLessCode As Integer
    Private ret_AddLessCode As Integer
    ''' <summary>
    ''' Created in ShowMeNow and disposed in FormClosed; every lookup, delete and id generation goes
    ''' through it.
    ''' </summary>
    Private Services As RaldaDor.Services.Fetch
    Private _CompanyID As Integer = 0
    ''' <summary>
    ''' Single connection opened in ShowMeNow and passed to every Services call and MySqlCommand, so
    ''' it must be open before Load runs.
    ''' </summary>
    Private conn As MySqlConnection
    ''' <summary>
    ''' Reset to 0 by ClearCtrls; LoadExistedAddLessDescription copies the account Tag into it
    ''' before the account combo is overwritten from the loaded row.
    ''' </summary>
    Private CONNECTED_ACCOUNT As Integer = 0

    ''' <summary>
    ''' Common error reporter for every Try block in the form; the second argument is a short tag
    ''' naming the failing routine, shown in brackets above the message.
    ''' </summary>
    Private Sub Exceptions(ByVal ErrMsg As String, ByVal ErrGeneratedIN As String)
        MessageBox.Show("An exception was encountered." & vbCrLf & "Please contact the Software Vendor to inform about this exception." & vbCrLf & "Sorry for the inconvenience." _
                      & vbCrLf & vbCrLf & "Exception Description: [ " & ErrGeneratedIN & " ]" & vbCrLf & ErrMsg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub


    ''' <summary>
    ''' Releases the shared connection and Services when the window closes; any failure here is
    ''' reported with the tag FCLSED instead of being thrown.
    ''' </summary>
    Private Sub NewAddLessRef_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If (conn.State = ConnectionState.Open) Then conn.Close()
            Services.Dispose()
            Me.Dispose()
        Catch ex As Exception
            Exceptions(ex.Message, "FCLSED")
        End Try
    End Sub


    ''' <summary>
    ''' Entry point for showing the form. Services and the connection are created before Me.Show
    ''' because Show raises Load, and Load immediately calls LoadAcccounts and LoadCalculateOnRef,
    ''' which both use them.
    ''' </summary>
    Public Sub ShowMeNow(ByVal DatabaseName As String, ByVal KeyCodeString As String, ByVal CompanyID As Integer, Optional ByVal ParantForm As Form = Nothing, Optional ByVal ForceFromMDI As Boolean = False)
        Services = New RaldaDor.Services.Fetch(DatabaseName)
        conn = New MySqlConnection(Services.GetConnectionString)
        conn.Open()
        Me.Text = "Add/Edit Add or Less Description"
        ' Ids start at 0 so the form opens in new-entry mode.
        AddLessCode = 0
        ret_AddLessCode = 0
        CallFrom_MDI = ForceFromMDI
        _CompanyID = CompanyID
        ' The rounding-mode and decimals combos default to their first entries; these are sent to
        ' the stored procedures as prndmode and prmddesml.
        cmbRndMode.SelectedIndex = 0
        cmbDescml.SelectedIndex = 0
        ' The progress panel is hidden until a load or save routine shows it.
        pnl_Process.Visible = False
        lbl_ProText.Text = ""
        Me.Show(ParantForm)
    End Sub

    ''' <summary>
    ''' Form-level shortcuts. F9 clicks Close, which either closes or cancels depending on its
    ''' caption; Ctrl+S clicks Save, which either inserts or updates depending on its caption.
    ''' </summary>
    Private Sub NewAddLessRef_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If (e.KeyCode = Keys.F9) Then btn_Close.PerformClick()
        If (e.Control And e.KeyCode = Keys.S) Then btn_ItemSave.PerformClick()
        '----------------------------------------------------------------------------------------------------
        'Deleting Current AL Description
        '----------------------------------------------------------------------------------------------------
        If (e.Control = True AndAlso e.KeyCode = Keys.Delete) Then
            ' A Tag above zero means a stored record is loaded; a new, unsaved entry has Tag 0 and
            ' cannot be deleted.
            If (Val(txtDescrptn.Tag) > 0) Then
                ' The delete is refused when EntryExist reports a nonzero result for this id in
                ' ALCode of the garretra table.
                If (Services.EntryExist("garretra", "ALCode", txtDescrptn.Tag, conn, False) > 0) Then
                    MessageBox.Show("This Add/Less description can not be deleted." & vbCrLf & _
                      "There are some transactions found with this description.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
                ' The default button is No, so pressing Enter on the prompt does not delete.
                If (MessageBox.Show("Are you sure you want to delete this Add/Less description?", My.Application.Info.Title & " - Confirm Delete", MessageBoxButtons.YesNo, _
                                    MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes) Then
                    ' The record id is taken from txtDescrptn.Tag. The form is cleared only when
                    ' ExecuteQuery reports True.
                    If (Services.ExecuteQuery("DELETE FROM addless_master WHERE TrnasID=" & txtDescrptn.Tag & ";", True, conn) = True) Then
                        MessageBox.Show("Add/Less Description has been deleted successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ClearCtrls()
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets the first kind and calculation entries, attaches the kind help text, then fills the
    ''' account list and the source-value list from the database.
    ''' </summary>
    Private Sub NewAddLessRef_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cmb_CalKind.SelectedIndex = 0
        cmb_Kind.SelectedIndex = 0
        '----------------------------------------------------------------
        'Mapping Help Information
        '----------------------------------------------------------------
        Dim strTooltip As String
        strTooltip = "Add : Adds OutPut with Source Value" & vbCrLf & _
                    "Less : Subtract OutPut with Source Value." & vbCrLf & _
                    "TDS : Consider, after any addition/deduction of Add/Less Value with Gross as Source Value, if they are not Posting in Account. And prevents further Add/Less entries, if they are not Posting in Account." & vbCrLf & _
                    "It is strongly recommanded for like TDS Transactions."
        ' Attaches the text as help for the kind combo only; the other controls get no help string
        ' here.
        HlpProvdr.SetHelpString(cmb_Kind, strTooltip)
        LoadAcccounts()
        LoadCalculateOnRef()
    End Sub

    Private Sub txtDescrptn_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDescrptn.GotFocus
        txtDescrptn.SelectAll()
        ErrProvdr.SetError(txtDescrptn, "")
    End Sub

    ''' <summary>
    ''' Enter on the description performs the lookup, but only while Tag is 0, so pressing Enter
    ''' again on an already loaded record does not reload it.
    ''' </summary>
    Private Sub txtDescrptn_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDescrptn.KeyDown
        If (e.KeyCode = Keys.Return) Then

            If (txtDescrptn.Tag = 0) Then
                ' The string overload returns the record id for this description and company; that
                ' id becomes the Tag that later Save, Update and Delete read.
                txtDescrptn.Tag = Services.GetAddLessDescriptionInfo(txtDescrptn.Text, _CompanyID, conn)
                ' Rebuilds the source-value list without this description, so a record cannot be
                ' chosen as its own calculation source.
                LoadCalculateOnRef(True, txtDescrptn.Text)
                ' Fills the controls and switches to Update mode only if the lookup yields rows
                ' for this id.
                LoadExistedAddLessDescription(txtDescrptn.Tag)
            End If
            ' Enter behaves like Tab here and in the other KeyPress/KeyDown handlers, moving focus
            ' to the next control.
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub nunEdt_Rate_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles nunEdt_Rate.GotFocus
        nunEdt_Rate.SelectAll()
        ErrProvdr.SetError(nunEdt_Rate, "")
    End Sub

    Private Sub nunEdt_Rate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles nunEdt_Rate.KeyPress
        ' Character code 13 is Enter.
        If (Asc(e.KeyChar) = 13) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub cmb_Kind_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmb_Kind.KeyPress
        If (Asc(e.KeyChar) = 13) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub cmb_CalKind_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmb_CalKind.KeyPress
        If (Asc(e.KeyChar) = 13) Then SendKeys.Send("{TAB}")
    End Sub

    ''' <summary>
    ''' The Close button doubles as Cancel. The caption "&amp;Close [F9]" means new-entry mode, so
    ''' the form closes. Any other caption is the Cancel caption set by
    ''' LoadExistedAddLessDescription, so the captions are restored and the form is cleared for a
    ''' new entry. The caption strings must match the ones set elsewhere exactly, or the mode is
    ''' misread.
    ''' </summary>
    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        Try
            If btn_Close.Text = "&Close [F9]" Then
                Me.Close()
            Else
                btn_Close.Text = "&Close [F9]"
                btn_ItemSave.Text = "&Save [Ctrl+S]"
                ClearCtrls()
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "Close_CLK")
        End Try
    End Sub

    ''' <summary>
    ''' Returns every input to new-entry state. Setting txtDescrptn.Tag to 0 re-arms the Enter
    ''' lookup and makes Save insert rather than update.
    ''' </summary>
    Private Sub ClearCtrls()
        CONNECTED_ACCOUNT = 0
        txtDescrptn.Clear()
        txtDescrptn.Tag = 0
        ' The rate is reset only while its editor is enabled.
        If (nunEdt_Rate.Enabled = True) Then nunEdt_Rate.Text = 0
        If (cmb_CalKind.Items.Count > 0) Then cmb_CalKind.SelectedIndex = 0
        If (cmb_Kind.Items.Count > 0) Then cmb_Kind.SelectedIndex = 0
        ' Text and Tag are cleared together because the Tag, not the visible text, is what
        ' SaveAddLessDetails sends as pAcTrnasID.
        cmb_ConnAc.Text = ""
        cmb_ConnAc.Tag = 0
        If (cmb_SourceVal.Items.Count > 0) Then cmb_SourceVal.SelectedIndex = 0
        txt_Remarks.Clear()
        ' Unchecking does not trip the CheckedChanged guard, which only reacts when the box
        ' becomes checked.
        chkBox_PostInAC.Checked = False
        chkBox_makeeff.Checked = False
        ErrProvdr.SetError(txtDescrptn, "")
        ErrProvdr.SetError(nunEdt_Rate, "")
        txtDescrptn.Focus()
    End Sub

    ''' <summary>
    ''' Sets an ErrProvdr message instead of cancelling, so focus can still leave;
    ''' btn_ItemSave_Click reads the message back to block saving. The handler never reads e, which
    ''' lets the save routine call it with Nothing.
    ''' </summary>
    Private Sub txtDescrptn_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDescrptn.Validating
        If (txtDescrptn.Text.Trim.Length = 0) Then
            ErrProvdr.SetError(txtDescrptn, "Invalid Add/Less Description reference.")
            Exit Sub
        End If
        ' The duplicate check excludes the current record id, so editing a record does not flag
        ' its own name. Example: editing id 7 named FREIGHT checks ALDescptn='FREIGHT' AND
        ' TrnasID<>7, which matches only other records. For a new entry the id is 0. The text is
        ' escaped with MySqlHelper.EscapeString before it is placed in the condition.
        If (Services.EntryExist("addless_master", "ALDescptn='" & MySqlHelper.EscapeString(txtDescrptn.Text) & "' AND TrnasID<>" & Val(txtDescrptn.Tag), conn, False) <> 0) Then
            ErrProvdr.SetError(txtDescrptn, "Ambiguous Add/Less Description detected." & vbCrLf & _
                                            "An Add/Less Description with this reference already exist.")
        Else
            ErrProvdr.SetError(txtDescrptn, "")
        End If
    End Sub


    ''' <summary>
    ''' Re-runs the three validators directly, because the user may click Save without ever leaving
    ''' those controls. The error text each validator leaves in ErrProvdr then decides whether
    ''' saving proceeds.
    ''' </summary>
    Private Sub btn_ItemSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ItemSave.Click
        txtDescrptn_Validating(txtDescrptn, Nothing)
        cmb_ConnAc_Validating(cmb_ConnAc, Nothing)
        nunEdt_Rate_Validating(nunEdt_Rate, Nothing)
        If (ErrProvdr.GetError(txtDescrptn) <> "") Then
            MessageBox.Show("Provide correct information before Saving/Updating.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        If (ErrProvdr.GetError(cmb_ConnAc) <> "") Then
            MessageBox.Show("Provide correct information before Saving/Updating.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        If (ErrProvdr.GetError(nunEdt_Rate) <> "") Then
            MessageBox.Show("Provide correct information before Saving/Updating.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ' A TDS description must name a connecting account, because TDS entries are posted to that
        ' account.
        If (cmb_Kind.Text.ToUpper = "TDS") Then
            If (cmb_ConnAc.Text.Trim.Length = 0) Then
                MessageBox.Show("There is no Connecting Account referred for TDS." & vbCrLf & "TDS Account reference required.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
        End If

        ' Disabled for the duration so a second click or Ctrl+S cannot start another insert or
        ' update.
        btn_ItemSave.Enabled = False
        ' The button caption is the mode flag: the Save caption inserts, and the Update caption
        ' set by LoadExistedAddLessDescription updates the record in Tag.
        If (btn_ItemSave.Text = "&Save [Ctrl+S]") Then
            If (SaveAddLessDetails()) Then
                If (MessageBox.Show("Add/Less Description has been saved successfully." & vbCrLf & "Do you want to add more?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes) Then
                    ClearCtrls()
                    ' Reloads the source list so the description just saved becomes selectable as
                    ' a source for the next entry.
                    LoadCalculateOnRef()
                    ErrProvdr.SetError(txtDescrptn, "")
                    txtDescrptn.Focus()
                Else
                    Me.Close()
                End If
            End If
        Else
            ' Update mode without a stored id falls back to Save mode and warns the user.
            If (Val(txtDescrptn.Tag) > 0) Then
                If (UpdateAddLessDetails(Val(txtDescrptn.Tag))) Then
                    ' Called only after the master row is updated, so linked items receive the
                    ' values just saved.
                    UpdateItem_ALData()
                    MessageBox.Show("Add/Less Description has been Updated successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.Close()
                End If
            Else
                btn_ItemSave.Text = "&Save [Ctrl+S]"
                btn_Close.Text = "&Close [F9]"
                MessageBox.Show("Invalid Add/Less Description reference for Edit." & vbCrLf & "Refer Add/Less Description properly.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End If
        btn_ItemSave.Enabled = True
    End Sub


    ''' <summary>
    ''' Looks for an item in itemmaster whose ADDLESS_ID is the current record id. The value
    ''' EntryExist returns is passed on as the item id pTRNASID, so only that single item is
    ''' updated.
    ''' </summary>
    Private Function UpdateItem_ALData() As Boolean
        UpdateItem_ALData = True
        Dim mExistItemID As Integer = 0
        Try
            Cursor = Cursors.WaitCursor
            mExistItemID = Services.EntryExist("itemmaster", "ADDLESS_ID=" & Val(txtDescrptn.Tag), conn, False)
            If (mExistItemID > 0) Then
                MessageBox.Show("An Item/Quality has found, which is connected with this Add/Less Description." & vbCrLf & _
                                "The Item/Quality data will also be updated, and check that Item/Quality transactions.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)

                Using cmd As New MySqlCommand("UPDATE_ITEM_AL_DATA", conn)
                    cmd.CommandType = CommandType.StoredProcedure
                    cmd.Parameters.AddWithValue("pTRNASID", mExistItemID)
                    ' With posting on, the item receives the account, uppercased description,
                    ' rate, kind and bill-amount flag, and ENABLE_VAT is set to "1". With posting
                    ' off, zeros and blanks are sent with ENABLE_VAT "0". Flags go to the
                    ' procedure as the strings "1"/"0".
                    If (chkBox_PostInAC.Checked = True) Then
                        cmd.Parameters.AddWithValue("pADDLESS_AC_ID", Val(cmb_ConnAc.Tag))
                        cmd.Parameters.AddWithValue("pADDLESS_DESC", txtDescrptn.Text.Trim.ToUpper)
                        cmd.Parameters.AddWithValue("pITEMVATPER", nunEdt_Rate.Text)
                        cmd.Parameters.AddWithValue("pENABLE_VAT", "1")
                        cmd.Parameters.AddWithValue("pKIND", cmb_Kind.Text.Trim.ToUpper)
                        cmd.Parameters.AddWithValue("pCAL_BILL_AMT", IIf(chkBox_makeeff.Checked = True, "1", "0"))
                    Else
                        cmd.Parameters.AddWithValue("pADDLESS_AC_ID", 0)
                        cmd.Parameters.AddWithValue("pADDLESS_DESC", "")
                        cmd.Parameters.AddWithValue("pITEMVATPER", 0)
                        cmd.Parameters.AddWithValue("pENABLE_VAT", "0")
                        cmd.Parameters.AddWithValue("pKIND", "")
                        cmd.Parameters.AddWithValue("pCAL_BILL_AMT", "0")
                    End If
                    cmd.ExecuteNonQuery()
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "UpdateItem_ALData")
        Finally
            Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Wired to the Enter event of both buttons to show which button has focus.
    ''' </summary>
    Private Sub ChangeBtnColorOnEnter(ByVal btn As Button)
        Try
            btn.ForeColor = Color.Red
        Catch ex As Exception
            Exceptions(ex.Message, "ChangeBtnColorOnEnter")
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Restores the default colour when a button loses focus.
    ''' </summary>
    Private Sub ChangeBtnColorOnLeave(ByVal btn As Button)
        Try
            btn.ForeColor = Color.Black
        Catch ex As Exception
            Exceptions(ex.Message, "ChangeBtnColorOnLeave")
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Inserts a new record through the Insert_addless_master procedure. It returns True only when
    ''' ExecuteNonQuery completes without an exception. The Finally block restores the buttons,
    ''' panel and cursor on both outcomes.
    ''' </summary>
    Private Function SaveAddLessDetails() As Boolean
        btn_ItemSave.Enabled = False
        btn_Close.Enabled = False
        pnl_Process.Visible = True
        lbl_ProText.Text = "Saving. Please wait.."
        SaveAddLessDetails = False
        Try
            Cursor = Cursors.WaitCursor
            Using cmd As New MySqlCommand("Insert_addless_master", conn)
                cmd.CommandType = CommandType.StoredProcedure
                ' The new TrnasID and, below, the ShowOrder value come from Services.GetMaxNo on
                ' their columns, read just before the insert on the same connection.
                ret_AddLessCode = Services.GetMaxNo("addless_master", "TrnasID", "", conn)
                cmd.Parameters.AddWithValue("pTrnasID", ret_AddLessCode)
                cmd.Parameters.AddWithValue("pALDescptn", txtDescrptn.Text.ToUpper)
                ' Double.Parse throws on non-numeric text; the exception is reported and the
                ' function returns False.
                cmd.Parameters.AddWithValue("pRateAmount", Double.Parse(nunEdt_Rate.Text.ToString))
                cmd.Parameters.AddWithValue("pALOutput", cmb_CalKind.Text)
                cmd.Parameters.AddWithValue("pALBehavior", cmb_Kind.Text)
                ' The account id comes from the combo's Tag, which is set by SelectedIndexChanged
                ' when an account is picked or by LoadExistedAddLessDescription.
                cmd.Parameters.AddWithValue("pAcTrnasID", cmb_ConnAc.Tag)
                ' Remarks are stored in proper case, while the description above is stored
                ' uppercased.
                cmd.Parameters.AddWithValue("pALRemark", StrConv(txt_Remarks.Text, VbStrConv.ProperCase, 0))
                cmd.Parameters.AddWithValue("pALAcPosting", IIf(chkBox_PostInAC.Checked = True, "1", "0"))
                cmd.Parameters.AddWithValue("pALCalWithBillAmt", IIf(chkBox_makeeff.Checked = True, "1", "0"))
                ' The stored formula reflects the calculation, kind and source-value combos at
                ' save time.
                cmd.Parameters.AddWithValue("pALFormula", GenerateFormula())
                cmd.Parameters.AddWithValue("pALSourceVal", cmb_SourceVal.Text)
                cmd.Parameters.AddWithValue("pShowOrder", Services.GetMaxNo("addless_master", "ShowOrder", "", conn))
                cmd.Parameters.AddWithValue("pCompanyID", _CompanyID)
                cmd.Parameters.AddWithValue("prndmode", cmbRndMode.Text)
                cmd.Parameters.AddWithValue("prmddesml", Val(cmbDescml.Text))
                cmd.ExecuteNonQuery()
            End Using
            SaveAddLessDetails = True
        Catch ex As Exception
            Exceptions(ex.Message, "SaveAddLessDetails")
        Finally
            pnl_Process.Visible = False
            lbl_ProText.Text = ""
            btn_ItemSave.Enabled = True
            btn_Close.Enabled = True
            Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Maps a source-value caption to the field token that starts the formula, comparing
    ''' case-insensitively. Examples: "Gross Amount" becomes "Amount", and both "Cut" and "Quantity"
    ''' become "Cut". Any caption not listed, such as "On Pieces", "Challan Amt" or an add/less
    ''' description, passes through unchanged.
    ''' </summary>
    Private Function Bifurcate(ByVal SourceString As String) As String
        Bifurcate = ""
        Try
            Select Case SourceString.ToUpper
                Case "On Amount".ToUpper : Return "OnAmount"
                Case "Gross Amount".ToUpper : Return "Amount"
                Case "Pieces".ToUpper : Return "Pieces"
                Case "Cut".ToUpper : Return "Cut"
                Case "Quantity".ToUpper : Return "Cut"
                Case Else : Return SourceString
            End Select
        Catch ex As Exception
            Exceptions(ex.Message, "Bifurcate")
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Updates an existing record. ShowOrder and CompanyID are not sent. When it succeeds, the
    ''' Finally block returns both captions to new-entry mode.
    ''' </summary>
    Private Function UpdateAddLessDetails(ByVal mALTransID As Integer) As Boolean

        UpdateAddLessDetails = False
        btn_ItemSave.Enabled = False
        btn_Close.Enabled = False
        Try
            Cursor = Cursors.WaitCursor
            pnl_Process.Visible = True
            lbl_ProText.Text = "Updating. Please wait.."
            ' Lets the progress panel and label paint before the blocking database call.
            Application.DoEvents()

            Using cmd As New MySqlCommand("Update_addless_master", conn)
                cmd.CommandType = CommandType.StoredProcedure
                ' Unlike an insert, the id is the one already loaded and is not generated.
                ret_AddLessCode = mALTransID
                cmd.Parameters.AddWithValue("pTrnasID", mALTransID)
                cmd.Parameters.AddWithValue("pALDescptn", txtDescrptn.Text.ToUpper)
                cmd.Parameters.AddWithValue("pRateAmount", Double.Parse(nunEdt_Rate.Text.ToString))
                cmd.Parameters.AddWithValue("pALOutput", cmb_CalKind.Text)
                cmd.Parameters.AddWithValue("pALBehavior", cmb_Kind.Text)
                cmd.Parameters.AddWithValue("pAcTrnasID", cmb_ConnAc.Tag)
                cmd.Parameters.AddWithValue("pALRemark", StrConv(txt_Remarks.Text, VbStrConv.ProperCase, 0))
                cmd.Parameters.AddWithValue("pALAcPosting", IIf(chkBox_PostInAC.Checked = True, "1", "0"))
                cmd.Parameters.AddWithValue("pALCalWithBillAmt", IIf(chkBox_makeeff.Checked = True, "1", "0"))
                cmd.Parameters.AddWithValue("pALFormula", GenerateFormula)
                cmd.Parameters.AddWithValue("pALSourceVal", cmb_SourceVal.Text)
                cmd.Parameters.AddWithValue("prndmode", cmbRndMode.Text)
                cmd.Parameters.AddWithValue("prmddesml", Val(cmbDescml.Text))
                cmd.ExecuteNonQuery()
                ' Rebuilds the full source list, including this record's own description, after
                ' the update.
                LoadCalculateOnRef()
                pnl_Process.Visible = False
                lbl_ProText.Text = ""

                UpdateAddLessDetails = True
            End Using
        Catch ex As Exception
            UpdateAddLessDetails = False
            Exceptions(ex.Message, "UpdateAddLessDetails")
        Finally
            ' On failure the Update/Cancel captions stay in place, so the user can retry the same
            ' record.
            btn_ItemSave.Enabled = True
            btn_Close.Enabled = True
            If (UpdateAddLessDetails) Then btn_ItemSave.Text = "&Save [Ctrl+S]"
            If (UpdateAddLessDetails) Then btn_Close.Text = "&Close [F9]"
            Cursor = Cursors.Default
        End Try
    End Function

    Private Sub txt_Remarks_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Remarks.GotFocus
        txt_Remarks.SelectAll()
    End Sub

    Private Sub txt_Remarks_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Remarks.KeyPress
        If (Asc(e.KeyChar) = 13) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub SearchInCombo(ByVal SearchString As String)
        Dim flag As Boolean = False
        For i As Integer = 0 To cmb_ConnAc.Items.Count - 1
            cmb_ConnAc.SelectedIndex = i
            If (cmb_ConnAc.Items(i).ToString.ToUpper = SearchString.ToUpper) Then
                flag = True
                Exit For
            End If
        Next
        If (flag = False) Then cmb_ConnAc.SelectedIndex = 0
    End Sub


    ''' <summary>
    ''' Alt+Enter is excluded from the Tab move; F5 reloads the account list from the database.
    ''' </summary>
    Private Sub cmb_ConnAc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmb_ConnAc.KeyDown
        If (e.Alt = False And e.KeyCode = Keys.Return) Then SendKeys.Send("{TAB}")
        If (e.KeyCode = Keys.F5) Then LoadAcccounts()
    End Sub


    ''' <summary>
    ''' Rebuilds cmb_ConnAc from the company's account master. Each row becomes an ItemData1 built
    ''' from the uppercased AcName and TrnasID; cmb_ConnAc_SelectedIndexChanged later reads
    ''' ItemDataID from the selected item into the combo Tag.
    ''' </summary>
    Private Sub LoadAcccounts()
        Dim dset As DataSet = New DataSet()
        Try
            dset = Services.GetAccountMaster(_CompanyID, conn)
            If (IsDBNull(dset) = False) Then
                pnl_Process.Visible = True
                lbl_ProText.Text = "Refreshing Accounts. Please wait."
                With cmb_ConnAc
                    ' Sorting is turned off so the items keep the dataset's order;
                    ' BeginUpdate/EndUpdate suppress repainting while the list is refilled.
                    .Sorted = False
                    .BeginUpdate()
                    .Items.Clear()
                    Dim dtab As DataTable
                    For Each dtab In dset.Tables
                        Dim drow As DataRow
                        For Each drow In dtab.Rows
                            .Items.Add(New ItemData1(drow("AcName").ToString.ToUpper, drow("TrnasID"), ""))
                        Next
                    Next
                    .EndUpdate()
                    ' Autocomplete draws on the list items, so typed text is suggested only from
                    ' loaded accounts.
                    .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                    .AutoCompleteSource = AutoCompleteSource.ListItems
                End With
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "LoadAcccountInfo")
        Finally
            ' Runs on both success and failure, disposing the dataset and hiding the progress
            ' panel.
            dset.Dispose()
            pnl_Process.Visible = False
            lbl_ProText.Text = ""
        End Try
    End Sub

    ''' <summary>
    ''' Fills the source-value combo with five fixed bases followed by every add/less description in
    ''' proper case, so one description can be calculated from another. The same descriptions, as
    ''' stored, become the autocomplete source for txtDescrptn.
    ''' </summary>
    Private Sub LoadCalculateOnRef(Optional ByVal RemoveItems As Boolean = False, Optional ByVal RemovingItem As String = "")
        Dim dset As DataSet = New DataSet()
        Dim AutoSrc As AutoCompleteStringCollection = New AutoCompleteStringCollection()
        Try
            dset = Services.GetAddLessDescriptionInfo(_CompanyID, False, conn)
            If (IsDBNull(dset) = False) Then
                pnl_Process.Visible = True
                lbl_ProText.Text = "Loading AL Descriptions. Please wait."
                With cmb_SourceVal
                    .Sorted = False
                    .BeginUpdate()
                    .Items.Clear()
                    .Items.Add("On Amount")
                    .Items.Add("Gross Amount")
                    .Items.Add("On Pieces")
                    .Items.Add("On Quantity")
                    .Items.Add("Challan Amt")
                    Dim dtab As DataTable
                    For Each dtab In dset.Tables
                        Dim drow As DataRow
                        For Each drow In dtab.Rows
                            ' Processes pending UI messages for each row so the form stays
                            ' responsive while many descriptions load.
                            Application.DoEvents()
                            .Items.Add(StrConv(drow("ALDescptn"), VbStrConv.ProperCase, 0))
                            AutoSrc.Add(drow("ALDescptn"))
                        Next
                    Next
                    .EndUpdate()
                    ' The removed name is converted to proper case to match how the items were
                    ' added. Example: typed "freight charges" becomes "Freight Charges", matching
                    ' the entry added from "FREIGHT CHARGES".
                    If (RemoveItems = True) Then .Items.Remove(StrConv(RemovingItem, VbStrConv.ProperCase, 0))
                    ' Selects the first fixed entry, "On Amount", as the default source.
                    If (.Items.Count > 0) Then .SelectedIndex = 0
                    txtDescrptn.AutoCompleteMode = AutoCompleteMode.Suggest
                    txtDescrptn.AutoCompleteSource = AutoCompleteSource.CustomSource
                    txtDescrptn.AutoCompleteCustomSource = AutoSrc
                End With
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "LoadCalculateOnRef")
        Finally
            AutoSrc = Nothing
            dset.Dispose()
            pnl_Process.Visible = False
            lbl_ProText.Text = ""
        End Try
    End Sub

    ''' <summary>
    ''' Copies the stored record into the form's controls. If the table held several rows, the last
    ''' row's values would remain. Captions switch to Update/Cancel only when at least one row was
    ''' found.
    ''' </summary>
    Private Sub LoadExistedAddLessDescription(ByVal mAddLessID As Integer)
        Dim tab As DataTable = New DataTable()
        Try
            tab = Services.GetAddLessDescriptionInfo(mAddLessID, _CompanyID, conn)

            pnl_Process.Visible = True
            lbl_ProText.Text = "Loading AL Descriptions. Please wait.."
            If (tab.Rows.Count > 0) Then
                For Each dr As DataRow In tab.Rows
                    txtDescrptn.Text = dr("ALDescptn")
                    nunEdt_Rate.Value = dr("RateAmount")
                    CONNECTED_ACCOUNT = cmb_ConnAc.Tag
                    SetComboItemIndex(cmb_Kind, dr("ALBehavior"))

                    ' The account is matched by exact, case-insensitive text. When the name is not
                    ' in the list, the text is cleared and Tag set to 0; otherwise Tag takes the
                    ' stored AcTrnasID directly.
                    Dim _acIndex As Integer = cmb_ConnAc.FindStringExact(dr("acname"))
                    If (_acIndex < 0) Then
                        cmb_ConnAc.Tag = 0
                        cmb_ConnAc.Text = ""
                    Else
                        cmb_ConnAc.Text = dr("acname").ToString.Trim
                        cmb_ConnAc.Tag = dr("AcTrnasID")
                    End If
                    SetComboItemIndex(cmb_SourceVal, dr("ALSourceVal"))

                    SetComboItemIndex(cmb_CalKind, dr("ALOutput"))
                    txt_Remarks.Text = dr("ALRemark")
                    ' The two flags are stored as "1"/"0" strings, the same values
                    ' SaveAddLessDetails writes.
                    If (dr("ALAcPosting") = "1") Then
                        chkBox_PostInAC.Checked = True
                    Else
                        chkBox_PostInAC.Checked = False
                    End If
                    If (dr("ALCalWithBillAmt") = "1") Then
                        chkBox_makeeff.Checked = True
                    Else
                        chkBox_makeeff.Checked = False
                    End If
                    ' FindStringExact returns -1 when no entry matches, which leaves the combo
                    ' with no selection.
                    cmbRndMode.SelectedIndex = cmbRndMode.FindStringExact(dr("rndmode"))
                    cmbDescml.SelectedIndex = cmbDescml.FindStringExact(dr("rmddesml"))
                    Application.DoEvents()
                Next
                ' These captions put Save into update mode and Close into cancel mode.
                btn_ItemSave.Text = "&Update [Ctrl+S]"
                btn_Close.Text = "&Cancel [F9]"
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "LoadExistedAddLessDescription")
        Finally
            tab.Dispose()
            pnl_Process.Visible = False
            lbl_ProText.Text = ""
        End Try
    End Sub

    ''' <summary>
    ''' Builds the semicolon-separated formula stored with the record: source token, operator, then
    ''' RateAmount. Under Default, additive kinds use "+", less kinds use "-", and BOXLESS uses "*".
    ''' Percentage appends ";/;100", so Gross Amount gives "Amount;*;RateAmount;/;100". A Default
    ''' kind not listed, such as TDS or ADVANCE, matches no inner case and returns the initial empty
    ''' string.
    ''' </summary>
    Private Function GenerateFormula() As String
        GenerateFormula = ""
        Try
            Cursor = Cursors.WaitCursor
            Select Case cmb_CalKind.Text.Trim.ToUpper
                Case "Default".ToUpper
                    Select Case cmb_Kind.Text.Trim.ToUpper
                        Case "ADD", "VAT", "EXCISE", "CST", "EXCESS", "HEDUC", "EDUC", "STAX", "INTEREST", "IGST", "SGST", "CGST" : Return Bifurcate(cmb_SourceVal.Text) & ";" & "+" & ";" & "RateAmount"
                        Case "LESS", "RGP", "RGB", "BROK" : Return Bifurcate(cmb_SourceVal.Text) & ";" & "-" & ";" & "RateAmount"
                        Case "BOXLESS" : Return Bifurcate(cmb_SourceVal.Text) & ";" & "*" & ";" & "RateAmount"
                    End Select
                Case "Percentage".ToUpper : Return Bifurcate(cmb_SourceVal.Text) & ";" & "*" & ";" & "RateAmount" & ";" & "/" & ";" & "100"
                Case Else : Return ""
            End Select
        Catch ex As Exception
            Exceptions(ex.Message, "GenerateFormula")
        Finally
            Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Case-insensitive scan that returns True at the first item whose text equals the search
    ''' string; account validation uses it.
    ''' </summary>
    Private Function SearchInCombo(ByVal CmbBox As ComboBox, ByVal SearchString As String) As Boolean
        SearchInCombo = False
        For i As Integer = 0 To CmbBox.Items.Count - 1
            If (CmbBox.Items(i).ToString.ToUpper = SearchString.ToUpper) Then
                SearchInCombo = True
                Exit For
            End If
        Next
    End Function

    ''' <summary>
    ''' Selects the exact match. When nothing matches, it clears the text and sets Tag to 0 so no
    ''' stale value remains.
    ''' </summary>
    Private Sub SetComboItemIndex(ByVal CmbBox As ComboBox, ByVal SearchString As String)
        Dim _index As Integer = CmbBox.FindStringExact(SearchString)

        If (_index < 0) Then
            CmbBox.Tag = 0
            CmbBox.Text = ""
        Else
            CmbBox.SelectedIndex = _index
        End If
    End Sub


    ''' <summary>
    ''' Copies the selected item's id into Tag before possibly checking PostInAC, so the
    ''' CheckedChanged guard sees the new account id and not 0.
    ''' </summary>
    Private Sub cmb_ConnAc_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_ConnAc.SelectedIndexChanged
        Dim IDM As ItemData1 = cmb_ConnAc.Items(cmb_ConnAc.SelectedIndex)
        cmb_ConnAc.Tag = IDM.ItemDataID
        If (cmb_Kind.Text = "TDS") Then
            chkBox_PostInAC.Checked = True
        End If
    End Sub

    Private Sub cmb_ConnAc_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmb_ConnAc.Validating
        ' Empty text is allowed and means no account; the Tag is reset so nothing stale is saved.
        If (cmb_ConnAc.Text.Length = 0) Then
            ErrProvdr.SetError(cmb_ConnAc, "")
            cmb_ConnAc.Tag = 0
            Exit Sub
        End If
        ' Text typed without choosing a listed account gets Tag 0 and an error, which
        ' btn_ItemSave_Click treats as blocking.
        If (SearchInCombo(cmb_ConnAc, cmb_ConnAc.Text) = False) Then
            cmb_ConnAc.Tag = 0
            ErrProvdr.SetError(cmb_ConnAc, "Referred Connecting Account is not valid." & vbCrLf & _
                                          "Refer only from the listed Connecting Accounts.")
        Else
            ErrProvdr.SetError(cmb_ConnAc, "")
        End If
    End Sub

    Private Sub chkBox_PostInAC_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles chkBox_PostInAC.KeyPress
        If (Asc(e.KeyChar) = 13) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub chkBox_makeeff_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles chkBox_makeeff.KeyPress
        If (Asc(e.KeyChar) = 13) Then SendKeys.Send("{TAB}")
    End Sub

    ''' <summary>
    ''' Posting cannot be switched on while no account id is in Tag; setting Checked back to False
    ''' re-enters this handler, which then does nothing.
    ''' </summary>
    Private Sub chkBox_PostInAC_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkBox_PostInAC.CheckedChanged
        If (chkBox_PostInAC.Checked = True) Then
            If (cmb_ConnAc.Tag = 0) Then
                chkBox_PostInAC.Checked = False
                MessageBox.Show("There is no Connecting Account referred which to be connected " & vbCrLf & _
                          "with this Add/Less Description.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
        End If
    End Sub
    ''' <summary>
    ''' Skipped while the rate editor is disabled. Empty text and a value of exactly zero are
    ''' flagged; a parse failure is reported, and the rate is reset to 0 with focus returned to it.
    ''' </summary>
    Private Sub nunEdt_Rate_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles nunEdt_Rate.Validating
        Try
            If (nunEdt_Rate.Enabled = False) Then Exit Sub
            If (nunEdt_Rate.Text.Trim.Length = 0) Then
                ErrProvdr.SetError(nunEdt_Rate, "Invalid Add/Less Description Amount/Rate." & vbCrLf & _
                                                "Amount/Rate should be a valid numeral, which also Greater than Zero.")
                Exit Sub
            End If
            If (Double.Parse(nunEdt_Rate.Text) = 0) Then
                ErrProvdr.SetError(nunEdt_Rate, "Invalid Add/Less Description Amount/Rate." & vbCrLf & _
                                                "Amount/Rate should be a valid numeral, which also Greater than Zero.")
            Else
                ErrProvdr.SetError(nunEdt_Rate, "")
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "Amount/Rate_Validating")
            nunEdt_Rate.Text = 0
            nunEdt_Rate.Focus()
        End Try
    End Sub

    Private Sub cmb_SourceVal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmb_SourceVal.KeyDown, cmbRndMode.KeyDown, cmbDescml.KeyDown
        If (e.KeyCode = Keys.Return) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtDescrptn_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDescrptn.TextChanged

    End Sub

    ''' <summary>
    ''' Any kind change clears and re-enables both checkboxes, so posting has to be re-chosen.
    ''' ADVANCE also disables both checkboxes. For TDS, posting is checked again when an account is
    ''' selected.
    ''' </summary>
    Private Sub cmb_Kind_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_Kind.SelectedIndexChanged
        chkBox_makeeff.Checked = False
        chkBox_makeeff.Enabled = True
        chkBox_PostInAC.Enabled = True
        chkBox_PostInAC.Checked = False
        Select Case cmb_Kind.Text.ToUpper
            Case "TDS" : chkBox_makeeff.Checked = False : chkBox_makeeff.Enabled = True
            Case "ADVANCE" : chkBox_makeeff.Checked = False : chkBox_makeeff.Enabled = False : chkBox_PostInAC.Enabled = False : chkBox_PostInAC.Checked = False
        End Select
    End Sub

    Private Sub ClearCtrlForTDS(ByVal Prevent As Boolean)
        Try
            If (Prevent = True) Then
                cmb_CalKind.SelectedIndex = 1
                cmb_CalKind.Enabled = False
                nunEdt_Rate.Enabled = False
                cmb_SourceVal.SelectedIndex = 1
                cmb_SourceVal.Enabled = False
                chkBox_PostInAC.Checked = True
                chkBox_PostInAC.Enabled = False
                chkBox_makeeff.Checked = False
                chkBox_makeeff.Enabled = False
            Else
                cmb_CalKind.SelectedIndex = 0
                cmb_CalKind.Enabled = True
                nunEdt_Rate.Enabled = True
                If (cmb_SourceVal.Items.Count > 0) Then cmb_SourceVal.SelectedIndex = 0
                cmb_SourceVal.Enabled = True
                chkBox_PostInAC.Enabled = True
                chkBox_makeeff.Enabled = True
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "ClearCtrlForTDS")
        End Try
    End Sub

    ''' <summary>
    ''' Shared by both buttons; the sender is the button that received focus.
    ''' </summary>
    Private Sub btn_ItemSave_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_ItemSave.Enter, btn_Close.Enter
        ChangeBtnColorOnEnter(sender)
    End Sub

    Private Sub btn_ItemSave_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_ItemSave.Leave, btn_Close.Leave
        ChangeBtnColorOnLeave(sender)
    End Sub

End Class
