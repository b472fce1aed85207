' Loads one item master record into the item form's controls and keeps the form's lookup lists
' filled. LoadItemData queries itemmaster by exact name and copies each column into its control,
' using zero or blank defaults for nulls. It then sets the VAT and add/less state and switches the
' form into edit mode; when no row matches, it proposes a fresh code from GenItemCode. RefreshData
' reloads the item and group datasets before repopulating the group, item, add/less and unit
' combos. The ADDLESS_* values are shared by LoadItemData, EnableVATCtrls and the add/less
' selection handler, so whichever runs last decides what they hold.
Imports GARRETRA.Gst
Imports GARRETRA.Options
Imports GARRETRA.Listers
Imports System.ComponentModel
Imports MySql.Data.MySqlClient

Partial Public Class itemproduct
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A blank or whitespace-only name returns at once and leaves every control as it was.
    ''' </summary>
    Private Sub LoadItemData(ByVal ItemName As String)
        If ItemName.Trim.Length = 0 Then Exit Sub

        Dim oDataT As New DataTable
        Dim str As String = ""
        Try
            ' The Tag is reset to 0 first, so a failed query or a missing row leaves the form in
            ' new-item state. cmb_Items_KeyDown and txt_Code_Validating both read this Tag as the
            ' current record's TrnasID.
            cmb_Items.Tag = 0
            ' The name is escaped with MySqlHelper.EscapeString before being concatenated, and
            ' itemname must match it exactly.
            str = "select * from itemmaster where (itemname='" & MySqlHelper.EscapeString(ItemName) & "');"
            oDataT = Services.ExecuteQuery(str, conn).Tables(0)

            If oDataT.Rows.Count > 0 Then
                ' Each matching row is applied in turn, so if several rows share the name, the
                ' last one's values stay in the controls.
                For Each Row As DataRow In oDataT.Rows
                    cmb_Items.Tag = IIf(IsDBNull(Row.Item("TrnasID")), 0, Row.Item("TrnasID"))
                    cmb_Items.Text = IIf(IsDBNull(Row.Item("ItemName")), "", Row.Item("ItemName"))
                    txt_Code.Text = IIf(IsDBNull(Row.Item("itcode")), "", Row.Item("itcode"))
                    txtDescptn.Text = IIf(IsDBNull(Row.Item("ItemDesc")), "", Row.Item("ItemDesc"))
                    NumEdtRate.Value = IIf(IsDBNull(Row.Item("ItemRate")), 0, Row.Item("ItemRate"))
                    NumEdtSPrice.Value = IIf(IsDBNull(Row.Item("ItemSaleRate")), 0, Row.Item("ItemSaleRate"))
                    numRetail.Value = IIf(IsDBNull(Row.Item("RETAIL_RATE")), 0, Row.Item("RETAIL_RATE"))
                    NumEdtPack.Value = IIf(IsDBNull(Row.Item("pack")), 0, Row.Item("pack"))
                    ' Batch number and HSN code fall back to 0 rather than blank text when the
                    ' column is null.
                    txt_bathno.Text = IIf(IsDBNull(Row.Item("batchno")), 0, Row.Item("batchno"))
                    txt_hsncode.Text = IIf(IsDBNull(Row.Item("hsncode")), 0, Row.Item("hsncode"))
                    R_01.value = IIf(IsDBNull(Row.Item("RL_01")), 0, Row.Item("RL_01"))
                    R_02.value = IIf(IsDBNull(Row.Item("RL_02")), 0, Row.Item("RL_02"))
                    R_03.value = IIf(IsDBNull(Row.Item("RL_03")), 0, Row.Item("RL_03"))
                    R_04.value = IIf(IsDBNull(Row.Item("RL_04")), 0, Row.Item("RL_04"))
                    R_05.value = IIf(IsDBNull(Row.Item("RL_05")), 0, Row.Item("RL_05"))
                    TXT_LENGTH.value = IIf(IsDBNull(Row.Item("LENGTHS")), 0, Row.Item("LENGTHS"))
                    TXT_WIDTH.value = IIf(IsDBNull(Row.Item("WIDTH")), 0, Row.Item("WIDTH"))
                    TXT_SIZE.value = IIf(IsDBNull(Row.Item("SIZES")), 0, Row.Item("SIZES"))
                    ' Colour, brand and material detail default to a single space when null.
                    CMB_COLOUR.Text = IIf(IsDBNull(Row.Item("COLOUR")), " ", Row.Item("COLOUR"))
                    TXT_BRAND.Text = IIf(IsDBNull(Row.Item("BRAND")), " ", Row.Item("BRAND"))
                    TXT_MTR_DETLS.Text = IIf(IsDBNull(Row.Item("MTRDTAIL")), " ", Row.Item("MTRDTAIL"))
                    ' The stock box is ticked only when STOCK evaluates numerically to exactly 1.
                    chkStock.Checked = Val(Row.Item("STOCK")) = 1

                    ' The one ItemVatPer column feeds either the VAT percentage or the GST
                    ' percentage, depending on enable_vat, and the other field is zeroed.
                    If Row.Item("enable_vat") = "1" Then

                        chkbx_EnbleVat.Checked = True
                        ' When enabling, EnableVATCtrls selects the first add/less entry, which
                        ' fires cmb_al_desc_SelectedIndexChanged and overwrites NumEdtVATPerc with
                        ' that entry's rate. For that reason the stored percentage is written
                        ' after this call, and written again after the stored add/less entry is
                        ' selected.
                        EnableVATCtrls(True)
                        NumEdtVATPerc.Value = IIf(IsDBNull(Row.Item("ItemVatPer")), 0, Row.Item("ItemVatPer"))
                        TXT_GSTPERC.Value = 0

                        ' When a description is stored, the combo is set to the exact text match
                        ' and the ADDLESS_* values are then copied from the row. This overrides
                        ' whatever the selection handler just set; if the text is not listed,
                        ' FindStringExact gives -1 and the handler exits early.
                        If Row.Item("addless_desc").ToString.Trim.Length > 0 Then
                            cmb_al_desc.SelectedIndex = cmb_al_desc.FindStringExact(Row.Item("addless_desc").ToString)
                            NumEdtVATPerc.Value = IIf(IsDBNull(Row.Item("ItemVatPer")), 0, Row.Item("ItemVatPer"))
                            ADDLESS_AC_ID = Row.Item("addless_ac_id")
                            ADDLESS_ID = Row.Item("addless_id")
                            ADDLESS_KIND = Row.Item("KIND")
                            ADDLESS_CALWITHBILL = Row.Item("CAL_BILL_AMT")
                            ADDLESS_POSTING = Row.Item("POST")
                        Else
                            ' With no stored description, the add/less values go to neutral
                            ' settings: zero ids, empty kind and "0" flags.
                            ADDLESS_AC_ID = 0
                            ADDLESS_ID = 0
                            ADDLESS_KIND = ""
                            ADDLESS_CALWITHBILL = "0"
                            ADDLESS_POSTING = "0"
                        End If

                        If Row.Item("RateIncOfVAT") = "1" Then
                            chkBxRateIncVAT.Checked = True
                        Else
                            chkBxRateIncVAT.Checked = False
                        End If

                    Else
                        TXT_GSTPERC.Value = IIf(IsDBNull(Row.Item("ItemVatPer")), 0, Row.Item("ItemVatPer"))
                        chkbx_EnbleVat.Checked = False
                        EnableVATCtrls(False)
                        NumEdtVATPerc.Value = 0
                        cmb_al_desc.Text = ""
                        chkBxRateIncVAT.Checked = False
                        ADDLESS_AC_ID = 0
                        ADDLESS_ID = 0
                        ADDLESS_KIND = ""
                        ADDLESS_CALWITHBILL = "0"
                        ADDLESS_POSTING = "0"
                    End If

                    ' The group combo and the subgroup combo are both filled from the GpName
                    ' column, while the subgroup's Tag carries SUBGRPID.
                    cmb_IT_GpName.Text = IIf(IsDBNull(Row.Item("GpName")), "", Row.Item("GpName"))
                    cmb_subgroup.Text = Row.Item("GPNAME").ToString
                    cmb_subgroup.Tag = Row.Item("SUBGRPID")
                    cmb_subgroup.SelectedIndex = cmb_subgroup.FindStringExact(Row.Item("GPNAME").ToString)

                    NumEditCut.Text = IIf(IsDBNull(Row.Item("cut")), 0, Row.Item("cut"))
                    cmb_PER.Text = IIf(IsDBNull(Row.Item("PER")), "", Row.Item("PER"))
                    ' The stored GST slab and cess ids are turned into display text through
                    ' GetSlabName and LoadGSTCess.
                    CMB_GSTSLB.Text = GetSlabName(Row.Item("GST_SGR"))
                    CMB_GCESS.Text = LoadGSTCess(Row.Item("GCES_ALID"))

                    ' The company id is resolved to a name, which is then selected by exact text;
                    ' an unlisted name leaves the index at -1.
                    CMB_COMPANY.SelectedIndex = CMB_COMPANY.FindStringExact(Services.GetCompanyName(Row.Item("COMPANYID"), Nothing, ""))
                    ' The stored image file name is appended to the _IMG_PATH base before the
                    ' image is loaded.
                    _SOURCE_IMG_PATH = _IMG_PATH & Row.Item("IMAGE")
                    Call Loadimage(_SOURCE_IMG_PATH)

                    ' These caption changes and the enabled Delete button mark the form as editing
                    ' an existing record.
                    btn_save.Text = "&Update [Ctrl+S]"
                    btn_Close.Text = "&Cancel [F9]"
                    btn_delete.Enabled = True
                    Me.Text = "Quality/Item References [Edit]"
                Next
            Else
                ' With no match, the typed name is kept and a new unused code is generated from
                ' it.
                txt_Code.Text = GenItemCode(cmb_Items.Text)
            End If
        Catch ex As Exception
            Call Exceptions(ex.Message, "LoadItemData")
        Finally
            oDataT.Dispose()
        End Try
    End Sub

    Private Sub btn_Refresh_Click(sender As Object, e As EventArgs) Handles btn_Refresh.Click
        Call RefreshData()
    End Sub

    ''' <summary>
    ''' The order of steps matters: dsItemGp must be reloaded before LoadItemGroups reads its first
    ''' table. The item master is fetched for the current _CompanyID only.
    ''' </summary>
    Private Sub RefreshData()
        Try
            Cursor = Cursors.WaitCursor

            dset_Items.Clear()
            dset_Items = Services.GetItemMaster(_CompanyID, conn)

            dsItemGp.Clear()
            dsItemGp = Services.GetItemGroups(conn)

            Call LoadItemGroups()
            Call LoadItems()
            Call LoadAddLessItems()
            Call LoadUnits()

        Catch ex As Exception
            Call Exceptions(ex.Message, "RefreshData")
        Finally
            ' The cursor is restored even when a load step throws.
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Fills cmb_al_desc with ADDLESS_ITEMS built from the VAT add/less rows, then appends a fixed
    ''' "VAT Less" entry with zero ids and zero rate. Index 0 is then the first database row, or
    ''' "VAT Less" if the query returned none. Selecting it fires the selection handler, which
    ''' updates the ADDLESS_* values and the VAT percentage.
    ''' </summary>
    Private Sub LoadAddLessItems()
        Try
            With cmb_al_desc
                .BeginUpdate()

                .Items.Clear()

                For Each Row As DataRow In Services.GetOnlyVATAddLess(conn).Rows
                    .Items.Add(New ADDLESS_ITEMS(Row.Item("ALDescptn"),
                                                 Row.Item("TrnasID"),
                                                 Row.Item("AcTrnasID"),
                                                 Row.Item("RateAmount"),
                                                 Row.Item("ALBehavior"),
                                                 Row.Item("ALCalWithBillAmt"),
                                                 Row.Item("ALAcPosting")))
                Next
                .Items.Add(New ADDLESS_ITEMS("VAT Less", 0, 0, 0, "", "0", "0"))

                .EndUpdate()
                If .Items.Count > 0 Then
                    .SelectedIndex = 0
                End If
            End With
        Catch ex As Exception
            Call Exceptions(ex.Message, "LoadAddLessItems")
        End Try
    End Sub

    ''' <summary>
    ''' Units come from Services.GetUnits, and the last entered unit is preselected by exact text,
    ''' leaving the index at -1 if it is not listed. When no units exist, "PCS" is offered as the
    ''' only choice.
    ''' </summary>
    Private Sub LoadUnits()
        Dim oDataT As New DataTable
        Try
            oDataT = Services.GetUnits(conn)

            If oDataT.Rows.Count > 0 Then
                With cmb_PER
                    .BeginUpdate()
                    .Items.Clear()
                    For Each Row As DataRow In oDataT.Rows
                        .Items.Add(Row.Item("UNIT"))
                    Next
                    .EndUpdate()
                    If .Items.Count > 0 Then
                        .SelectedIndex = .FindStringExact(GetLastEnteredUnit)
                    End If
                End With
            Else
                With cmb_PER
                    .BeginUpdate()
                    .Items.Clear()
                    .Items.Add("PCS")
                    .EndUpdate()
                    .SelectedIndex = 0
                End With
            End If
        Catch ex As Exception
            Call Exceptions(ex.Message, "LoadUnits")
        Finally
            oDataT.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Reads dsItemGp, so it depends on RefreshData having loaded that dataset first. Autocomplete
    ''' suggests and appends from the loaded group names.
    ''' </summary>
    Private Sub LoadItemGroups()
        Dim Row As DataRow
        Try
            Me.Cursor = Cursors.WaitCursor
            With cmb_IT_GpName
                .BeginUpdate()

                .Items.Clear()
                For Each Row In dsItemGp.Tables(0).Rows
                    .Items.Add(Row.Item("GpName"))
                Next

                .EndUpdate()

                .AutoCompleteSource = Windows.Forms.AutoCompleteSource.ListItems
                .AutoCompleteMode = AutoCompleteMode.SuggestAppend
            End With
        Catch ex As Exception
            Call Exceptions(ex.Message, "LoadItemGroups")
        Finally
            Row = Nothing
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub cmb_PER_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmb_PER.KeyPress, CMB_GSTSLB.KeyPress, CMB_GCESS.KeyPress, CMB_COMPANY.KeyPress
        ' Character 13 is Enter; sending Tab moves focus to the next control in tab order, the
        ' same pattern the other KeyPress handlers here use.
        If Asc(e.KeyChar) = 13 Then Windows.Forms.SendKeys.Send("{TAB}")
    End Sub

    Private Sub NumEditCut_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumEditCut.Enter
        NumEditCut.SelectAll()
    End Sub

    Private Sub NumEditCut_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NumEditCut.KeyPress
        If Asc(e.KeyChar) = 13 Then Windows.Forms.SendKeys.Send("{TAB}")
    End Sub

    Private Sub cmb_IT_GpName_KeyDown(sender As Object, e As KeyEventArgs) Handles cmb_IT_GpName.KeyDown,
                                                                                   cmb_subgroup.KeyDown,
                                                                                   CMB_COLOUR.KeyDown
        If e.KeyCode = Keys.Enter Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub numEdt_Opening_KeyPress(ch As System.Object, e As System.Windows.Forms.KeyPressEventArgs)
        If Asc(e.KeyChar) = 13 Then Windows.Forms.SendKeys.Send("{TAB}")
    End Sub

    Private Sub cmb_Items_KeyDown(sender As Object, e As KeyEventArgs) Handles cmb_Items.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The record is loaded only while the Tag is 0, meaning no record is loaded yet; once
            ' one is loaded, Enter just moves on. Focus then goes to the code box with its text
            ' selected for overtyping.
            If cmb_Items.Tag = 0 Then
                If cmb_Items.Text.Length > 0 Then LoadItemData(cmb_Items.Text)
            End If
            txt_Code.SelectAll()
            txt_Code.Focus()
        End If
    End Sub

    Private Sub cmb_Items_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmb_Items.Validating
        ' Only the error marker is set; e.Cancel is never touched, so focus can still leave the
        ' empty box.
        If cmb_Items.Text.Trim.Length = 0 Then
            ErrProvdr.SetError(cmb_Items, "Item/Quality name should be provided.")
        Else
            ErrProvdr.SetError(cmb_Items, "")
        End If
    End Sub

    ''' <summary>
    ''' Builds a code from the first two characters of the name, upper-cased, plus a three-digit
    ''' counter starting at 001. It probes itemmaster.itcode until no row matches. Example: "shirt"
    ''' first tries SH001; if that exists, SH002 is tried next, and so on.
    ''' </summary>
    Private Function GenItemCode(ByVal str As String) As String
        Dim i As Integer = -1
        Dim j As Integer = 1
        Dim Dummy As String = ""
        Try
            ' A blank name yields no generated code.
            If str.Trim.Length = 0 Then Return Dummy
            Dummy = str
            Dummy = UCase(Dummy)
            Dummy = Microsoft.VisualBasic.Left(Dummy, 2)
            Dummy = Dummy & Format(j, "000")
            Do Until i = 0
                ' Left strips the previous counter before the next one is appended. Math.Min
                ' covers one-character names: "a" gives A001, then A002.
                Dummy = Microsoft.VisualBasic.Left(Dummy, Math.Min(2, str.Length))
                ' Format pads to at least three digits; past 999 the counter just grows, giving
                ' codes such as SH1000.
                Dummy = Dummy & Format(j, "000")
                i = Services.EntryExist("itemmaster", "itcode", Dummy, conn, False)
                ' A negative result is treated as "not found", which ends the loop.
                If i < 0 Then i = 0
                j = j + 1
            Loop
        Catch ex As Exception
            Call Exceptions(ex.Message, "GenItemCode")
        End Try
        GenItemCode = Dummy
    End Function

    Private Sub txt_Code_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Code.KeyPress
        If Asc(e.KeyChar) = 13 Then Windows.Forms.SendKeys.Send("{TAB}")
    End Sub

    Private Sub NumEdtPack_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NumEdtPack.KeyPress
        If Asc(e.KeyChar) = 13 Then Windows.Forms.SendKeys.Send("{TAB}")
    End Sub

    Private Sub txt_Code_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Code.Validating
        ' When the company option CO_VALIDTE_QCD is "1", the code must be unique in itemmaster and
        ' must not equal any DESIGN in designmaster. The uniqueness check excludes the loaded
        ' record's TrnasID; a new item has Tag 0, so every existing row counts. Otherwise the code
        ' only has to be non-empty.
        If _appopt.CO_VALIDTE_QCD = "1" Then
            If txt_Code.Text.Trim.Length = 0 Then
                ErrProvdr.SetError(txt_Code, "Invalid Item Code." & vbCrLf & "Item Code should be provided.")
            Else
                If Services.EntryExist("itemmaster", "itcode='" & MySqlHelper.EscapeString(txt_Code.Text) & "' AND TrnasID<>" & Val(cmb_Items.Tag), conn, False) > 0 Then
                    ErrProvdr.SetError(txt_Code, "Ambiguous Item Code detected." & vbCrLf &
                                       "An Item with this Code already exist.")
                ElseIf Services.EntryExist("designmaster", "DESIGN", txt_Code.Text.Trim, conn, False) > 0 Then
                    ErrProvdr.SetError(txt_Code, $"A design number already exist with this Item Code.")
                Else
                    ErrProvdr.SetError(txt_Code, "")
                End If
            End If
        Else
            If txt_Code.Text.Trim.Length = 0 Then
                ErrProvdr.SetError(txt_Code, $"Invalid Item Code." & vbCrLf & "Item Code should be provided.")
            Else
                ErrProvdr.SetError(txt_Code, "")
            End If
        End If
    End Sub

    Private Sub btn_ItemSave_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Close.Enter, btn_Refresh.Enter, btn_save.Enter, btn_delete.Enter
        ' The focused button is shown in red, and the Leave handler below sets it back to black.
        CType(sender, System.Windows.Forms.Button).ForeColor = Color.Red
    End Sub

    Private Sub btn_ItemSave_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Close.Leave, btn_Refresh.Leave, btn_save.Leave, btn_delete.Leave
        CType(sender, System.Windows.Forms.Button).ForeColor = Color.Black
    End Sub

    Private Sub txt_bathno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_bathno.KeyPress, txt_hsncode.KeyPress, TXT_BRAND.KeyPress, TXT_MTR_DETLS.KeyPress, chkStock.KeyPress, cmb_al_desc.KeyPress
        If Asc(e.KeyChar) = 13 Then Windows.Forms.SendKeys.Send("{TAB}")
    End Sub

    Private Sub chkbx_EnbleVat_CheckedChanged(sender As Object, e As EventArgs) Handles chkbx_EnbleVat.CheckedChanged
        Call EnableVATCtrls(chkbx_EnbleVat.Checked)
    End Sub

    ''' <summary>
    ''' Reads CO_ITM_MST_VAT_CHECK for the current company and year. When it is "1", VAT is forced
    ''' on whatever pEnable says, and the checkbox Tag records "1" for forced or "0" otherwise.
    ''' Setting Checked here raises CheckedChanged if the value changes, which calls this method
    ''' again with True.
    ''' </summary>
    Private Sub EnableVATCtrls(ByVal pEnable As Boolean)
        Using oOpt As New GetOption(_CompanyID, _ACYear, conn, "defaultsas")
            If oOpt.CO_ITM_MST_VAT_CHECK = "1" Then
                chkbx_EnbleVat.Checked = True
                chkbx_EnbleVat.Tag = "1"
                pEnable = True
            Else
                chkbx_EnbleVat.Tag = "0"
            End If
        End Using
        Label5.Enabled = pEnable
        Label16.Enabled = pEnable
        cmb_al_desc.Enabled = pEnable
        chkBxRateIncVAT.Enabled = pEnable
        Label10.Enabled = pEnable
        chkBxRateIncVAT.Enabled = pEnable

        ' Enabling selects the first add/less entry, which fires the selection handler and resets
        ' the ADDLESS_* values and the VAT percentage; disabling clears the combo's text.
        If pEnable Then
            If cmb_al_desc.Items.Count > 0 Then
                cmb_al_desc.SelectedIndex = 0
            End If
        Else
            cmb_al_desc.Text = ""
        End If

    End Sub

    Private Sub chkbx_EnbleVat_KeyPress(sender As Object, e As KeyPressEventArgs) Handles chkbx_EnbleVat.KeyPress
        If Asc(e.KeyChar) = 13 Then Windows.Forms.SendKeys.Send("{TAB}")
    End Sub

    Private Sub cmb_al_desc_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_al_desc.SelectedIndexChanged
        ' A cleared selection, with index below zero, is ignored, so the ADDLESS_* values keep
        ' their previous contents.
        If cmb_al_desc.SelectedIndex < 0 Then Exit Sub
        Dim oAL As ADDLESS_ITEMS = cmb_al_desc.Items(cmb_al_desc.SelectedIndex)
        ADDLESS_ID = oAL.ID
        ADDLESS_AC_ID = oAL.AC_ID
        ' Kind is stored upper-cased. Every other value, including the rate copied into
        ' NumEdtVATPerc, comes straight from the selected ADDLESS_ITEMS entry.
        ADDLESS_KIND = oAL.KIND.ToUpper
        ADDLESS_CALWITHBILL = oAL.CAL_WITH_BILL
        ADDLESS_POSTING = oAL.POSTING
        NumEdtVATPerc.Value = oAL.RATE
    End Sub

End Class
