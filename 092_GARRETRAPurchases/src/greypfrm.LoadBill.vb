' Loads a saved purchase bill into this form for editing. PrepareToLoadBill clears the amount
' fields, then runs the master, taka, transaction and add/less loaders in a fixed chain, where
' each one runs only if the one before it returned True, and finally fills the outward-voucher
' label. LoadBillMaster fills the header controls and the shared form fields such as _mnuType,
' _WEAVER, NET_AMOUNT and ACTUAL_NET_AMOUNT, and reserves the bill for editing. Taka rows are
' copied into the shared TAKA_TABLE by matching column names. Errors go through Exceptions and
' become a False result instead of being thrown.
Imports GARRETRA.Common
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Options.Interface
Imports GARRETRA.Listers.Product
Imports GARRETRA.Users.Manager
Partial Public Class greypfrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when all four loaders succeed. The first loader that fails shows a message
    ''' naming it, and the loaders after it are skipped. The Finally block always restores focus,
    ''' enables Save and hides the progress display, even when loading fails.
    ''' </summary>
    Private Function PrepareToLoadBill() As Boolean
        PrepareToLoadBill = False
        Try
            Me.Cursor = Cursors.WaitCursor
            ' These are reset first so that a failed load does not leave the previous bill's
            ' weight and amounts on screen.
            numedt_we.Tag = 0
            numedt_we.Value = 0
            NET_AMOUNT = 0
            ACTUAL_NET_AMOUNT = 0
            lbl_NetAmount.Text = "Amount : " & "0.00"
            ShowProcess(True, "Loading Bill...")
            ' LoadBillMaster rewrites txt_Bill.Tag from the row's TrnasID, or 0 if that is null.
            ' The loaders after it therefore receive the id stored in the database row.
            If LoadBillMaster(CInt(txt_Bill.Tag)) Then
                If LoadTakas(txt_Bill.Tag) Then
                    If LoadBillTransactions(txt_Bill.Tag) Then
                        If LoadBillAddLessTrasactions(txt_Bill.Tag) Then
                            lbl_outvhnos.Text = GetOutwardVouchers(txt_Bill.Tag)
                            PrepareToLoadBill = True
                        Else
                            MessageBox.Show("Could not Load Bill Add/Less Transactions [LoadBillAddLessTrasactions].", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    Else
                        MessageBox.Show("Could not Load Bill Transactions [LoadBillTransactions].", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                Else
                    MessageBox.Show("Could not Load Taka Transactions [LoadTakas].", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            Else
                MessageBox.Show("Could not Load Bill Master Transactions." & vbNewLine & _
                                "Bill Voucher " & txt_Bill.Tag.ToString & " does not exist or invalid [LoadBillMaster].", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            PrepareToLoadBill = False
            Exceptions(ex.Message, "PrepareToLoadBillInfo")
        Finally
            txt_Challan.Focus()
            btn_Save.Enabled = True
            ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try
    End Function
    ''' <summary>
    ''' Builds "[Outward: menudesc:vhno, ...]" from the bills linked to this purchase bill through
    ''' btrans, with one entry for each billmaster.trnasid. If there are no links or the query
    ''' fails, it returns an empty string.
    ''' </summary>
    Private Function GetOutwardVouchers(ByVal id As Integer) As String
        GetOutwardVouchers = ""
        Dim sSQL As String = ""
        Dim tQue As New DataTable
        Dim strv As String = ""
        Try
            ' The id is concatenated into the SQL. When a btrans row has no matching billmaster,
            ' the menutype is NULL, so it fails both BETWEEN ranges and the row is dropped despite
            ' the left join.
            sSQL = "select billmaster.voucherno as vhno,menumaster.menudesc from btrans " & _
                "left join billmaster on (billmaster.trnasid=btrans.billtransid) " & _
                "left join menumaster on (billmaster.menutype=menumaster.menutype) " & _
                "where (btrans.pur_bill_id=" & id & ") and ((billmaster.menutype between 3200 and 3299) or (billmaster.menutype between 5201 and 5299)) group by billmaster.trnasid;"
            tQue = Services.ExecuteQuery(sSQL, conn).Tables(0)
            If tQue.Rows.Count > 0 Then
                For Each drw As DataRow In tQue.Rows
                    strv += "" & drw("menudesc").ToString & ":" & drw("vhno").ToString & ", "
                Next
                strv = Mid(strv, 1, strv.Length - 1)
                GetOutwardVouchers = "[Outward: " & strv & "]"
            Else
                GetOutwardVouchers = ""
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetOutwardVouchers")
            GetOutwardVouchers = ""
        Finally
            tQue.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' The query runs before the Try, so a database error here is caught by PrepareToLoadBill
    ''' instead. If there are no rows, the result stays False, which the caller reports as a
    ''' nonexistent voucher. If there are several rows, each one overwrites the controls, so the
    ''' last row wins, and the reservation and broker calls repeat once per row.
    ''' </summary>
    Private Function LoadBillMaster(ByVal BillTransID As Integer) As Boolean
        LoadBillMaster = False
        Const IDX As Integer = 0
        Dim DSet As New DataSet
        ' This is called with the _mnuType already held by the form. The loop then replaces
        ' _mnuType with the row's MenuType.
        DSet = Services.LoadBillMaster(BillTransID, _mnuType, conn)
        Dim DTab As New DataTable
        DTab = DSet.Tables(IDX)
        Dim dr As DataRow = Nothing
        Try
            ' This flag is held True while the controls are being filled. The Finally block clears
            ' it even if an error occurs.
            LOADING_ORDER = True
            For Each dr In DTab.Rows
                txt_VucherNo.Text = IIf((IsDBNull(dr("VoucherNo"))), 0, (dr("VoucherNo")))
                txt_MainAc.Text = IIf((IsDBNull(dr("MnuAcName"))), "", (dr("MnuAcName")))
                txt_MainAc.Tag = IIf((IsDBNull(dr("mnuAcTransID"))), 0, (dr("mnuAcTransID")))
                _mnuMasterAcID = CInt(txt_MainAc.Tag)
                _mnuAccountName = txt_MainAc.Text
                _mnuType = IIf((IsDBNull(dr("MenuType"))), 0, (dr("MenuType")))
                gpBx_Head_1.Tag = IIf((IsDBNull(dr("accode"))), "", (dr("accode")))
                txt_Account.Text = IIf((IsDBNull(dr("AcName"))), "", (dr("AcName")))
                txt_Account.Tag = IIf((IsDBNull(dr("AcTrnasID"))), 0, (dr("AcTrnasID")))
                _WEAVER = Val(txt_Account.Tag)
                _TOTMTRS = Val(IIf((IsDBNull(dr("tot_qty"))), 0, (dr("tot_qty"))))
                txt_Bill.Text = IIf((IsDBNull(dr("Bill"))), "", (dr("Bill")))
                txt_Bill.Tag = IIf((IsDBNull(dr("TrnasID"))), 0, (dr("TrnasID")))
                txt_Challan.Text = IIf((IsDBNull(dr("Challn"))), "", (dr("Challn")))
                txtmsk_Date.Text = IIf((IsDBNull(dr("BillDate"))), "", (dr("BillDate")))
                nedit_porder.Value = IIf((IsDBNull(dr("OrderNo"))), "", (dr("OrderNo")))
                flx_Misc(0, 7) = IIf((IsDBNull(dr("TrnsName"))), "", (dr("TrnsName")))
                flx_Misc_Defalt(1, 1) = IIf((IsDBNull(dr("HasteDesc"))), "", (dr("HasteDesc")))
                flx_Misc(0, 1) = IIf((IsDBNull(dr("LRNumber"))), 0, (dr("LRNumber")))
                flx_Misc(0, 3) = IIf((IsDBNull(dr("LRDate"))), "", (dr("LRDate")))
                flx_Misc(0, 5) = IIf((IsDBNull(dr("CaseNo"))), "", (dr("CaseNo")))
                flx_Misc(1, 5) = IIf((IsDBNull(dr("NoOfCases"))), 0, (dr("NoOfCases")))
                flx_Misc(1, 1) = IIf((IsDBNull(dr("Weight"))), "", (dr("Weight")))
                flx_Misc(1, 3) = IIf((IsDBNull(dr("Freight"))), "", (dr("Freight")))
                flx_Misc(1, 7) = IIf((IsDBNull(dr("Destination"))), "", (dr("Destination")))
                flx_Misc_Defalt(2, 1) = IIf((IsDBNull(dr("Dhara"))), "", (dr("Dhara")))
                flx_Misc_Defalt(3, 1) = IIf((IsDBNull(dr("PayDays"))), "", (dr("PayDays")))
                flx_Misc_Defalt(5, 1) = IIf((IsDBNull(dr("Remarks"))), "", (dr("Remarks")))
                ' These two fields are cleared rather than read from the row.
                flx_Misc_Defalt(4, 1) = ""
                txt_delivery.Tag = 0
                cmb_Checker.Text = IIf((IsDBNull(dr("checker"))), "", (dr("checker")))
                cmb_Godwn.Text = IIf((IsDBNull(dr("godown"))), "", (dr("godown")))
                ' A null date becomes "00/00/0000" so that the masked date boxes still receive a
                ' full-length value.
                txtmsk_ChlnDate.Text = IIf((IsDBNull(dr("chdt"))), "00/00/0000", (dr("chdt")))
                txtmsk_ChkrDate.Text = IIf((IsDBNull(dr("checkdt"))), "00/00/0000", (dr("checkdt")))
                numedt_we.Value = IIf((IsDBNull(dr("IDLE_WEIGHT"))), 0, (dr("IDLE_WEIGHT")))
                flx_Misc_Defalt(0, 1) = IIf((IsDBNull(dr("brokername"))), "", (dr("brokername")))
                flx_Misc_Defalt.Rows(0).UserData = IIf((IsDBNull(dr("brokerid"))), 0, (dr("brokerid")))
                lbl_NetAmount.Text = "Amount : " & Format(Val(IIf((IsDBNull(dr("NetAmount"))), 0, (dr("NetAmount")))), "#0.00")
                ' Rounds to two decimals through text. For example, 1234.567 is formatted as
                ' "1234.57", and Val turns it back into 1234.57.
                NET_AMOUNT = Val(Format(Val(IIf((IsDBNull(dr("NetAmount"))), 0, (dr("NetAmount")))), "#0.00"))
                ACTUAL_NET_AMOUNT = Val(Format(Val(IIf((IsDBNull(dr("ActualNetAmount"))), 0, (dr("ActualNetAmount")))), "#0.00"))
                ' The edit reservation is keyed by bill id, machine name, serial, user, menu type
                ' and company. Its result is kept in Me.Tag.
                Me.Tag = Services.AddEditModeResevation(txt_Bill.Tag, My.Computer.Name, _DSerial, _UserID, _mnuType, _CompanyID, conn)
                Me.Text = "Edit Purchase Bill " & txt_Bill.Text & " [Voucher " & txt_VucherNo.Text & "]"
                ' This replaces the broker name cell, just filled from brokername, with the value
                ' returned by the broker service.
                GetBillBroker(txt_Bill.Tag)
                LoadBillMaster = True
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "LoadBillMaster")
        Finally
            DSet.Dispose()
            DTab.Dispose()
            dr = Nothing
            LOADING_ORDER = False
        End Try
    End Function
    Private Sub GetBillBroker(ByVal BillTransID As Integer)
        ' The split runs outside the Try. If the returned string contains no ';', then spars(1)
        ' throws, the error is reported, and the cell keeps the broker name from the master row.
        Dim spars() As String = Services.GetBrokerOfABill(BillTransID, conn).Split(";"c)
        Try
            flx_Misc_Defalt(0, 1) = spars(1)
        Catch ex As Exception
            Exceptions(ex.Message, "GetBillBroker")
        End Try
    End Sub
    Private Function GetPurchasedTakas(ByVal pbillid As Integer, ByVal mysqlconn As MySql.Data.MySqlClient.MySqlConnection) As DataTable
        GetPurchasedTakas = New DataTable
        Dim sSQL As String = "SELECT * FROM takas WHERE (ubillid>0) And (billid=" & pbillid & ") order by taka,takarow;"
        Try
            ' The column ok is 1 when some 'GOUT' taka row points at this taka's takarow through
            ' contakarow, and 0 otherwise. Grouping by trnasid folds the duplicates that the
            ' self-join produces back into one row per taka. Only rows with ubillid>0 are
            ' returned. On error, the result is an empty table.
            sSQL = "SELECT " & _
                "(CASE WHEN LENGTH(TRIM(IFNULL(a.contakarow,SPACE(1))))=0 THEN 0 ELSE 1 END) AS ok," & _
                "takas.* FROM takas left join takas a on (takas.takarow=a.contakarow And a.trtype='GOUT') " & _
                "WHERE (takas.ubillid>0) and (takas.billid=" & pbillid & ") " & _
                "group by takas.trnasid order by takas.taka,takas.takarow;"
            Using MyDA As New MySql.Data.MySqlClient.MySqlDataAdapter(sSQL, mysqlconn)
                MyDA.Fill(GetPurchasedTakas)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetPurchasedTakas")
        End Try
    End Function
    ''' <summary>
    ''' Clears the shared TAKA_TABLE and copies in only the columns that it and the query result
    ''' share. Because GetPurchasedTakas swallows its own errors, a failed query leaves an empty
    ''' table and still returns True, as does a bill with no takas.
    ''' </summary>
    Private Function LoadTakas(ByVal pbillid As Integer) As Boolean
        LoadTakas = False
        Dim mTable As New DataTable
        Dim NewRow As DataRow = Nothing
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim dt As DataTable = TAKA_TABLE
            dt.Clear()
            mTable = GetPurchasedTakas(pbillid, conn)
            For Each ox As DataRow In mTable.Rows
                NewRow = dt.NewRow
                For Each col As DataColumn In mTable.Columns
                    If dt.Columns.Contains(col.ColumnName) Then
                        ' Upper-casing the name still finds the column, because DataRow lookup by
                        ' column name is case-insensitive when there is no exact match.
                        NewRow(col.ColumnName.ToUpper) = ox(col.ColumnName.ToUpper)
                    End If
                Next
                dt.Rows.Add(NewRow)
            Next
            LoadTakas = True
            ' This only drops the local reference. TAKA_TABLE keeps the copied rows.
            dt = Nothing
        Catch ex As Exception
            Exceptions(ex.Message, "LoadTakas")
        Finally
            mTable.Dispose()
            NewRow = Nothing
            Me.Cursor = Cursors.Default
        End Try
    End Function
End Class
