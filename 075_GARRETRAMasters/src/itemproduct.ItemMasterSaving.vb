' Item master records are saved and edited from this form by passing its control values as
' parameters to MySQL stored procedures over the form's shared connection conn. SaveItemMaster
' takes the next ID from Services.GetMaxNo, inserts the row and returns that ID. UpdateItemMaster
' sends the same parameters for an existing ID. Both methods read the form-level ADDLESS_* fields,
' which ClearCtrls resets, and both turn the selected GST slab and cess into IDs through lookup
' helpers. The file also clears the form for a new entry and fills the item-name combo from
' dset_Items.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Listers.Listers
Imports RaldaDor.Services

Partial Public Class itemproduct
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when the stored procedure runs without throwing. Any exception goes to
    ''' Exceptions and the result stays False. The VAT-disabled branch differs from SaveItemMaster:
    ''' it also sends pVATPERCENTAGE, and it sends the checkbox state for pRATEINCOFVAT instead of
    ''' 0.
    ''' </summary>
    Private Function UpdateItemMaster(ByVal mItemTransID As Integer) As Boolean

        UpdateItemMaster = False

        Try
            ' The wait cursor is reset in Finally, so it is restored on success and on failure.
            Cursor = Cursors.WaitCursor

            Using cmd As MySqlCommand = New MySqlCommand("Update_ItemMaster", conn)
                cmd.CommandType = CommandType.StoredProcedure

                cmd.Parameters.AddWithValue("pTRNASID", mItemTransID)
                cmd.Parameters.AddWithValue("pITEMNAME", cmb_Items.Text.Trim.ToUpper)
                cmd.Parameters.AddWithValue("pITEMDESC", txtDescptn.Text.Trim.ToUpper)
                ' Val reads only the leading numeric part of the text and gives 0 when there is
                ' none. For example, "12.5abc" becomes 12.5 and "abc" becomes 0.
                cmd.Parameters.AddWithValue("pITEMRATE", Val(NumEdtRate.Text))
                cmd.Parameters.AddWithValue("pITEMSALERATE", Val(NumEdtSPrice.Text))
                cmd.Parameters.AddWithValue("pRETAIL_RATE", Val(numRetail.Text))

                ' The group name falls back to the subgroup text when the group combo is blank.
                ' The result is then cut to its first 40 characters and upper-cased. For example,
                ' a blank group with subgroup "cotton" sends "COTTON". The fallback text is not
                ' trimmed.
                cmd.Parameters.AddWithValue("pGPNAME", Mid(IIf(cmb_IT_GpName.Text.Trim.Length = 0, cmb_subgroup.Text.ToUpper, cmb_IT_GpName.Text.Trim), 1, 40).ToUpper)

                cmd.Parameters.AddWithValue("pCOMPANYID", GetCompanyID())
                cmd.Parameters.AddWithValue("pCUT", Val(NumEditCut.Text))
                cmd.Parameters.AddWithValue("pPER", cmb_PER.Text.ToUpper)
                cmd.Parameters.AddWithValue("pITCODE", txt_Code.Text.Trim())
                cmd.Parameters.AddWithValue("pPACK", NumEdtPack.Text)
                cmd.Parameters.AddWithValue("pBATCHNO", txt_bathno.Text.Trim.ToUpper)

                cmd.Parameters.AddWithValue("pHSNCODE", txt_hsncode.Text.Trim.ToUpper)

                ' The procedure receives the stock flag as the string "1" or "0", not as a
                ' boolean.
                cmd.Parameters.AddWithValue("pSTOCK", IIf(chkStock.Checked = True, "1", "0"))

                cmd.Parameters.AddWithValue("pSUBGRPID", Val(cmb_subgroup.Tag))

                ' With VAT enabled, the add/less details come from the form-level ADDLESS_* fields
                ' and the percentage comes from NumEdtVATPerc. Otherwise the add/less values are
                ' zeros or empty strings, and the percentage is read from TXT_GSTPERC instead.
                If chkbx_EnbleVat.Checked = True Then
                    cmd.Parameters.AddWithValue("pENABLE_VAT", "1")
                    cmd.Parameters.AddWithValue("pADDLESS_ID", ADDLESS_ID)
                    cmd.Parameters.AddWithValue("pADDLESS_AC_ID", ADDLESS_AC_ID)
                    cmd.Parameters.AddWithValue("pADDLESS_DESC", cmb_al_desc.Text.ToUpper)
                    cmd.Parameters.AddWithValue("pKIND", ADDLESS_KIND)
                    cmd.Parameters.AddWithValue("pCAL_BILL_AMT", ADDLESS_CALWITHBILL)
                    cmd.Parameters.AddWithValue("pPOST", ADDLESS_POSTING)
                    cmd.Parameters.AddWithValue("pITEMVATPER", Val(NumEdtVATPerc.Text))
                    cmd.Parameters.AddWithValue("pRATEINCOFVAT", IIf(chkBxRateIncVAT.Checked = True, "1", "0"))
                Else
                    cmd.Parameters.AddWithValue("pENABLE_VAT", "0")
                    cmd.Parameters.AddWithValue("pADDLESS_ID", 0)
                    cmd.Parameters.AddWithValue("pADDLESS_AC_ID", 0)
                    cmd.Parameters.AddWithValue("pADDLESS_DESC", "")
                    cmd.Parameters.AddWithValue("pKIND", "")
                    cmd.Parameters.AddWithValue("pCAL_BILL_AMT", "0")
                    cmd.Parameters.AddWithValue("pPOST", "0")
                    cmd.Parameters.AddWithValue("pVATPERCENTAGE", 0)
                    cmd.Parameters.AddWithValue("pITEMVATPER", Val(TXT_GSTPERC.Text))
                    cmd.Parameters.AddWithValue("pRATEINCOFVAT", IIf(chkBxRateIncVAT.Checked = True, "1", "0"))
                End If

                cmd.Parameters.AddWithValue("pRL_01", Val(R_01.Text))
                cmd.Parameters.AddWithValue("pRL_02", Val(R_02.Text))
                cmd.Parameters.AddWithValue("pRL_03", Val(R_03.Text))
                cmd.Parameters.AddWithValue("pRL_04", Val(R_04.Text))
                cmd.Parameters.AddWithValue("pRL_05", Val(R_05.Text))

                cmd.Parameters.AddWithValue("pWIDTH", Val(TXT_WIDTH.Text))
                cmd.Parameters.AddWithValue("pLENGTHS", Val(TXT_LENGTH.Text))
                cmd.Parameters.AddWithValue("pSIZES", Val(TXT_SIZE.Text))
                cmd.Parameters.AddWithValue("pCOLOUR", CMB_COLOUR.Text.ToUpper)
                cmd.Parameters.AddWithValue("pBRAND", TXT_BRAND.Text)
                cmd.Parameters.AddWithValue("pMTRDTAIL", TXT_MTR_DETLS.Text)

                ' GetSlabID sends 0 when no slab is selected, the slab is not found, or the lookup
                ' fails. The update still runs in each of those cases.
                cmd.Parameters.AddWithValue("pGST_SGR", GetSlabID())
                cmd.Parameters.AddWithValue("pGCES_ALID", GetGSTCessID())
                cmd.ExecuteNonQuery()
                ' Reached only after ExecuteNonQuery returns. The affected row count is not
                ' checked, so an ID that matches no row still yields True.
                UpdateItemMaster = True
            End Using

        Catch ex As Exception
            Exceptions(ex.Message, "UpdateItemMaster")
        Finally
            Cursor = Cursors.Default
        End Try

    End Function

    ''' <summary>
    ''' Returns the new row's ID on success and 0 on any failure. Callers can therefore treat 0 as
    ''' "not saved".
    ''' </summary>
    Private Function SaveItemMaster() As Integer

        SaveItemMaster = 0

        Try
            Cursor = Cursors.WaitCursor

            Using cmd As MySqlCommand = New MySqlCommand("Insert_ItemMaster", conn)
                cmd.CommandType = CommandType.StoredProcedure

                ' The ID is taken before the insert and becomes the return value; if this lookup
                ' or the insert throws, the function returns 0.
                SaveItemMaster = Services.GetMaxNo("itemmaster", "TRNASID", "", conn)

                cmd.Parameters.AddWithValue("pTRNASID", SaveItemMaster)
                cmd.Parameters.AddWithValue("pITEMNAME", cmb_Items.Text.Trim.ToUpper)
                cmd.Parameters.AddWithValue("pITEMDESC", IIf(IsDBNull(txtDescptn.Text), "", txtDescptn.Text.Trim.ToUpper))
                cmd.Parameters.AddWithValue("pITEMRATE", Val(NumEdtRate.Text))
                cmd.Parameters.AddWithValue("pITEMSALERATE", Val(NumEdtSPrice.Text))
                cmd.Parameters.AddWithValue("pRETAIL_RATE", Val(numRetail.Text))

                cmd.Parameters.AddWithValue("pGPNAME", Mid(IIf(cmb_IT_GpName.Text.Trim.Length = 0, cmb_subgroup.Text.ToUpper, cmb_IT_GpName.Text.Trim), 1, 40).ToUpper)

                cmd.Parameters.AddWithValue("pCOMPANYID", GetCompanyID())
                ' Unlike UpdateItemMaster, the cut value goes in as raw text rather than through
                ' Val.
                cmd.Parameters.AddWithValue("pCUT", NumEditCut.Text)
                cmd.Parameters.AddWithValue("pPER", cmb_PER.Text.ToUpper)
                cmd.Parameters.AddWithValue("pITCODE", txt_Code.Text.Trim())
                cmd.Parameters.AddWithValue("pPACK", NumEdtPack.Text)
                cmd.Parameters.AddWithValue("pBATCHNO", txt_bathno.Text.Trim.ToUpper)

                cmd.Parameters.AddWithValue("pHSNCODE", txt_hsncode.Text.Trim.ToUpper)

                cmd.Parameters.AddWithValue("pSTOCK", IIf(chkStock.Checked = True, "1", "0"))

                cmd.Parameters.AddWithValue("pSUBGRPID", Val(cmb_subgroup.Tag))

                ' Same branching as in UpdateItemMaster. Here the VAT-disabled path omits
                ' pVATPERCENTAGE and always sends 0 for pRATEINCOFVAT, whatever the checkbox
                ' shows.
                If chkbx_EnbleVat.Checked = True Then
                    cmd.Parameters.AddWithValue("pENABLE_VAT", "1")
                    cmd.Parameters.AddWithValue("pADDLESS_ID", ADDLESS_ID)
                    cmd.Parameters.AddWithValue("pADDLESS_AC_ID", ADDLESS_AC_ID)
                    cmd.Parameters.AddWithValue("pADDLESS_DESC", cmb_al_desc.Text.ToUpper)
                    cmd.Parameters.AddWithValue("pKIND", ADDLESS_KIND)
                    cmd.Parameters.AddWithValue("pCAL_BILL_AMT", ADDLESS_CALWITHBILL)
                    cmd.Parameters.AddWithValue("pPOST", ADDLESS_POSTING)
                    cmd.Parameters.AddWithValue("pITEMVATPER", Val(NumEdtVATPerc.Text))
                    cmd.Parameters.AddWithValue("pRATEINCOFVAT", IIf(chkBxRateIncVAT.Checked = True, "1", "0"))
                Else
                    cmd.Parameters.AddWithValue("pENABLE_VAT", "0")
                    cmd.Parameters.AddWithValue("pADDLESS_ID", 0)
                    cmd.Parameters.AddWithValue("pADDLESS_AC_ID", 0)
                    cmd.Parameters.AddWithValue("pADDLESS_DESC", "")
                    cmd.Parameters.AddWithValue("pKIND", "")
                    cmd.Parameters.AddWithValue("pCAL_BILL_AMT", "0")
                    cmd.Parameters.AddWithValue("pPOST", "0")
                    cmd.Parameters.AddWithValue("pITEMVATPER", Val(TXT_GSTPERC.Text))
                    cmd.Parameters.AddWithValue("pRATEINCOFVAT", 0)
                End If

                cmd.Parameters.AddWithValue("pRL_01", Val(R_01.Text))
                cmd.Parameters.AddWithValue("pRL_02", Val(R_02.Text))
                cmd.Parameters.AddWithValue("pRL_03", Val(R_03.Text))
                cmd.Parameters.AddWithValue("pRL_04", Val(R_04.Text))
                cmd.Parameters.AddWithValue("pRL_05", Val(R_05.Text))

                cmd.Parameters.AddWithValue("pWIDTH", Val(TXT_WIDTH.Text))
                cmd.Parameters.AddWithValue("pLENGTHS", Val(TXT_LENGTH.Text))
                cmd.Parameters.AddWithValue("pSIZES", Val(TXT_SIZE.Text))
                cmd.Parameters.AddWithValue("pCOLOUR", CMB_COLOUR.Text.ToUpper)
                cmd.Parameters.AddWithValue("pBRAND", TXT_BRAND.Text)
                cmd.Parameters.AddWithValue("pMTRDTAIL", TXT_MTR_DETLS.Text)

                cmd.Parameters.AddWithValue("pGST_SGR", GetSlabID())
                cmd.Parameters.AddWithValue("pGCES_ALID", GetGSTCessID())
                ' Success is inferred only from ExecuteNonQuery not throwing. The ID chosen above
                ' is then left as the function's result.
                cmd.ExecuteNonQuery()
            End Using

        Catch ex As Exception
            Exceptions(ex.Message, "SaveItemMaster")
            SaveItemMaster = 0
        Finally
            Cursor = Cursors.Default
        End Try

    End Function

    ''' <summary>
    ''' Finds the ID of the slab whose text exactly matches the slab combo. It returns 0 when the
    ''' combo is blank, when no row matches, or when the query throws.
    ''' </summary>
    Private Function GetSlabID() As Integer
        GetSlabID = 0

        Dim mtempID As Integer = 0
        Dim SQLQuery As String = ""
        Dim dTable As New DataTable
        Dim mSlb As String = CMB_GSTSLB.Text

        Try

            If mSlb.Trim.Length > 0 Then

                ' The slab text is escaped with MySqlHelper.EscapeString before it is placed
                ' inside the quoted literal, so quotes typed in the combo cannot end the string
                ' early.
                SQLQuery = "select trnasid from gstslbmst where (slab='" & MySqlHelper.EscapeString(mSlb) & "');"
                dTable = Services.ExecuteQuery(SQLQuery, conn).Tables(0)

                If dTable.Rows.Count > 0 Then
                    ' Only the first matching row is used if several slabs share the same text.
                    mtempID = dTable.Rows(0)("trnasid")
                End If

            End If

        Catch ex As Exception
            Exceptions(ex.Message, "GetSlabID")
        Finally
            ' The table is disposed in Finally, so it is released even when the query throws.
            dTable.Dispose()
        End Try

        GetSlabID = mtempID
    End Function

    ''' <summary>
    ''' Reverse lookup from slab ID to slab text. It returns an empty string when no row matches or
    ''' the query fails.
    ''' </summary>
    Private Function GetSlabName(ByVal id As Integer) As String
        GetSlabName = ""

        Dim mSlabName As String = ""
        Dim SQLQuery As String = ""
        Dim dTable As New DataTable

        Try
            ' The ID is an Integer, so concatenating it into the SQL can only produce a number.
            SQLQuery = "select slab from gstslbmst where (trnasid=" & id & ");"
            dTable = Services.ExecuteQuery(SQLQuery, conn).Tables(0)

            If dTable.Rows.Count > 0 Then
                mSlabName = dTable.Rows(0)("slab")
            End If

        Catch ex As Exception
            Exceptions(ex.Message, "GetSlabName")
        Finally
            dTable.Dispose()
        End Try

        GetSlabName = mSlabName
    End Function

    Private Function Update_Btran_Opening(ByVal ItemTransID As Integer) As Boolean
        Update_Btran_Opening = False

        Dim YRTRNASID As Integer = 0

        Try
            Cursor = Cursors.WaitCursor
            Update_Btran_Opening = True

        Catch ex As Exception
            Exceptions(ex.Message, "Update_Btran_Opening")
        Finally
            Cursor = Cursors.Default
        End Try
    End Function

