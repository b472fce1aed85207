' Saves a purchase bill's item lines, checks and reloads bill headers, and keeps item master rates
' in step. SaveBillTransactions first clears the bill's existing lines and sub-entries. It then
' inserts one row per grid line through the Insert_ctrans procedure inside a single MySQL
' transaction, and may update itemmaster rates when the rate option is on. The Validating handlers
' only set or clear ErrProvdr messages. The voucher check can switch the form to an existing bill
' through PrepareToLoadBill, which loads the master, the lines and the add/less rows in that
' order. CONN, COMPANY_ID and MENU_TYPE are shared by all of them, and LOADING and EDIT_MODE are
' shared by the load path.
Imports MySql.Data.MySqlClient
Imports Infragistics.Win
Partial Public Class porderform
    Inherits System.Windows.Forms.Form
#Region "Indeclarations"
#End Region

    ''' <summary>
    ''' Returns True unless an exception occurs, in which case the transaction is rolled back and
    ''' False is returned. Each grid column becomes a parameter named "p" plus the upper-cased
    ''' column name. Every other ctrans column the procedure needs is then filled from the table
    ''' schema.
    ''' </summary>
    Private Function SaveBillTransactions(ByVal NewBillMasterTransID As Int32) As Boolean
        SaveBillTransactions = True
        Dim ProcName As String = ""
        Dim I As Integer = 0
        Dim bilDoped() As String
        Dim fld As String
        Dim DestFld As String
        Dim dr As DataRow
        ' Schema rows for ctrans. After the first saved line these rows are pruned down to the
        ' columns the grid does not supply, so only those columns get computed or default values.
        Dim rowCollection As DataRowCollection = Services.GetSchema("ctrans", Services.GetConnectedDatabaseName, CONN).Tables(0).Rows
        Dim TrasID As String = ""
        Dim cmd As MySqlCommand = Nothing
        Dim tn As MySqlTransaction = Nothing
        Dim bid As Integer = 0
        Dim f_designing As Boolean = False
        Dim q As String = ""
        Dim rowIndx As Integer
        Dim schemaPruned As Boolean = False

        Try

            Me.Cursor = Cursors.WaitCursor
            ProcName = "Insert_ctrans"

            Services.RemoveItemsFromBill(RaldaDor.Services.Fetch.RemoveWhatFromBill.QualityItems_challan, NewBillMasterTransID, COMPANY_ID, CONN, 0)

            q = "delete from item_sub_entry where (billtransid=" & NewBillMasterTransID & "); commit;"
            garretraComon.ExecuteQry(q, CONN)


            ' Only a column found at an index above zero counts, so isub_entry at index 0 would
            ' not turn on design sub-entry saving.
            If FindColumn("isub_entry") > 0 Then f_designing = True


            ' One command object, bound to the transaction, is reused for every row. This is why
            ' its parameters are cleared after each execute.
            cmd = CONN.CreateCommand
            tn = CONN.BeginTransaction


            cmd.CommandTimeout = CONN.ConnectionTimeout
            cmd.CommandType = CommandType.StoredProcedure
            cmd.CommandText = ProcName
            cmd.Transaction = tn
            With cmd
                ' Starts at 1, so grid row 0 is never saved. Rows whose ItemCode gives Val 0
                ' (blank or non-numeric) are skipped entirely.
                For I = 1 To flx_Entry.Rows.Count - 1
                    If Val(flx_Entry.Item(I, "ItemCode")) > 0 Then
                        bid = Val(flx_Entry.Item(I, "ItemCode"))
                        For K = 0 To flx_Entry.Cols.Count - 1
                            fld = flx_Entry.Cols(K).Name.Trim.ToUpper
                            ' For an empty cell, the type comes from the second ";"-separated
                            ' field of GetSchemaInfo. Its first three characters pick the default:
                            ' for example "varchar" gives "VAR" and an empty string. A type not
                            ' listed adds no parameter at all.
                            If IsDBNull(flx_Entry.Item(I, fld)) Or IsNothing(flx_Entry.Item(I, fld)) Then
                                'Set The type of the Parameter Manually
                                bilDoped = Services.GetSchemaInfo("ctrans", fld, CONN).Split(";")
                                DestFld = Mid(bilDoped(1), 1, 3).ToUpper

                                If DestFld = "int".ToUpper Or DestFld = "dou".ToUpper Or DestFld = "tin".ToUpper Then
                                    .Parameters.AddWithValue("p" & fld, 0)
                                ElseIf DestFld = "var".ToUpper Or DestFld = "cha".ToUpper Then
                                    .Parameters.AddWithValue("p" & fld, "")
                                ElseIf DestFld = "dat".ToUpper Then
                                    .Parameters.AddWithValue("p" & fld, Format$(Date.Parse("26/05/1979"), "yyyy/MM/dd"))
                                End If
                            Else
                                ' Desc1 is cut to its first 30 characters and Desc2 to its first
                                ' 90 before being sent.
                                If fld.ToUpper = "Desc1".ToUpper Then
                                    .Parameters.AddWithValue("p" & fld, Mid(flx_Entry.Item(I, fld), 1, 30))
                                ElseIf fld.ToUpper = "Desc2".ToUpper Then
                                    .Parameters.AddWithValue("p" & fld, Mid(flx_Entry.Item(I, fld), 1, 90))
                                Else
                                    .Parameters.AddWithValue("p" & fld, flx_Entry.Item(I, fld))
                                End If

                            End If
                        Next

                        'And after that set the unambiguous value      
                        If Not schemaPruned Then
                            ' Pruning happens once, because every row has the same grid columns.
                            ' On later rows the already-pruned rowCollection is reused.
                            schemaPruned = True
                            For J = 0 To .Parameters.Count - 1
                                ' Strips the leading "p" so the name can be matched against the
                                ' schema column names.
                                fld = Mid(.Parameters(J).ParameterName, 2, .Parameters(J).ParameterName.Length).Trim.ToUpper
                                rowIndx = 0
                                ' The index only advances when nothing is removed, because
                                ' removing a row shifts the next one into the same index. Any
                                ' duplicate schema rows for one name are therefore all removed.
                                Do Until rowCollection.Count - 1 < rowIndx
                                    If rowCollection(rowIndx)("ColName").ToString.Trim.ToUpper = fld Then
                                        dr = rowCollection(rowIndx)
                                        rowCollection.Remove(dr)
                                    Else
                                        rowIndx = rowIndx + 1
                                    End If
                                Loop
                            Next
                        End If
                        ' Columns left after pruning are either computed by name or get a
                        ' type-based default. Their names take a "p" prefix exactly as the grid
                        ' parameters do.
                        For L = 0 To rowCollection.Count - 1
                            Select Case rowCollection(L)("ColName").ToString.Trim.ToUpper
                                Case "TrnasID".ToUpper
                                    ' Line key is the bill id padded to 12 digits, a dot, then the
                                    ' grid row padded to 3 digits. For example, bill 45 at row 3
                                    ' gives "000000000045.003".
                                    TrasID = Format$(NewBillMasterTransID, Replace(Space(12), " ", "0")) & "." & Format$(I, Replace(Space(3), " ", "0"))
                                    .Parameters.AddWithValue("p" & "TrnasID", TrasID)
                                Case "BillTransID".ToUpper
                                    .Parameters.AddWithValue("p" & "BillTransID", NewBillMasterTransID)
                                Case "CompanyID".ToUpper
                                    .Parameters.AddWithValue("p" & "CompanyID", COMPANY_ID)
                                Case "MENU_TYPE".ToUpper
                                    .Parameters.AddWithValue("p" & "MENU_TYPE", MENU_TYPE)

                                Case "pQty".ToUpper
                                    ' Uses the displayed Qty text, so Val turns any non-numeric
                                    ' display into 0.
                                    .Parameters.AddWithValue("p" & "pQty", Val(flx_Entry.GetDataDisplay(I, "Qty")))
                                Case "pPcs".ToUpper
                                    ' A missing pcs column sends 0 instead of reading the grid.
                                    If Not FindColumn("pcs") < 0 Then
                                        .Parameters.AddWithValue("p" & "pPcs", Val(flx_Entry.GetDataDisplay(I, "pcs")))
                                    Else
                                        .Parameters.AddWithValue("p" & "pPcs", 0)
                                    End If


                                Case "billDt".ToUpper
                                    ' Date.Parse throws on an unparsable date. That exception
                                    ' lands in the Catch and rolls back every row inserted so far.
                                    .Parameters.AddWithValue("p" & "billDt", Format$(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                                Case Else
                                    'Set The type of the Parameter Manually

                                    Select Case Mid(rowCollection(L)("DataType"), 1, 3).ToString.ToUpper
                                        Case "int".ToUpper, "dou".ToUpper, "tin".ToUpper
                                            .Parameters.AddWithValue("p" & rowCollection(L)("ColName"), 0)
                                        Case "var".ToUpper, "cha".ToUpper
                                            .Parameters.AddWithValue("p" & rowCollection(L)("ColName"), "")
                                        Case "dat".ToUpper
                                            ' A fixed date is sent for date columns the grid does
                                            ' not supply, the same value used for empty date cells
                                            ' above.
                                            .Parameters.AddWithValue("p" & rowCollection(L)("ColName"), Format$(Date.Parse("26/05/1979"), "yyyy/MM/dd"))
                                    End Select
                            End Select
                        Next L
                        ' One procedure call per grid row. Clearing the parameters afterwards
                        ' stops the next row from carrying this row's values.
                        .ExecuteNonQuery()
                        .Parameters.Clear()

                        SaveBillTransactions = True

                        'Set New Rate To the Item Master if A rate Option is turned on
                        If APP_OPTIONS.CO_ITMGRP_LISTER = "1" Then
                            Dim updQry As String = ""
                            Dim newRate As Double = Val(flx_Entry.Item(I, "RATE"))

                            'modify purchase rate
                            If CheckPurchaseRateChanged(bid, newRate) Then
                                If SearchColumns("SRATE") Then
                                    Dim itmSaleRate As Double = Val(flx_Entry.Item(I, "SRATE"))
                                    If SearchColumns("RRATE") Then
                                        Dim itmthirdRate As Double = Val(flx_Entry.Item(I, "RRATE"))
                                        updQry = "update itemmaster set itemrate=" & newRate & ",itemsalerate=" & itmSaleRate & ",rl_02=" & itmthirdRate & " where (trnasid=" & bid & "); commit;"

                                    Else
                                        updQry = "update itemmaster set itemrate=" & newRate & ",itemsalerate=" & itmSaleRate & " where (trnasid=" & bid & "); commit;"

                                    End If
                                    Services.ExecuteQuery(updQry, True, CONN)
                                End If

                            End If
                            ' Level percentage comes from the waste column. It is written only
                            ' when it differs from the stored rlperc and an RRATE column also
                            ' exists, since rl_02 is set in the same statement.
                            If SearchColumns("waste") Then
                                'modify level perc
                                Dim lnewRate As Double = Val(flx_Entry.Item(I, "waste"))
                                If CheckLevelPercentageChanged(bid, lnewRate) Then
                                    If SearchColumns("RRATE") Then
                                        Dim itmthirdRate As Double = Val(flx_Entry.Item(I, "RRATE"))
                                        updQry = "update itemmaster set rlperc=" & lnewRate & ",rl_02=" & itmthirdRate & " where (trnasid=" & bid & "); commit;"
                                        Services.ExecuteQuery(updQry, True, CONN)
                                    End If

                                End If

                            End If
                        End If

                        If f_designing Then
                            ' Saves design sub-entries for this line using the bill id and item
                            ' code. This runs only when the grid has an isub_entry column.
                            dataSave.SaveItemSubDesignEntry(NewBillMasterTransID, flx_Entry.GetDataDisplay(I, "isub_entry"), True, bid, CONN)
                        End If

                    End If
                Next
            End With
            ' Commit happens once, after every row has been written, so a failure on any row
            ' undoes all the inserts from this call.
            tn.Commit()


        Catch ex As Exception
            ' The check on tn covers failures raised before BeginTransaction. Exceptions receives
            ' the message and the method name.
            SaveBillTransactions = False
            If tn IsNot Nothing Then tn.Rollback()
            Exceptions(ex.Message, "SaveBillTransactions")
        Finally
            cmd.Dispose()
            rowCollection = Nothing
            bilDoped = Nothing
            Me.Cursor = Cursors.Default
        End Try
    End Function
    ''' <summary>
    ''' Compares the stored itemrate with the given rate using exact Double equality. For example, a
    ''' stored 12.5 against 12.5 gives False. If no item row exists, the stored value stays 0, so
    ''' any non-zero rate counts as changed. On an exception the result stays at the Boolean
    ''' default, False.
    ''' </summary>
    Private Function CheckPurchaseRateChanged(ByVal itemid As Int32, ByVal currentrate As Double) As Boolean
        Dim Qry As String = ""
        Dim dt As New DataTable
        Dim itemPurchaseRate As Double = 0
        Try
            Qry = "select itemrate from itemmaster where (trnasid=" & itemid & ");"
            dt = garretraComon.GetData(Qry, CONN, False)
            If dt.Rows.Count > 0 Then
                itemPurchaseRate = dt.Rows(0)("itemrate")
            End If
            If itemPurchaseRate = currentrate Then
                CheckPurchaseRateChanged = False
            Else
                CheckPurchaseRateChanged = True
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "CheckPurchaseRateChanged")
        Finally
            If Not IsNothing(dt) Then dt.Dispose()
        End Try

    End Function
    ''' <summary>
    ''' Same check as CheckPurchaseRateChanged, but against itemmaster.rlperc. A missing row
    ''' compares as 0, and an exception leaves False.
    ''' </summary>
    Private Function CheckLevelPercentageChanged(ByVal itemid As Int32, ByVal currentrate As Double) As Boolean
        Dim Qry As String = ""
        Dim dt As New DataTable
        Dim itemPurchaseRate As Double = 0
        Try
            Qry = "select rlperc from itemmaster where (trnasid=" & itemid & ");"
            dt = garretraComon.GetData(Qry, CONN, False)
            If dt.Rows.Count > 0 Then
                itemPurchaseRate = dt.Rows(0)("rlperc")
            End If
            If itemPurchaseRate = currentrate Then
                CheckLevelPercentageChanged = False
            Else
                CheckLevelPercentageChanged = True
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "CheckLevelPercentageChanged")
        Finally
            If Not IsNothing(dt) Then dt.Dispose()
        End Try
    End Function
    Private Sub txt_VucherNo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VucherNo.Validating
        ' EntryExist is used here as a bill id, and in the ElseIf below as a test where a non-zero
        ' result is true. Both calls exclude the bill currently in txt_bill.Tag, so a bill does
        ' not clash with itself.
        Dim BillID As Integer = Services.EntryExist("billmaster", "VoucherNo=" & Val(txt_VucherNo.Text) & " AND CoID=" & COMPANY_ID & " AND MenuType=" & MENU_TYPE & " AND TrnasID<>" & Val(txt_bill.Tag), CONN, False)
        ' e.Cancel is never set, so focus can leave the box and problems are only flagged through
        ' ErrProvdr.
        If txt_VucherNo.Text.Length = 0 Then
            ErrProvdr.SetError(txt_VucherNo, "Invalid Voucher Number." & vbNewLine & "Voucher Number should be provided.")
        ElseIf Val(txt_VucherNo.Text) = 0 Then
            ErrProvdr.SetError(txt_VucherNo, "Invalid Voucher Number." & vbNewLine & "Voucher Number should be a valid numeral Greater than Zero.")
        ElseIf Services.EntryExist("billmaster", "VoucherNo=" & Val(txt_VucherNo.Text) & " AND CoID=" & COMPANY_ID & " AND MenuType=" & MENU_TYPE & " AND TrnasID<>" & Val(txt_bill.Tag), CONN, False) Then
            ' Accepting releases this form's voucher and edit-mode reservations before pointing
            ' txt_bill.Tag at the found bill and loading it. Declining only flags the duplicate.
            If MessageBox.Show("Referred Voucher already existed. Do you want to load it?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                Services.ReleaseVoucherReservation(Me.Tag, _DSERIAL, CONN)
                Services.ReleaseEditModeReserveations(Me.Tag, _DSERIAL, MENU_TYPE, CONN)
                txt_bill.Tag = BillID
                LOADING = True
                PrepareToLoadBill()
                LOADING = False
            Else
                ErrProvdr.SetError(txt_VucherNo, "Ambiguous Voucher Number detected." & vbNewLine & "A Voucher, with this number already exist.")
            End If
        Else
            ErrProvdr.SetError(txt_VucherNo, "")
        End If
    End Sub

    Private Sub txt_Bill_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_bill.Validating
        ' The text returned by SetBillStyleOrder is split on ";", and its first two parts are
        ' joined back as the bill number. Any further parts are dropped.
        Dim bilDoped() As String = Services.SetBillStyleOrder(txt_bill.Text).Split(";")
        txt_bill.Text = bilDoped(0) & bilDoped(1)
        If txt_bill.Text.Trim.Length = 0 Then
            ErrProvdr.SetError(txt_bill, "Invalid Bill Number reference." & vbNewLine & "Bill Number should be provided.")
        ElseIf Services.EntryExist("billmaster", "AcTrnasID=" & Val(txt_Account.Tag) & " AND Bill='" & MySqlHelper.EscapeString(txt_bill.Text) & "' and CoID=" & COMPANY_ID & " and MenuType=" & MENU_TYPE & " AND TrnasID<>" & Val(txt_bill.Tag), Nothing, False) Then
            ErrProvdr.SetError(txt_bill, "Ambiguous Bill reference detected." & vbNewLine & "A Bill, with this reference already exist.")
        Else
            ' A blank challan number takes the bill number once the bill passes.
            If txt_challan.Text.Trim.Length = 0 Then txt_challan.Text = txt_bill.Text.Trim
            ErrProvdr.SetError(txt_bill, "")
        End If
    End Sub

    Private Sub txtmsk_Date_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtmsk_Date.Validating
        If Not VALIDATOR.ValidateTrasactionDate(txtmsk_Date.Text, COMPANY_ID, CONN, MENU_TYPE, True, False, True) Then
            ErrProvdr.SetError(txtmsk_Date, "Invalid Date.")
        Else
            ' A valid bill date is copied into the LR date and challan date boxes.
            txt_msk_lrdate.Text = txtmsk_Date.Text
            txtmsk_chDate.Text = txtmsk_Date.Text
            ErrProvdr.SetError(txtmsk_Date, "")
        End If
    End Sub
    Private Sub txt_MainAc_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_MainAc.Validating
        ' Both account checks need visible text and a non-zero key in Tag, so typed text without a
        ' selected account fails.
        If txt_MainAc.Text.Trim.Length = 0 Then
            ErrProvdr.SetError(txt_MainAc, "Menu account can't be blank.")
        ElseIf Val(txt_MainAc.Tag) = 0 Then
            ErrProvdr.SetError(txt_MainAc, "Invalid Menu account Key.")
        Else
            ErrProvdr.SetError(txt_MainAc, "")
        End If
    End Sub

    Private Sub txt_Account_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Account.Validating
        If txt_Account.Text.Trim.Length = 0 Then
            ErrProvdr.SetError(txt_Account, "Vendor account can't be blank.")
        ElseIf Val(txt_Account.Tag) = 0 Then
            ErrProvdr.SetError(txt_Account, "Invalid Vendor account Key.")
        Else
            ErrProvdr.SetError(txt_Account, "")
        End If
    End Sub
    ''' <summary>
    ''' Each load step runs only if the previous one returned True. EDIT_MODE becomes True only when
    ''' all three succeed, and a failure shows a warning naming the step that failed.
    ''' </summary>
    Private Function PrepareToLoadBill() As Boolean
        PrepareToLoadBill = False

        Try
            Me.Cursor = Cursors.WaitCursor
            EDIT_MODE = False
            lbl_process.Text = "Loading..."
            pic_proc.Visible = True
            btn_Save.Enabled = False
            btn_Print.Enabled = False
            btn_Refresh.Enabled = False
            btn_copybill.Enabled = False
            btn_Next.Enabled = False
            btn_Previous.Enabled = False
            ' DoEvents lets the "Loading..." label, progress picture and disabled buttons repaint
            ' before the blocking loads start.
            Application.DoEvents()
            LOADING = True
            If LoadBillMaster(Me.txt_bill.Tag) Then
                If LoadBillTransactions(Me.txt_bill.Tag) Then
                    If LoadBillAddLessTrasactions(Me.txt_bill.Tag) Then
                        EDIT_MODE = True
                        Call ManagePreNextButns()
                        txt_bill.Focus()
                        PrepareToLoadBill = True
                    Else
                        MessageBox.Show("Could not Load Bill Add/Less Transactions [LoadBillAddLessTrasactions].", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                Else
                    MessageBox.Show("Could not Load Bill Transactions [LoadBillTransactions].", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            Else
                MessageBox.Show("Could not Load Bill Master Transactions." & vbNewLine & "Bill Voucher " & txt_bill.Tag.ToString & " does not exist or invalid [LoadBillMaster].", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            PrepareToLoadBill = False
            Exceptions(ex.Message, "PrepareToLoadBillInfo")
        Finally
            ' Save, Print, Refresh and Copy are re-enabled whatever the outcome. Next and Previous
            ' are not re-enabled here; on success they are set by ManagePreNextButns.
            btn_Save.Enabled = True
            btn_Print.Enabled = True
            btn_Refresh.Enabled = True
            btn_copybill.Enabled = True
            lbl_process.Text = ""
            pic_proc.Visible = False
            Application.DoEvents()
            btn_Save.Enabled = True
            ' LOADING is reset here even on failure, so callers that set it themselves also end
            ' with it False.
            LOADING = False
            Me.Cursor = Cursors.Default
        End Try
    End Function


End Class
