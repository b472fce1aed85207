' Runs a Windows form for entering, editing, deleting and printing yarn cartons stored in
' productionmst, each tied to a production voucher in yarnproduction, a denier item, a colour and
' a buyer party. One MySQL connection is opened in the constructor, shared by every query and
' lister, and closed when the form closes. Control Tag values carry state: the box combo's Tag
' chooses insert or update, the colour Tag marks a new colour, and the gross-weight Tag holds the
' production balance that caps gross weight. After every save or delete, the linked production's
' UPD status is recomputed from its remaining balance. The next carton number is then proposed.
Imports MySql.Data.MySqlClient
Imports System.ComponentModel
Imports GARRETRA.Common.CommonUtilities


''' <summary>
''' Keeps ID-style state in control Tags rather than fields, so ClearCtrls is what returns the form
''' to a blank insert state.
''' </summary>
Public Class CartonForm
    Dim DTBLE_COULR As DataTable
    Dim DTBLE_ITEMS As DataTable
    Dim DTBLE_BOXNO As DataTable
    Dim _CompanyID As Integer
    Dim Services As RaldaDor.Services.Fetch
    Dim conn As MySqlConnection

    ''' <summary>
    ''' Builds the fetch service for the named database and opens the single connection that all
    ''' later queries, commands and listers share.
    ''' </summary>
    Sub New(DataBaseName As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Services = New RaldaDor.Services.Fetch(DataBaseName)
        conn = New MySqlConnection(Services.GetConnectionString)
        ' The connection stays open for the form's lifetime and is closed only in the FormClosed
        ' handler.
        conn.Open()
    End Sub

    ''' <summary>
    ''' Sets the company used to filter production vouchers, then loads the lists before showing the
    ''' form owned by the parent.
    ''' </summary>
    Sub ShowMeNow(ParantFrm As Form, CompanyID As Integer)
        _CompanyID = CompanyID
        Me.Text = "New Carton"
        DTBLE_COULR = New DataTable()
        DTBLE_ITEMS = New DataTable()
        DTBLE_BOXNO = New DataTable()
        ' The date box is filled as dd/MM/yyyy, the same layout that LoadCartonEntries and
        ' ClearCtrls write back.
        txtmsk_chDate.Text = Now.Date.ToString("dd/MM/yyyy")
        ' RefreshData already ends with SetLastCarton, so the proposed carton number is computed
        ' twice on opening.
        RefreshData()
        SetLastCarton()
        ' Show with an owner keeps this window modeless but tied to the parent form.
        MyBase.Show(ParantFrm)

    End Sub

    ''' <summary>
    ''' Pressing Enter moves focus to the next control, so data entry can go field by field from the
    ''' keyboard.
    ''' </summary>
    Private Sub cmb_Colour_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles cmb_Colour.KeyPress
        If (Asc(e.KeyChar) = Keys.Enter) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' Handles KeyDown for both the denier and colour combos, sending TAB on Enter just as the
    ''' KeyPress handlers do.
    ''' </summary>
    Private Sub cmb_Twist_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles cmb_Denier.KeyDown, cmb_Colour.KeyDown
        If (e.KeyCode = Keys.Enter) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub cmb_Twist_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        If (Asc(e.KeyChar) = Keys.Enter) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' One handler covers every numeric editor so that Enter advances focus from each weight and
    ''' unit field.
    ''' </summary>
    Private Sub NumEdtGrsWeg_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles NumEdtGrsWeg.KeyPress, NumEditTareKg.KeyPress, NumEditNetKgs.KeyPress, NumEdtUnits.KeyPress, NumEdtCartWght.KeyPress, NumEdtTareWght.KeyPress
        If (Asc(e.KeyChar) = Keys.Enter) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub txt_boxno_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles cmb_boxNo.KeyPress
        If (Asc(e.KeyChar) = Keys.Enter) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub txt_LotNo_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtlotno.KeyPress, txt_colorno.KeyPress
        If (Asc(e.KeyChar) = Keys.Enter) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' Sends HOME on entry so typing into the masked date starts at its first position.
    ''' </summary>
    Private Sub txtmsk_chDate_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles txtmsk_chDate.Enter
        SendKeys.Send("{HOME}")
    End Sub

    Private Sub txtmsk_chDate_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtmsk_chDate.KeyPress
        If (Asc(e.KeyChar) = Keys.Enter) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    ''' <summary>
    ''' Shows every caught error in one message box, with the name of the failing routine in
    ''' brackets ahead of the error text.
    ''' </summary>
    Private Sub Exceptions(ByVal ErrMsg As String, ByVal ErrGeneratedIN As String)
        MessageBox.Show("An exception was encountered." + vbCrLf + "Please contact the Software Vendor to inform about this exception." + vbCrLf + "Sorry for the inconvenience." + vbCrLf + vbCrLf + "Exception Description: [ " + ErrGeneratedIN + " ]" + vbCrLf + ErrMsg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

    ''' <summary>
    ''' Releases the tables and the service and then closes the shared connection.
    ''' </summary>
    Private Sub frmProduction_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try

            DTBLE_COULR.Dispose()
            DTBLE_ITEMS.Dispose()
            DTBLE_BOXNO.Dispose()
            Services.Dispose()
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "FCLSED")
        Finally
            ' Runs in Finally so the connection is closed even when one of the disposals above
            ' throws.
            If Not IsNothing(conn) Then
                If conn.State <> ConnectionState.Closed Then
                    conn.Close()
                End If
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Keyboard shortcuts: F9 for close or cancel, F5 for refresh, Ctrl+S for save and Ctrl+P for
    ''' print. Each one fires only when no other modifier is held.
    ''' </summary>
    Private Sub frmProduction_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F9 Then
            btn_Close.PerformClick()
        End If
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F5 Then
            btn_Refresh.PerformClick()
        End If
        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.S Then
            btn_DenierSave.PerformClick()
        End If
        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.P Then
            btnPrint.PerformClick()
        End If
        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Delete Then
            ' Deletion only applies to a carton loaded for editing; a new, unsaved carton has Tag
            ' 0.
            If Val(cmb_boxNo.Tag) = 0 Then Exit Sub
            ' A carton that has any row in ctrans under the same box number is refused, so cartons
            ' already used elsewhere stay in place.
            If Services.ExecuteQuery("select * from ctrans where CARTON_NO='" + MySqlHelper.EscapeString(cmb_boxNo.Text) + "' limit 1;", conn).Tables(0).Rows.Count > 0 Then
                MessageBox.Show("This carton can't be deleted.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                If MessageBox.Show("Are you sure you want to remove this Carton?", My.Application.Info.Title & " - Conform Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                    ' Deletes by box number rather than id. The production status is recomputed
                    ' before ClearCtrls, because ClearProduction reads TXT_PRO_VHNO.Tag and
                    ' ClearCtrls resets it to 0.
                    If Services.ExecuteQuery("DELETE FROM productionmst WHERE BoxNo='" + MySqlHelper.EscapeString(cmb_boxNo.Text) + "'; commit;", True, conn) = True Then
                        ClearProduction(Val(cmb_boxNo.Tag))
                        ClearCtrls()
                        SetLastCarton()
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks the required fields in order and stops at the first one missing, focusing it. A box
    ''' Tag of 0 then means insert and any other value means update.
    ''' </summary>
    Private Sub btn_DenierSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_DenierSave.Click
        If Val(cmb_Denier.Tag) = 0 Then
            MessageBox.Show("Denier should be selected.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            cmb_Denier.Focus()
            Exit Sub
        End If
        If cmb_boxNo.Text.Trim.Length = 0 Then
            MessageBox.Show("Carton should be selected.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            cmb_boxNo.Focus()
            Exit Sub
        End If
        ' A colour Tag of 0 means no colour was resolved. A Tag of -1, meaning a confirmed new
        ' colour, passes this check and is inserted by SaveNewColour during the save.
        If Val(cmb_Colour.Tag) = 0 Then
            MessageBox.Show("Colour doesn't exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            cmb_Colour.Focus()
            Exit Sub
        End If
        If cmb_Colour.Text.Trim.Length = 0 Then
            MessageBox.Show("Colour should be selected.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            cmb_Colour.Focus()
            Exit Sub
        End If
        If txt_colorno.Text.Trim.Length = 0 Then
            MessageBox.Show("Colour Number should be selected.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txt_colorno.Focus()
            Exit Sub
        End If
        If Val(TXT_ACCOUNT.Tag) = 0 Then
            MessageBox.Show("Party should be selected.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            TXT_ACCOUNT.Focus()
            Exit Sub
        End If

        ' pID receives the TRNASID that SaveDenierMaster assigned; 0 means the insert did not go
        ' through.
        Dim pID As Integer = 0
        If Val(cmb_boxNo.Tag) = 0 Then
            pID = SaveDenierMaster()

            If pID > 0 Then
                ' The new carton's weight now counts against its production, so that production's
                ' status is refreshed before the form is cleared.
                ClearProduction(pID)
                MessageBox.Show("Carton has been saved successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ClearCtrls()
                SetLastCarton()
            End If
        Else
            ' On update, the carton id in the Tag is passed through. The production status is
            ' refreshed before ClearCtrls wipes the production Tag.
            If UpdateDenierMaster(cmb_boxNo.Tag) = True Then
                ClearProduction(Val(cmb_boxNo.Tag))
                MessageBox.Show("Carton has been updated successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ClearCtrls()
                SetLastCarton()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Sets the UPD flag on the production currently held in TXT_PRO_VHNO.Tag from its balance
    ''' after all cartons are counted. The balance is the production net weight minus the net weight
    ''' of every carton linked to it. Exactly 0 gives '1', below 0 gives '2' and above 0 gives '0'.
    ''' For example, a net weight of 100 with cartons of 60 and 40 leaves 0, so UPD becomes '1'. In
    ''' this mode the query does not use cartID.
    ''' </summary>
    Private Sub ClearProduction(ByVal cartID As Integer)
        Dim _bal As Double = 0
        Dim _prodID As Integer = Val(TXT_PRO_VHNO.Tag)
        Dim query_up As String = ""
        Try
            _bal = GetProductionBal(_prodID, cartID, True)
            If _bal = 0 Then
                query_up = "update yarnproduction set UPD='1' where (TRNASID=" & _prodID & "); commit;"
            ElseIf _bal < 0 Then
                query_up = "update yarnproduction set UPD='2' where (TRNASID=" & _prodID & "); commit;"
            Else
                query_up = "update yarnproduction set UPD='0' where (TRNASID=" & _prodID & "); commit;"
            End If
            Services.ExecuteQuery(query_up, True, conn)
        Catch ex As Exception
            Exceptions(ex.Message, "ClearProduction")
        End Try
    End Sub
    ''' <summary>
    ''' Sends every field on the form to the Update_ProductionMst stored procedure for the given
    ''' TRNASID. Returns True only once ExecuteNonQuery has finished without an exception.
    ''' </summary>
    Private Function UpdateDenierMaster(ByVal mTransID As Integer) As Boolean
        Dim Result As Boolean = False
        Try
            Cursor = Cursors.WaitCursor
            Using DCmd As New MySqlCommand("Update_ProductionMst", conn)
                DCmd.CommandType = CommandType.StoredProcedure
                DCmd.Parameters.AddWithValue("pTRNASID", mTransID)
                ' The date text is converted with CType, so its dd/MM/yyyy layout is read under
                ' the current culture before it is rewritten as yyyy-MM-dd for MySQL.
                DCmd.Parameters.AddWithValue("pEntryDate", CType(txtmsk_chDate.Text, Date).ToString("yyyy-MM-dd"))
                DCmd.Parameters.AddWithValue("pItemId", Val(cmb_Denier.Tag))
                DCmd.Parameters.AddWithValue("pColour", cmb_Colour.Text)
                DCmd.Parameters.AddWithValue("pUnits", Val(NumEdtUnits.Text))
                DCmd.Parameters.AddWithValue("pBoxNo", cmb_boxNo.Text.ToUpper.Trim)
                DCmd.Parameters.AddWithValue("pGrossWt", Val(NumEdtGrsWeg.Text))
                DCmd.Parameters.AddWithValue("pLotNo", txtlotno.Text.ToUpper.Trim)
                DCmd.Parameters.AddWithValue("pTareWt", Val(NumEditTareKg.Text))
                DCmd.Parameters.AddWithValue("pTwist", txtlotno.Text) 'for temprary
                DCmd.Parameters.AddWithValue("pNetWt", Val(NumEditNetKgs.Text))
                DCmd.Parameters.AddWithValue("pCrtWght", Val(NumEdtCartWght.Text))
                DCmd.Parameters.AddWithValue("pTarePerc", Val(NumEdtTareWght.Text))
                ' The party name is trimmed, cut to its first 50 characters and uppercased before
                ' it is stored.
                DCmd.Parameters.AddWithValue("pparty", Mid(TXT_ACCOUNT.Text.Trim, 1, 50).ToUpper)
                DCmd.Parameters.AddWithValue("pDenier", cmb_Denier.Text.ToUpper.Trim)
                DCmd.Parameters.AddWithValue("pcolorno", txt_colorno.Text.Trim.ToUpper)
                DCmd.Parameters.AddWithValue("pAcTransId", Val(TXT_ACCOUNT.Tag))
                ' SaveNewColour runs here, while the parameters are built. When the colour Tag is
                ' -1 it inserts the colour first and passes on the new id; otherwise it passes on
                ' the existing Tag.
                DCmd.Parameters.AddWithValue("pcolorid", SaveNewColour())
                ' The checkbox state is stored in upd as "1" or "0". LoadCartonEntries reads it
                ' back, treating any value other than 0 as checked.
                DCmd.Parameters.AddWithValue("pupd", IIf(CHK_WOFF.Checked = True, "1", "0"))
                DCmd.Parameters.AddWithValue("pPROVHNO", Val(TXT_PRO_VHNO.Text))
                DCmd.Parameters.AddWithValue("pprodid", Val(TXT_PRO_VHNO.Tag))
                DCmd.ExecuteNonQuery()
                Result = True
            End Using
        Catch ex As System.Exception
            Exceptions(ex.Message, "UpdateDenierMaster")
        Finally
            Cursor = Cursors.Default
        End Try
        Return Result
    End Function
    ''' <summary>
    ''' Inserts a carton with the Insert_ProductionMst procedure and returns the TRNASID it was
    ''' given. The caller treats a return above 0 as success.
    ''' </summary>
    Private Function SaveDenierMaster() As Integer
        Dim Result As Integer = 0
        Try
            Cursor = Cursors.WaitCursor
            Using DCmd As New MySqlCommand("Insert_ProductionMst", conn)
                DCmd.CommandType = CommandType.StoredProcedure
                ' The id comes from GetMaxNo before the insert runs. It is passed in explicitly
                ' and is also the value returned to the caller.
                Result = Services.GetMaxNo("ProductionMst", "TRNASID", "", conn)
                DCmd.Parameters.AddWithValue("pTrnasid", Result)
                DCmd.Parameters.AddWithValue("pEntryDate", CType(txtmsk_chDate.Text, Date).ToString("yyyy-MM-dd"))
                DCmd.Parameters.AddWithValue("pItemId", Val(cmb_Denier.Tag))
                DCmd.Parameters.AddWithValue("pColour", cmb_Colour.Text)
                DCmd.Parameters.AddWithValue("pUnits", Val(NumEdtUnits.Text))
                DCmd.Parameters.AddWithValue("pBoxNo", cmb_boxNo.Text.ToUpper.Trim)
                DCmd.Parameters.AddWithValue("pGrossWt", Val(NumEdtGrsWeg.Text))
                DCmd.Parameters.AddWithValue("pLotNo", txtlotno.Text.ToUpper.Trim)
                DCmd.Parameters.AddWithValue("pTareWt", Val(NumEditTareKg.Text))
                DCmd.Parameters.AddWithValue("pTwist", txtlotno.Text) 'for temprary
                DCmd.Parameters.AddWithValue("pNetWt", Val(NumEditNetKgs.Text))
                DCmd.Parameters.AddWithValue("pCrtWght", Val(NumEdtCartWght.Text))
                DCmd.Parameters.AddWithValue("pTarePerc", Val(NumEdtTareWght.Text))
                DCmd.Parameters.AddWithValue("pparty", Mid(TXT_ACCOUNT.Text.Trim, 1, 50).ToUpper)
                DCmd.Parameters.AddWithValue("pDenier", cmb_Denier.Text.ToUpper.Trim)
                DCmd.Parameters.AddWithValue("pcolorno", txt_colorno.Text.Trim.ToUpper)
                DCmd.Parameters.AddWithValue("pAcTransId", Val(TXT_ACCOUNT.Tag))
                DCmd.Parameters.AddWithValue("pcolorid", SaveNewColour())
                DCmd.Parameters.AddWithValue("pUpd", IIf(CHK_WOFF.Checked = True, "1", "0"))
                DCmd.Parameters.AddWithValue("pPROVHNO", Val(TXT_PRO_VHNO.Text))
                DCmd.Parameters.AddWithValue("pprodid", Val(TXT_PRO_VHNO.Tag))
                DCmd.ExecuteNonQuery()
            End Using
        Catch ex As System.Exception
            Exceptions(ex.Message, "SaveDenierMaster")
        Finally
            Cursor = Cursors.Default
        End Try
        Return Result
    End Function
    ''' <summary>
    ''' The button caption doubles as the form's mode. "Close [F9]" closes the form, while the
    ''' editing caption "Cancel [F9]" abandons the edit and returns to a blank new carton.
    ''' </summary>
    Private Sub btn_Close_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Close.Click
        If btn_Close.Text = "Close [F9]" Then
            Me.Close()
        Else
            ClearCtrls()
            SetLastCarton()
        End If
    End Sub
    ''' <summary>
    ''' Returns every control to its new-carton default. Zero Tags on box, denier, colour and
    ''' production make the next save an insert with nothing chosen.
    ''' </summary>
    Private Sub ClearCtrls()
        Me.Text = "New Carton"
        btn_DenierSave.Text = "Save [Ctrl+S]"
        btn_Close.Text = "Close [F9]"
        cmb_boxNo.Tag = 0
        cmb_Denier.Tag = 0
        cmb_Denier.Text = ""
        txtmsk_chDate.Text = Now.Date.ToString("dd/MM/yyyy")
        cmb_Colour.Text = ""
        cmb_Colour.Tag = 0
        NumEdtUnits.Text = "0"
        cmb_boxNo.Text = ""
        NumEdtGrsWeg.Text = "0.000" 'GrsWeg
        txt_colorno.Text = ""
        NumEditTareKg.Text = "0.000" 'Tare KG
        txtlotno.Text = ""
        NumEditNetKgs.Text = "0.000" 'Net Kgs
        cmb_boxNo.Tag = 0
        NumEdtCartWght.Text = "0.000"
        CHK_WOFF.Checked = False
        TXT_PRO_VHNO.Text = "0"
        TXT_PRO_VHNO.Tag = 0
        ' Clearing the gross-weight Tag removes the production-balance cap that the weight
        ' validation applies.
        NumEdtGrsWeg.Tag = 0
        ErrProvdr.SetError(cmb_Denier, "")
        ' Reloads the colour list so that a colour added during the last save appears in the
        ' combo.
        LoadColour()
        cmb_boxNo.Focus()
    End Sub
    Private Sub LoadItems()

        Dim dRow As DataRow = Nothing
        Try
            Cursor = Cursors.WaitCursor
            With cmb_Denier
                .BeginUpdate()
                .Items.Clear()
                For Each dRow In DTBLE_ITEMS.Rows
                    .Items.Add(New ItemData2(dRow.Item("ITEMNAME"), dRow.Item("TRNASID")))
                Next
                .AutoCompleteMode = AutoCompleteMode.Suggest
                .AutoCompleteSource = AutoCompleteSource.ListItems
            End With
        Catch ex As System.Exception
            Exceptions(ex.Message, "LoadDenier")
        Finally
            dRow = Nothing
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btn_Refresh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Refresh.Click
        RefreshData()
    End Sub

    ''' <summary>
    ''' Reloads the carton, denier and colour lists, resets the per-unit tare to 90 and proposes the
    ''' next carton number. An error in any step skips the steps after it.
    ''' </summary>
    Private Sub RefreshData()
        Try
            Cursor = Cursors.WaitCursor
            LoadCartons()
            LoadQuality()
            LoadColour()
            NumEdtTareWght.Value = "90.000"
            SetLastCarton()
        Catch ex As Exception
            Exceptions(ex.Message, "RefreshData")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' On Enter, looks up the typed box number. If it exists, the user may load it for editing; if
    ''' it is new, focus moves on to the date for a fresh entry.
    ''' </summary>
    Private Sub cmb_boxNo_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles cmb_boxNo.KeyDown
        Dim _id As Integer = 0
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Enter Then
            _id = Services.EntryExist("productionmst", "BoxNo='" + MySqlHelper.EscapeString(cmb_boxNo.Text) + "'", conn, False)
            If _id > 0 Then
                If MessageBox.Show("Carton entry already existed. Do you want to edit?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                    ' A successful load puts the carton's TRNASID in the box Tag, which switches
                    ' save to update mode and F9 to cancel.
                    If LoadCartonEntries(_id) = True Then
                        btn_Close.Text = "Cancel [F9]"
                    End If
                    txtmsk_chDate.Focus()
                Else
                    cmb_boxNo.Focus()
                End If
            Else
                txtmsk_chDate.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies the id carried by the chosen ItemData2 into the Tag, because save checks the Tag and
    ''' not the displayed text.
    ''' </summary>
    Private Sub cmb_Denier_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmb_Denier.SelectedIndexChanged
        If cmb_Denier.SelectedIndex < 0 Then Exit Sub
        Dim _splitNumStr As ItemData2 = CType(cmb_Denier.Items(cmb_Denier.SelectedIndex), ItemData2)
        cmb_Denier.Tag = _splitNumStr.ID
    End Sub

    ''' <summary>
    ''' Only sets or clears an error icon; it never cancels validation, so focus can still leave an
    ''' empty denier box.
    ''' </summary>
    Private Sub cmb_Denier_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmb_Denier.Validating
        If cmb_Denier.Text.Trim.Length = 0 Then
            ErrProvdr.SetError(cmb_Denier, "Denier name should be provided.")
        Else
            ErrProvdr.SetError(cmb_Denier, "")
        End If
    End Sub

    ''' <summary>
    ''' Shared by the gross and tare fields. When a production balance is held in the gross Tag,
    ''' gross weight is capped at it. Net is then recomputed as gross minus tare; for example,
    ''' 50.000 gross with 3.200 tare gives 46.8 net.
    ''' </summary>
    Private Sub NumEditTareWgh_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles NumEdtGrsWeg.Validating, NumEditTareKg.Validating
        If Val(NumEdtGrsWeg.Tag) > 0 Then
            If Val(NumEdtGrsWeg.Text) > Val(NumEdtGrsWeg.Tag) Then
                ' With a balance of 40, an entry of 45 is reset to 40 and the message shows 40.00
                ' as the maximum.
                MessageBox.Show("Gross weight exceeds from production balance." + vbCrLf + "You can enter the max weight " + Val(NumEdtGrsWeg.Tag).ToString("0.00") + ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                NumEdtGrsWeg.Value = Val(NumEdtGrsWeg.Tag)
                NumEdtGrsWeg.SelectAll()
                NumEdtGrsWeg.Focus()
            End If
        End If
        NumEditNetKgs.Text = Val(NumEdtGrsWeg.Text) - Val(NumEditTareKg.Text)
    End Sub

    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrint.Click
        PrintCall(cmb_boxNo.Tag, False)
    End Sub
    ''' <summary>
    ''' Asks for a box-number range in a between dialog, reads those cartons and prints two labels
    ''' side by side per page, each field laid out as label and value.
    ''' </summary>
    Private Sub PrintCall(ByVal pbillid As Integer, ByVal saving As Boolean)
        Dim DtblePrints As New DataTable
        Dim IncComp As Boolean = False
        Dim Compid As Integer = 1
        Try
            Cursor = Cursors.WaitCursor
            If Compid <= 0 Then Exit Sub
            DtblePrints.Rows.Clear()
            DtblePrints.Columns.Clear()

            Dim frmBtween As New millout.frmBetween("0", "0")
            frmBtween.ShowDialog()
            DtblePrints = frmBtween.dtBetween
            ' The dialog's table must have at least two rows: row 0 holds the from box and row 1
            ' the to box.
            If DtblePrints.Rows.Count - 1 > 0 Then
                Dim pDos As New MIVOTOR.DosPrint
                Dim DTBLE_TABLE As New DataTable
                Dim inc As Integer = 0
                pDos.PageLen(4)


                DTBLE_TABLE.Columns.Clear()
                DTBLE_TABLE.Rows.Clear()
                Dim NxtCartonDtls As String = ""

                ' The from and to values go through Val, so the BETWEEN on BoxNo is given numbers,
                ' and rows come out in TRNASID order.
                Dim Query As String = " select a.`BoxNo`,`a`.LOTNO, a.`Colour`, a.`EntryDate`, a.`GrossWt`, a.`colorno`, a.`NetWt`, a.`TareWt`, a.`TareWt`, a.`Twist`, a.`Units`, ifnull(b.`ITEMNAME`,'') Denier, a.party as Party  from productionmst a  left join itemmaster b on a.`ItemId` = b.`TRNASID` Where  a.`BoxNo`  between  @fromBox and @toBox ORDER BY a.trnasid;"

                Using sda As New MySqlDataAdapter(Query, conn)
                    sda.SelectCommand.Parameters.AddWithValue("@fromBox", Val(DtblePrints.Rows(0)(0).ToString))
                    sda.SelectCommand.Parameters.AddWithValue("@toBox", Val(DtblePrints.Rows(1)(0).ToString))
                    sda.Fill(DTBLE_TABLE)
                End Using
                If DTBLE_TABLE.Rows.Count > 0 Then
                    ' Each pass prints row i on the left and, if it exists, row i+1 on the right.
                    ' With three rows, the first pass prints rows 0 and 1 and the second prints
                    ' row 2 alone with an empty right column.
                    For i As Integer = 0 To DTBLE_TABLE.Rows.Count - 1
                        ' The check reads "i+1 is still a valid row", so the right-hand column is
                        ' filled only when there is a next carton.
                        If (i + 1) > (DTBLE_TABLE.Rows.Count - 1) = False Then
                            inc = i + 1
                            NxtCartonDtls = "Party    : " + MIVOTOR.Class1.Padr(DTBLE_TABLE.Rows(inc)("Party").ToString, 10)
                        End If
                        pDos.WriteLine("Party    : " + MIVOTOR.Class1.Padr(DTBLE_TABLE.Rows(i)("Party").ToString, 10) + Space(30) + NxtCartonDtls, "N")
                        pDos.WriteLine("", "N")
                        NxtCartonDtls = ""
                        If (i + 1) > (DTBLE_TABLE.Rows.Count - 1) = False Then
                            inc = i + 1
                            NxtCartonDtls = "Date     : " + MIVOTOR.Class1.Padr(DTBLE_TABLE.Rows(inc)("EntryDate").ToString, 10)
                        End If
                        ' An escape sequence is sent before the Date line and closed after the Net
                        ' Wt line, so the printer formatting covers the block in between.
                        pDos.WriteLine(Chr(27) + "E" + "Date     : " + MIVOTOR.Class1.Padr(DTBLE_TABLE.Rows(i)("EntryDate").ToString, 10) + Space(30) + NxtCartonDtls, "N")
                        pDos.WriteLine("", "N")
                        NxtCartonDtls = ""
                        If (i + 1) > (DTBLE_TABLE.Rows.Count - 1) = False Then
                            inc = i + 1
                            NxtCartonDtls = "Denier   : " + MIVOTOR.Class1.Padr(DTBLE_TABLE.Rows(inc)("Denier").ToString, 30)
                        End If
                        pDos.WriteLine("Denier   : " + MIVOTOR.Class1.Padr(DTBLE_TABLE.Rows(i)("Denier").ToString, 30) + Space(10) + NxtCartonDtls, "N")
                        pDos.WriteLine("", "N")
                        NxtCartonDtls = ""

                        If (i + 1) > (DTBLE_TABLE.Rows.Count - 1) = False Then
                            inc = i + 1
                            NxtCartonDtls = "BoxNo    : " + MIVOTOR.Class1.Padr(DTBLE_TABLE.Rows(inc)("BoxNo").ToString, 10)
                        End If
                        pDos.WriteLine("BoxNo    : " + MIVOTOR.Class1.Padr(DTBLE_TABLE.Rows(i)("BoxNo").ToString, 10) + Space(30) + NxtCartonDtls, "N")
                        pDos.WriteLine("", "N")
                        NxtCartonDtls = ""

                        If (i + 1) > (DTBLE_TABLE.Rows.Count - 1) = False Then
                            inc = i + 1
                            NxtCartonDtls = "Colour   : " + MIVOTOR.Class1.Padr(DTBLE_TABLE.Rows(inc)("Colour").ToString, 10)
                        End If
                        pDos.WriteLine("Colour   : " + MIVOTOR.Class1.Padr(DTBLE_TABLE.Rows(i)("Colour").ToString, 10) + Space(30) + NxtCartonDtls, "N")
                        pDos.WriteLine("", "N")
                        NxtCartonDtls = ""

                        If (i + 1) > (DTBLE_TABLE.Rows.Count - 1) = False Then
                            inc = i + 1
                            NxtCartonDtls = "Colour No: " + MIVOTOR.Class1.Padr(DTBLE_TABLE.Rows(inc)("colorno").ToString, 10)
                        End If
                        pDos.WriteLine("Colour No: " + MIVOTOR.Class1.Padr(DTBLE_TABLE.Rows(i)("colorno").ToString, 10) + Space(30) + NxtCartonDtls, "N")
                        pDos.WriteLine("", "N")
                        NxtCartonDtls = ""

                        If (i + 1) > (DTBLE_TABLE.Rows.Count - 1) = False Then
                            inc = i + 1
                            NxtCartonDtls = "LOT No   : " + MIVOTOR.Class1.Padr(DTBLE_TABLE.Rows(inc)("lotno").ToString, 10)
                        End If
                        pDos.WriteLine("LOT No   : " + MIVOTOR.Class1.Padr(DTBLE_TABLE.Rows(i)("lotno").ToString, 10) + Space(30) + NxtCartonDtls, "N")
                        pDos.WriteLine("", "N")
                        NxtCartonDtls = ""

                        NxtCartonDtls = ""
                        If (i + 1) > (DTBLE_TABLE.Rows.Count - 1) = False Then
                            inc = i + 1
                            NxtCartonDtls = "Chesses  : " + MIVOTOR.Class1.Padr(DTBLE_TABLE.Rows(inc)("Units").ToString, 10)
                        End If
                        pDos.WriteLine("Chesses  : " + MIVOTOR.Class1.Padr(DTBLE_TABLE.Rows(i)("Units").ToString, 10) + Space(30) + NxtCartonDtls, "N")
                        pDos.WriteLine("", "N")
                        NxtCartonDtls = ""

                        If (i + 1) > (DTBLE_TABLE.Rows.Count - 1) = False Then
                            inc = i + 1
                            NxtCartonDtls = "Gross Wt : " + MIVOTOR.Class1.Padr(DTBLE_TABLE.Rows(inc)("GrossWt").ToString, 10)
                        End If
                        pDos.WriteLine("Gross Wt : " + MIVOTOR.Class1.Padr(DTBLE_TABLE.Rows(i)("GrossWt").ToString, 10) + Space(30) + NxtCartonDtls, "N")
                        pDos.WriteLine("", "N")
                        NxtCartonDtls = ""


                        If (i + 1) > (DTBLE_TABLE.Rows.Count - 1) = False Then
                            inc = i + 1
                            NxtCartonDtls = "Tare Wt  : " + MIVOTOR.Class1.Padr(DTBLE_TABLE.Rows(inc)("TareWt").ToString, 10)
                        End If
                        pDos.WriteLine("Tare Wt  : " + MIVOTOR.Class1.Padr(DTBLE_TABLE.Rows(i)("TareWt").ToString, 10) + Space(30) + NxtCartonDtls, "N")
                        pDos.WriteLine("", "N")
                        NxtCartonDtls = ""

                        If (i + 1) > (DTBLE_TABLE.Rows.Count - 1) = False Then
                            inc = i + 1
                            NxtCartonDtls = "Net Wt   : " + MIVOTOR.Class1.Padr(DTBLE_TABLE.Rows(inc)("NetWt").ToString, 10)
                        End If
                        pDos.WriteLine("Net Wt   : " + MIVOTOR.Class1.Padr(DTBLE_TABLE.Rows(i)("NetWt").ToString, 10) + Space(30) + NxtCartonDtls + Chr(27) + "F", "N")
                        ' Together with the For step, this moves i on by two each pass, because
                        ' the pass has already consumed rows i and i+1.
                        i += 1
                        ' Ejects a page after each pair, so every page carries two cartons.
                        pDos.PageEject(-1)
                    Next
                End If
                pDos.Print(True)
            End If
            If IncComp = True Then
                MessageBox.Show("Bill template not set", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As System.Exception
            Exceptions(ex.Message, "PrintCall")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Also runs on gross-weight validation. Tare kg is the unit count times the per-unit tare
    ''' divided by 1000, rounded to 3 places, plus the carton weight. For example, 12 units at 90
    ''' gives 1.080, and with 0.500 carton weight the result is 1.58.
    ''' </summary>
    Private Sub NumEdtUnits_Validating(sender As Object, e As CancelEventArgs) Handles NumEdtGrsWeg.Validating
        Try
            Dim _tarekg As Double = 0
            _tarekg = Val(NumEdtTareWght.Text) / 1000
            NumEditTareKg.Text = Math.Round(Val(NumEdtUnits.Text) * Val(_tarekg), 3) + Val(NumEdtCartWght.Text)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Recomputes tare kg with the same formula when the carton weight changes; errors are ignored,
    ''' so the previous tare stays.
    ''' </summary>
    Private Sub NumEdtCartWght_Validating(sender As Object, e As CancelEventArgs) Handles NumEdtCartWght.Validating
        Try
            Dim _tarekg As Double = 0
            _tarekg = Val(NumEdtTareWght.Text) / 1000
            NumEditTareKg.Text = Math.Round(Val(NumEdtUnits.Text) * Val(_tarekg), 3) + Val(NumEdtCartWght.Text)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Recomputes tare kg with the same formula when the per-unit tare changes.
    ''' </summary>
    Private Sub NumEdtTareWght_Validating(sender As Object, e As CancelEventArgs) Handles NumEdtTareWght.Validating
        Try
            Dim _tarekg As Double = 0
            _tarekg = Val(NumEdtTareWght.Text) / 1000
            NumEditTareKg.Text = Math.Round(Val(NumEdtUnits.Text) * Val(_tarekg), 3) + Val(NumEdtCartWght.Text)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Fills the box combo with every carton's BoxNo in uppercase, paired with its TrnasId, for
    ''' autocomplete suggestions and edit lookups.
    ''' </summary>
    Private Sub LoadCartons()
        Dim sQuery As String = ""
        Dim DTBLE As New DataTable

        Try
            sQuery = "select TrnasId,BoxNo from productionmst order by TrnasId;"
            Using sda As New MySqlDataAdapter(sQuery, conn)
                sda.Fill(DTBLE)
            End Using

            With cmb_boxNo
                .BeginUpdate()
                .Items.Clear()
                For Each rowItem As DataRow In DTBLE.Rows
                    .Items.Add(New ItemData2(rowItem("BoxNo").ToString.ToUpper, rowItem("TrnasId")))
                Next
                .EndUpdate()
                .AutoCompleteMode = AutoCompleteMode.Suggest
                .AutoCompleteSource = AutoCompleteSource.ListItems
            End With
        Catch ex As Exception
            MessageBox.Show("[LoadCartons]" + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the denier combo from itemmaster sorted by name. Selecting index 0 fires
    ''' SelectedIndexChanged, so the denier Tag is set to the first item's id.
    ''' </summary>
    Private Sub LoadQuality()
        Dim sQuery As String = ""
        Dim DTBLE As New DataTable

        Try
            sQuery = "select TRNASID,ITEMNAME from itemmaster order by ITEMNAME;"
            Using sda As New MySqlDataAdapter(sQuery, conn)
                sda.Fill(DTBLE)
            End Using

            With cmb_Denier
                .BeginUpdate()
                .Items.Clear()
                For Each rowItem As DataRow In DTBLE.Rows
                    .Items.Add(New ItemData2(rowItem("ITEMNAME").ToString.ToUpper, rowItem("TRNASID")))
                Next
                .EndUpdate()
                .AutoCompleteMode = AutoCompleteMode.Suggest
                .AutoCompleteSource = AutoCompleteSource.ListItems
                If .Items.Count > 0 Then .SelectedIndex = 0
            End With
        Catch ex As Exception
            MessageBox.Show("[LoadQuality]" + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    ''' <summary>
    ''' Colours are added as plain strings with no ids. The colour Tag is therefore resolved
    ''' separately, on Leave by IsColourExists or from loaded or production data.
    ''' </summary>
    Private Sub LoadColour()
        Dim sQuery As String = ""
        Dim DTBLE As New DataTable

        Try
            sQuery = "select * from colormst order by color;"
            Using sda As New MySqlDataAdapter(sQuery, conn)
                sda.Fill(DTBLE)
            End Using

            With cmb_Colour
                .BeginUpdate()
                .Items.Clear()
                For Each rowItem As DataRow In DTBLE.Rows
                    .Items.Add(rowItem("color"))
                Next
                .EndUpdate()
            End With
        Catch ex As Exception
            MessageBox.Show("[LoadColour]" + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    ''' <summary>
    ''' Proposes the next box number from the latest carton. GetMaxNo is treated as giving the next
    ''' TrnasId, so a result of 1 means an empty table and the box number becomes 1; otherwise the
    ''' row at that value minus 1 is read.
    ''' </summary>
    Private Sub SetLastCarton()
        Dim sQuery As String = ""
        Dim LastInvno As Long = 0
        Dim DTBLE As New DataTable
        Dim LastCartonNo As String = ""
        Dim junkText As String = ""
        Dim junkNum As String = ""
        Try
            LastInvno = Services.GetMaxNo("productionmst", "TrnasId", "", conn)
            If LastInvno = 1 Then
                cmb_boxNo.Text = LastInvno
            Else
                sQuery = "select BoxNo from productionmst where (TrnasId=" & (LastInvno - 1) & ");"
                DTBLE = Services.ExecuteQuery(sQuery, conn).Tables(0)
                ' Throws if no row has TrnasId equal to the max value minus 1; the catch below
                ' then shows the error and leaves the box text unchanged.
                LastCartonNo = DTBLE.Rows(0)("BoxNo")
                If IsNumeric(LastCartonNo) Then
                    ' A purely numeric box number is incremented, so "41" becomes "42".
                    cmb_boxNo.Text = (Val(LastCartonNo) + 1).ToString("0")
                Else
                    ' Otherwise the characters are split into digits and non-digits, wherever they
                    ' occur, and the digits are incremented. "A12" gives "A13" and "A1B2" gives
                    ' "AB13".
                    For i As Integer = 1 To LastCartonNo.Length
                        If IsNumeric(Mid(LastCartonNo, i, 1)) Then
                            junkNum = junkNum + Mid(LastCartonNo, i, 1)
                        Else
                            junkText = junkText + Mid(LastCartonNo, i, 1)
                        End If
                    Next
                    LastCartonNo = junkText & (Val(junkNum) + 1)
                    cmb_boxNo.Text = LastCartonNo
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("[LoadColour]" + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            DTBLE.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Loads one carton by TrnasId into every control and returns True when a row was found. The
    ''' joins supply the item name, account, production voucher and production id.
    ''' </summary>
    Private Function LoadCartonEntries(ByVal id As Integer) As Boolean
        Dim Result As Boolean = False
        Dim sQuery As String = ""
        Dim DTBLE As New DataTable
        Try
            ' If the account row is missing, the party falls back to the text stored on the
            ' carton, and a missing production yields voucher 0 and id 0.
            sQuery = "select ifnull(`accountmaster`.AcName,productionmst.party) as party,ifnull(accountmaster.TrnasId,0) as acid,ifnull(yarnproduction.VOUCHER,0) as PROVHNO,ifnull(yarnproduction.TRNASID,0) as PROID,productionmst.*, ifnull(itemmaster.ITEMNAME,space(1)) as ITEMNAME from productionmst left join itemmaster on (itemmaster.TRNASID=productionmst.ItemId) left join accountmaster on (accountmaster.TrnasID=productionmst.AcTransId) left join yarnproduction on (yarnproduction.TrnasID=productionmst.prodid) where (productionmst.TrnasId=" & id & ");"
            DTBLE = Services.ExecuteQuery(sQuery, conn).Tables(0)
            If DTBLE.Rows.Count > 0 Then
                For Each _dr As DataRow In DTBLE.Rows
                    cmb_boxNo.Tag = _dr.Item("TrnasId")
                    cmb_boxNo.Text = _dr.Item("BoxNo")
                    txtmsk_chDate.Text = Date.Parse(_dr.Item("EntryDate")).ToString("dd/MM/yyyy")
                    cmb_boxNo.Text = _dr.Item("BoxNo")
                    cmb_Denier.Text = _dr.Item("ITEMNAME")
                    cmb_Denier.Tag = _dr.Item("ItemId")
                    NumEdtUnits.Text = _dr.Item("Units")
                    cmb_Colour.Text = _dr.Item("Colour").ToString.ToUpper()
                    cmb_Colour.Tag = Val(_dr.Item("colorid"))
                    txtlotno.Text = _dr.Item("LotNo")
                    txt_colorno.Text = _dr.Item("colorno")
                    NumEdtGrsWeg.Text = _dr.Item("GrossWt")
                    NumEdtCartWght.Text = _dr.Item("CrtWght")
                    NumEditTareKg.Text = _dr.Item("TareWt")
                    NumEdtTareWght.Text = _dr.Item("TarePerc")
                    NumEditNetKgs.Text = _dr.Item("NetWt")
                    TXT_ACCOUNT.Text = _dr.Item("party")
                    TXT_ACCOUNT.Tag = Val(_dr.Item("acid"))
                    TXT_PRO_VHNO.Text = _dr.Item("PROVHNO")
                    TXT_PRO_VHNO.Tag = Val(_dr.Item("PROID"))
                    ' The gross-weight cap is the production balance minus other cartons only, so
                    ' this carton's own weight is available again while it is edited.
                    NumEdtGrsWeg.Tag = GetProductionBal(Val(_dr.Item("prodid")), Val(cmb_boxNo.Tag))
                    If Val(_dr.Item("upd")) = 0 Then
                        CHK_WOFF.Checked = False
                    Else
                        CHK_WOFF.Checked = True
                    End If

                Next
                Result = True
            Else
                MessageBox.Show("Could not found carton data.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            Result = False
            MessageBox.Show("[LoadCartonEntries]" + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            DTBLE.Dispose()
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Opens the buyer lister from the party box. A letter seeds the search with the typed key,
    ''' space searches with the current text, and Enter searches only when no party id is set yet.
    ''' </summary>
    Private Sub TXT_ACCOUNT_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TXT_ACCOUNT.KeyPress
        Select Case Asc(e.KeyChar.ToString.ToUpper)
            ' Compares the typed character's code with the Keys.Delete value, then clears both the
            ' party text and its id.
            Case Keys.Delete
                TXT_ACCOUNT.Text = ""
                TXT_ACCOUNT.Tag = 0
            Case 65 To 90
                ' Handle Keys From A-Z 
                e.Handled = True
                Dim frmAc As New GARRETRA.Listers.acLister(conn)
                Dim dTBLE_No As DataTable = frmAc.xShow(Me.MdiParent, e.KeyChar, GARRETRA.Common.Enumerations.ACCOUNTTYPES.BUYER, 0, 0, False, 0, "")
                ' The lister returns Nothing when nothing is picked, and then the party stays as
                ' it was.
                If Not IsNothing(dTBLE_No) Then
                    TXT_ACCOUNT.Text = dTBLE_No.Rows(0)("PARTY")
                    TXT_ACCOUNT.Tag = dTBLE_No.Rows(0)("P_ID")
                End If
                frmAc.Dispose()
                NumEdtUnits.Focus()
            Case 32
                'for space
                e.Handled = True
                Dim frmAc As New GARRETRA.Listers.acLister(conn)
                Dim dTBLE_No As DataTable = frmAc.xShow(Me.MdiParent, TXT_ACCOUNT.Text, GARRETRA.Common.Enumerations.ACCOUNTTYPES.BUYER, 0, 0, False, 0, "")
                If Not IsNothing(dTBLE_No) Then
                    TXT_ACCOUNT.Text = dTBLE_No.Rows(0)("PARTY")
                    TXT_ACCOUNT.Tag = dTBLE_No.Rows(0)("P_ID")
                End If
                frmAc.Dispose()
                NumEdtUnits.Focus()
            Case 13
                If Val(TXT_ACCOUNT.Tag) = 0 Then
                    e.Handled = True
                    Dim frmAc As New GARRETRA.Listers.acLister(conn)
                    Dim dTBLE_No As DataTable = frmAc.xShow(Me.MdiParent, TXT_ACCOUNT.Text, GARRETRA.Common.Enumerations.ACCOUNTTYPES.BUYER, 0, 0, False, 0, "")
                    If Not IsNothing(dTBLE_No) Then
                        TXT_ACCOUNT.Text = dTBLE_No.Rows(0)("PARTY")
                        TXT_ACCOUNT.Tag = dTBLE_No.Rows(0)("P_ID")
                    End If
                    frmAc.Dispose()
                End If
                NumEdtUnits.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Resolves the typed colour into the Tag: an existing colour stores its id, a new colour the
    ''' user agrees to add stores -1, and a declined or empty colour stores 0.
    ''' </summary>
    Private Function IsColourExists() As Boolean
        Dim Result As Boolean = False
        Dim iD_No As Long = Services.EntryExist("colormst", "color='" + MySqlHelper.EscapeString(cmb_Colour.Text) + "'", conn, False)
        Try
            If cmb_Colour.Text.Trim.Length > 0 Then
                If iD_No = 0 Then
                    If MessageBox.Show("Colour doesn't exist. Do you want to add as new?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                        cmb_Colour.Tag = -1
                    Else
                        cmb_Colour.Tag = 0
                    End If
                Else
                    cmb_Colour.Tag = iD_No
                End If
            Else
                cmb_Colour.Tag = 0
            End If
        Catch ex As Exception
            Result = False
            MessageBox.Show("[IsColourExists]" + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

        Return Result
    End Function
    ''' <summary>
    ''' When the Tag is -1, inserts the colour in uppercase under a new id from GetMaxNo and returns
    ''' that id; any other Tag value is returned unchanged. On error it returns 0.
    ''' </summary>
    Private Function SaveNewColour() As Long
        Dim iD_No As Long = Val(cmb_Colour.Tag)
        Dim sQuery As String = ""
        Try
            If iD_No = -1 Then
                iD_No = Services.GetMaxNo("colormst", "TrnasID", "", conn)
                sQuery = "insert into colormst (TrnasID,color) values (" & iD_No & ",'" + MySqlHelper.EscapeString(cmb_Colour.Text.Trim.ToUpper) + "'); commit;"
                Services.ExecuteQuery(sQuery, True, conn)
            End If
        Catch ex As Exception
            iD_No = 0
            MessageBox.Show("[SaveNewColour]" + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
        Return iD_No
    End Function

    ''' <summary>
    ''' Resolving the colour on leaving the combo sets the Tag before save validates it.
    ''' </summary>
    Private Sub cmb_Colour_Leave(sender As Object, e As EventArgs) Handles cmb_Colour.Leave
        IsColourExists()
    End Sub

    ''' <summary>
    ''' Opens the production lister, filtered by company and the current denier id, and copies the
    ''' chosen voucher's data into the form. Enter opens it only when no production is set yet.
    ''' </summary>
    Private Sub TXT_PRO_VHNO_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_PRO_VHNO.KeyPress
        Select Case Asc(e.KeyChar.ToString.ToUpper)
            Case Keys.Delete
                TXT_PRO_VHNO.Text = ""
                TXT_PRO_VHNO.Tag = 0
            Case 65 To 90
                ' Handle Keys From A-Z 
                e.Handled = True
                Dim vTr As New GARRETRA.Listers.xtraYarnProdLister(conn)
                Dim dt As DataTable = vTr.xShow(Me.MdiParent, _CompanyID, Val(cmb_Denier.Tag))
                SetProductionData(dt)
                vTr.Dispose()
                SendKeys.Send("{TAB}")
            Case 32
                'for space
                e.Handled = True
                Dim vTr As New GARRETRA.Listers.xtraYarnProdLister(conn)
                Dim dt As DataTable = vTr.xShow(Me.MdiParent, _CompanyID, Val(cmb_Denier.Tag))
                SetProductionData(dt)
                vTr.Dispose()
                SendKeys.Send("{TAB}")
            Case 13
                If Val(TXT_PRO_VHNO.Tag) = 0 Then
                    Dim vTr As New GARRETRA.Listers.xtraYarnProdLister(conn)
                    Dim dt As DataTable = vTr.xShow(Me.MdiParent, _CompanyID, Val(cmb_Denier.Tag))
                    SetProductionData(dt)
                    vTr.Dispose()
                End If
                SendKeys.Send("{TAB}")
        End Select
    End Sub
    ''' <summary>
    ''' Copies the first row of the lister's result into the voucher, party, colour, shade and unit
    ''' fields. Gross weight is set to the remaining balance, which is also stored in the Tag as the
    ''' cap.
    ''' </summary>
    Private Sub SetProductionData(d As DataTable)
        Dim _bal As Double = 0
        Try
            If Not IsNothing(d) Then
                If d.Rows.Count > 0 Then
                    TXT_PRO_VHNO.Text = d.Rows(0).Item("VOUCHER")
                    TXT_PRO_VHNO.Tag = Val(d.Rows(0).Item("TRNASID"))
                    TXT_ACCOUNT.Text = d.Rows(0).Item("PARTY")
                    TXT_ACCOUNT.Tag = Val(d.Rows(0).Item("PARTYID"))
                    cmb_Colour.Text = d.Rows(0).Item("COLOUR")
                    cmb_Colour.Tag = Val(d.Rows(0).Item("COLORID"))
                    txt_colorno.Text = d.Rows(0).Item("SHADENO")
                    NumEdtUnits.Value = (Val(d.Rows(0).Item("CHEASE")).ToString("0.00"))
                    ' The current box Tag is excluded from the balance, so a new carton (Tag 0) is
                    ' offered the whole unallocated weight.
                    _bal = GetProductionBal(Val(TXT_PRO_VHNO.Tag), Val(cmb_boxNo.Tag))
                    NumEdtGrsWeg.Value = _bal.ToString("0.00")
                    NumEdtGrsWeg.Tag = _bal
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("[SetProductionData]" + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the production net weight minus the carton net weights linked to it, or 0 when the
    ''' production has no row. The left join with ifnull gives the full net weight when no cartons
    ''' exist.
    ''' </summary>
    Private Function GetProductionBal(proid As Integer, cartid As Integer, Optional ToClearProduction As Boolean = False) As Double
        Dim _bal As Double = 0
        Dim _sql As String = ""
        Dim d As New DataTable
        Try
            ' The default mode leaves out the carton being edited. For example, a net weight of
            ' 100 with other cartons of 60 and this carton at 30 gives 40. The clear mode counts
            ' every carton, which gives 10.
            If ToClearProduction = False Then
                _sql = "select yarnproduction.`NETWT`-ifnull(sum(productionmst.`NetWt`),0) as bal from `yarnproduction` left join `productionmst` on (productionmst.`prodid`=yarnproduction.`TRNASID` and productionmst.TrnasId<>" & cartid & ") where (yarnproduction.`TRNASID`=" & proid & ") group by yarnproduction.`TRNASID`;"
            Else
                _sql = "select yarnproduction.`NETWT`-ifnull(sum(productionmst.`NetWt`),0) as bal from `yarnproduction` left join `productionmst` on (productionmst.`prodid`=yarnproduction.`TRNASID`) where (yarnproduction.`TRNASID`=" & proid & ") group by yarnproduction.`TRNASID`;"
            End If
            d = Services.ExecuteQuery(_sql, conn).Tables(0)
            If d.Rows.Count > 0 Then
                _bal = Val(d.Rows(0).Item("bal"))
            End If
        Catch ex As Exception
            MessageBox.Show("[GetProductionBal]" + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            d.Dispose()
        End Try
        Return _bal
    End Function

    Private Sub cmb_boxNo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_boxNo.SelectedIndexChanged

    End Sub

    Private Sub NumEdtGrsWeg_TextChanged(sender As Object, e As EventArgs) Handles NumEdtGrsWeg.TextChanged

    End Sub
End Class