#Region " Close and Clear Controls "

    ''' <summary>
    ''' The close button doubles as a clear button. Its caption decides the action: "&amp;Close
    ''' [F9]" closes the form, and any other caption clears the controls. ClearCtrls then puts that
    ''' caption back.
    ''' </summary>
    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        If btn_Close.Text = "&Close [F9]" Then
            Close()
        Else
            ClearCtrls()
        End If
    End Sub

    ''' <summary>
    ''' Returns the form to its new-item state. Resetting the ADDLESS_* fields keeps a later
    ''' VAT-enabled save from reusing the previous item's add/less values.
    ''' </summary>
    Private Sub ClearCtrls()
        Text = "New Item/Quality"

        btn_save.Text = "&Save [Ctrl+S]"
        btn_Close.Text = "&Close [F9]"

        btn_delete.Enabled = False

        cmb_Items.Tag = 0
        ' Setting SelectedIndex to 0 requires both GST combos to hold at least one entry,
        ' otherwise it throws.
        CMB_GSTSLB.SelectedIndex = 0
        CMB_GCESS.SelectedIndex = 0
        cmb_Items.Text = ""
        txt_Code.Clear()
        txtDescptn.Clear()
        cmb_IT_GpName.Text = ""
        txtDescptn.Clear()
        NumEdtPack.Text = "0"
        cmb_IT_GpName.Text = ""
        cmb_al_desc.Text = ""
        cmb_al_desc.Tag = 0
        ' An index of -1 clears the subgroup selection. Its Tag, which the save methods read as
        ' the subgroup ID, is not reset here.
        cmb_subgroup.SelectedIndex = -1
        CMB_COLOUR.Text = ""
        TXT_BRAND.Text = ""
        TXT_MTR_DETLS.Text = ""
        chkStock.Checked = True
        NumEdtRate.Text = "0.00"
        NumEdtSPrice.Text = "0.00"
        numRetail.Text = "0.00"
        ADDLESS_ID = 0
        ADDLESS_AC_ID = 0
        ADDLESS_KIND = ""
        ADDLESS_CALWITHBILL = ""
        ADDLESS_POSTING = ""
        IMG_ITEM.Image = Nothing

        R_01.Value = 0
        R_02.Value = 0
        R_03.Value = 0
        R_04.Value = 0
        R_05.Value = 0
        TXT_GSTPERC.Value = 0.0
        ' Selects the entry whose text matches the name found for _CompanyID. FindStringExact
        ' returns -1 when there is no match, which leaves the company combo with nothing selected.
        CMB_COMPANY.SelectedIndex = CMB_COMPANY.FindStringExact(Services.GetCompanyName(_CompanyID, Nothing, ""))

        ErrProvdr.SetError(cmb_Items, "")
        ErrProvdr.SetError(txt_Code, "")
        ErrProvdr.SetError(cmb_al_desc, "")

        ' Focus returns to the item name, where entry of the next record starts.
        cmb_Items.Focus()

    End Sub

    ''' <summary>
    ''' Pressing Enter in the sale-price or retail field moves focus to the next control, as Tab
    ''' would.
    ''' </summary>
    Private Sub NumEdtSPrice_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NumEdtSPrice.KeyPress, numRetail.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then SendKeys.Send("{TAB}")
    End Sub

#End Region

    ''' <summary>
    ''' Rebuilds the item-name combo from the ItemName column of the first table in dset_Items.
    ''' </summary>
    Private Sub LoadItems()
        Dim dRow As DataRow

        Try
            Cursor = Cursors.WaitCursor

            With cmb_Items
                ' BeginUpdate suppresses repainting while the list is refilled. EndUpdate sits in
                ' Finally, so repainting resumes even if reading a row throws.
                .BeginUpdate()
                .Items.Clear()

                For Each dRow In dset_Items.Tables(0).Rows
                    .Items.Add(dRow.Item("ItemName").ToString)
                Next

                ' Sorting is switched on after the items are added, and it reorders the whole
                ' list. Suggest mode with ListItems as the source offers only names already in the
                ' list.
                .Sorted = True
                .AutoCompleteMode = AutoCompleteMode.Suggest
                .AutoCompleteSource = AutoCompleteSource.ListItems
            End With

        Catch ex As Exception
            Exceptions(ex.Message, "LoadItems")
        Finally
            cmb_Items.EndUpdate()
            dRow = Nothing
            Cursor = Cursors.Default
        End Try

    End Sub

End Class
