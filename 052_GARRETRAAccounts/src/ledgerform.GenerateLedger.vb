' Builds the account ledger for the chosen accounts and companies and fills the navigation grid,
' the ledger grid and, when several accounts are selected, the account combo. InitializeLedger
' drives the run. It clears the shared tables DTBLE_UNIQUE, DTBLE_OPENING and DTBLE_LEDGER, gets
' the distinct parties through GetUniqueIDs, loads opening balances and calls GenerateLedger once
' for every detail row. For each party it resets the shared BALANCE, adds the party to the
' navigation grid (and the combo), then writes that party's opening rows followed by its
' transactions through WriteLedger. An optional descending date sort runs only after all parties
' are written.
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Printing
Imports Microsoft.Win32
Imports GARRETRA.Option
Imports GARRETRA.UserRights
Imports GARRETRA.Common
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.Utils.Paint
Imports DevExpress.XtraEditors.ButtonsPanelControl
Partial Public Class ledgerform
    Inherits System.Windows.Forms.Form

#Region "Class Varialbles"
#End Region

#Region "Generate Ledger"

#Region "Private Fucntions"

    'This function returns the resultant GARRETRA table for selected account(s)
    Private Function GenerateLedger(ByVal acids As String, ByVal refacids As String, ByVal coids As String) As DataTable
        ' The table is created before the Try, so a failed query still returns an empty table
        ' rather than Nothing.
        Dim DTBLE_GENERATED_LEDGER As New DataTable
        Dim STRQUERY As String = ""
        Dim TYPECONDITION As String = ""
        Dim ORDERBY As String = ""
        Dim DATECONDITION As String = ""

        Try

            'SQL statement to fetch only the Ticked/Pending transactions
            Select Case LEDGER_TYPE
                ' Any other LEDGER_TYPE leaves TYPECONDITION empty, so tallied and pending rows
                ' are both returned. Fixed filters on PartyStatus, not Tallied.
                Case LedgerTypeEnum.Tallied
                    TYPECONDITION = " AND (GARRETRA.Tallied='1') "
                Case LedgerTypeEnum.Pending
                    TYPECONDITION = " AND (GARRETRA.Tallied='0') "
                Case LedgerTypeEnum.Fixed
                    TYPECONDITION = " AND (GARRETRA.PartyStatus='1') "
            End Select

            'SQL statement for ORDER BY condition
            If cmb_cst_colflr.Text.ToUpper() = "CLEARING" Then
                ' Clearing mode switches both the date range and the ordering to ClearingDate.
                ' This is the only ordering that does not begin with party_id.
                ORDERBY = "ORDER BY ClearingDate;"
                ' Date.Parse uses the current culture and throws on unparsable text. That
                ' exception ends in the Catch below and yields an empty table.
                DATECONDITION = " (GARRETRA.ClearingDate BETWEEN '" & Date.Parse(mtxt_frmdt.Text).ToString("yyyy/MM/dd") & "' AND '" & Date.Parse(mtxt_todt.Text).ToString("yyyy/MM/dd") & "') "
            Else
                DATECONDITION = " (GARRETRA.AcDate BETWEEN '" & Date.Parse(mtxt_frmdt.Text).ToString("yyyy/MM/dd") & "' AND '" & Date.Parse(mtxt_todt.Text).ToString("yyyy/MM/dd") & "') "
                ' For debtor or creditor account types, found from the id held in cmb_acc.Tag,
                ' rows within a party and date sort by credit. Other types sort by voucher and
                ' then debit.
                If MENU_CR_SORT_ORDER Then 'for menu defined credit sort order

                    'If the ac_id is a SUNDRY type a/c then order by the party id, date and credit
                    If {RaldaDor.Services.ACCOUNTTRTYPES.DEBTORS, RaldaDor.Services.ACCOUNTTRTYPES.CREDITORS}.Contains(Services.GetAccountTransactionType(Val(cmb_acc.Tag), CONN)) Then
                        ORDERBY = "order by party_id,date,credit;"
                    Else
                        'Order By Date and debit 
                        ORDERBY = "order by party_id,date,voucher,debit;"
                    End If
                Else

                    'Order By Date and Batch 
                    'Entries with the same date are sorted by transaction id
                    ORDERBY = "order by party_id,date,voucher,garretra.trnasid;"
                End If
            End If


            ' Each row is one GARRETRA transaction, because GROUP BY TrnasID collapses repeats
            ' from the joins. The LEFT JOINs keep rows whose lookups are missing and fill in text
            ' such as ACCOUNT NOT FOUND. Requiring companymaster.visible=1 still drops rows with
            ' no visible company. Two specific clearing dates in the CASE are shown as empty
            ' strings. Empty acids or refacids removes that filter entirely. coids must not be
            ' empty, or the IN list is invalid. Menu types 300 to 599 take BOOKACCOUNT from the
            ' party account, and all others take it from the bill's book account.
            STRQUERY = "SELECT GARRETRA.Tallied AS TICK,GARRETRA.AcDate AS `DATE`, " & _
            "CASE WHEN CAST(DATE_FORMAT(GARRETRA.ClearingDate,'%d-%m-%Y') AS CHAR) = '26-05-1979' OR " & _
            "CAST(DATE_FORMAT(GARRETRA.ClearingDate,'%d-%m-%Y') AS CHAR) = '21-05-1979' " & _
            "THEN '' ELSE CAST(DATE_FORMAT(GARRETRA.ClearingDate,'%d-%m-%Y') AS CHAR) END AS CLEARING, " & _
            "ifnull(BILLMST.PayDays,0) as DAYS," & _
            "GARRETRA.VoucherNo AS VOUCHER,GARRETRA.Bill AS BILL_CHEQUE_B,GARRETRA.ChequeNo AS BILL_CHEQUE_CQ, " & _
            "GARRETRA.Slips AS SLIP,TRIM(GARRETRA.Remarks) AS REFERENCE_REMARKS_R,ifnull(GARRETRA.DrAmount,0) AS DEBIT, " & _
            "ifnull(GARRETRA.CrAmount,0) AS CREDIT,GARRETRA.MenuType AS MENU_TYPE,GARRETRA.CompanyID AS CO_ID,GARRETRA.TrnasID AS GARRETRA_TRAND_ID,GARRETRA.BillID AS BILL_ID, " & _
            "GARRETRA.TOTALPCS AS PCS,GARRETRA.TOTALQTY AS QTY,GARRETRA.ALONAMOUNT AS ONAMT,GARRETRA.ALRATE AS ALRATE, " & _
            "IFNULL(COMPANYMASTER.COSHTNAME,'') AS CONAME,IFNULL(COMPANYMASTER.CONAME,'') AS COM_NAME,UPPER(CAST(MONTHNAME(GARRETRA.ACDATE) AS CHAR)) AS MONTHS, " & _
            "IFNULL(REF_AC.ACCODE, '') AS CODE, IFNULL(REF_AC.ACNAME, 'REFERENCE ACCOUNT NOT FOUND') AS REFERENCE_REMARKS_REF, IFNULL(MASTER_AC.`TRNASID`,0) AS PARTY_ID, " & _
            "IFNULL(MASTER_AC.ACNAME,'ACCOUNT NOT FOUND') AS PARTY_NAME, " & _
            "TRIM(IFNULL(MASTER_AC.`ACPAN`,SPACE(1))) AS PARTY_PAN, " & _
            "CONCAT(TRIM(IFNULL(MASTER_AC.`ACPHONE`,SPACE(1))),' ',TRIM(IFNULL(MASTER_AC.`MOBILE`,SPACE(1)))) AS PARTY_PH, " & _
            "TRIM(IFNULL(MASTER_AC.`REMARK`,SPACE(1))) AS PARTY_REM," & _
            "TRIM(IFNULL(BROKER_AC.`ACNAME`,SPACE(1))) AS PARTY_BROKER, " & _
            "TRIM(CONCAT(IFNULL(MASTER_AC.ACFLATNO,SPACE(1)),' ',IFNULL(MASTER_AC.`ACSTREETRD`,SPACE(1)),' ',IFNULL(MASTER_AC.`ACOTHERS`,SPACE(1)),' ',IFNULL(MASTER_AC.CITYNAME,SPACE(1)))) AS PARTY_ADDRESS, " & _
            "IFNULL(MENUMASTER.TEMPLATEID,0) AS EPT_ID,IFNULL(MENU_AC.`ACNAME`,SPACE(1)) AS MENU_AC_NAME,GARRETRA.ALCODE,GARRETRA.REFACTRNASID AS REF_ID, " & _
            "BILLMST.ORDERNO AS ORDERNO," & _
            "TRIM(CONCAT(IFNULL(REF_AC.ACFLATNO,SPACE(1)),' ',IFNULL(REF_AC.`ACSTREETRD`,SPACE(1)),' ',IFNULL(REF_AC.`ACOTHERS`,SPACE(1)),' ',IFNULL(REF_AC.CITYNAME,SPACE(1)))) AS REF_ADDRESS," & _
            "BILLMST.LRNUMBER AS LRNO," & _
            "IFNULL(TRANSPORTERMASTER.TRNSNAME,SPACE(1)) AS TRANSPORT," & _
            "IFNULL(PGRP.ACNAME,'PARTY GROUP NOT FOUND') AS PARTY_GROUP, " & _
            "(CASE WHEN GARRETRA.MENUTYPE BETWEEN 300 AND 599 THEN IFNULL(MASTER_AC.ACNAME,SPACE(1)) ELSE IFNULL(BOOK.ACNAME,SPACE(1)) END) AS BOOKACCOUNT, MASTER_AC.AADHAAR,GARRETRA.ACCHECK,garretra.partystatus as fixed,ifnull((case when BILLMST.RecPayAmount=0 then 0 else DATEDIFF(BILLMST.RECD_DT,BILLMST.BillDate) end),0) as BDAYS " & _
            "FROM GARRETRA " & _
            "LEFT JOIN ACCOUNTMASTER REF_AC ON (GARRETRA.REFACTRNASID = REF_AC.TRNASID) " & _
            "LEFT JOIN COMPANYMASTER ON (GARRETRA.COMPANYID = COMPANYMASTER.TRNASID) " & _
            "LEFT JOIN ACCOUNTMASTER MASTER_AC ON (GARRETRA.ACTRNASID = MASTER_AC.TRNASID) " & _
            "LEFT JOIN ACCOUNTMASTER PGRP ON (MASTER_AC.ACGRPID = PGRP.TRNASID) " & _
            "LEFT JOIN ACCOUNTMASTER BROKER_AC ON (MASTER_AC.ACBROKERCODE = BROKER_AC.TRNASID) " & _
            "LEFT JOIN MENUMASTER  ON (GARRETRA.MENUTYPE = MENUMASTER.MENUTYPE) " & _
            "LEFT JOIN ACCOUNTMASTER MENU_AC ON (MENUMASTER.ACTRNASID = MENU_AC.TRNASID) " & _
            "LEFT JOIN BILLMASTER BILLMST ON (GARRETRA.BILLID=BILLMST.TRNASID AND GARRETRA.MenuType=BILLMST.MenuType) " & _
            "LEFT JOIN ACCOUNTMASTER BOOK ON (BILLMST.MNUACTRANSID=BOOK.TRNASID) " & _
            "LEFT JOIN TRANSPORTERMASTER ON (BILLMST.TRANPORTRCODE= TRANSPORTERMASTER.TRNASID) " & _
            "WHERE " & IIf(acids.Trim().Length = 0, "", "(GARRETRA.AcTrnasID IN (" & acids & ")) AND ") & " " & DATECONDITION & " AND " & _
            "(GARRETRA.CompanyID IN (" & coids & ")) and (companymaster.visible=1) " & _
                        IIf(refacids.Trim().Length = 0, "", " AND (GARRETRA.`RefAcTrnasID` IN (" & refacids & "))") & " AND " & _
            "(GARRETRA.BillID <> -100) " & TYPECONDITION & " GROUP BY garretra.`TrnasID` " & ORDERBY

            ' The aliases PARTY_ID, DATE and so on become the DataTable column names that
            ' InitializeLedger filters on. Fill uses the shared CONN connection.
            Using adp As New MySqlDataAdapter(STRQUERY, CONN)
                adp.Fill(DTBLE_GENERATED_LEDGER)
            End Using
        Catch ex As Exception
            ' Errors are reported and not rethrown, so callers cannot tell a failed query from a
            ' period with no rows.
            Call Exceptions(ex.Message, "GenerateLedger")
        End Try
        Return DTBLE_GENERATED_LEDGER
    End Function

    'This function initializes the ledger grid before writing values to the grid
    Private Function InitializeLedger(ByVal pacids As String, ByVal refacids As String, ByVal pcompayids As String) As Boolean
        ' The function stays False unless the loop completes. It then returns BODY_WRITTEN.
        InitializeLedger = False
        Dim DTBLE_GENERATED_LEDGER As New DataTable

        Dim ROW_COUNTER As Integer = 0
        Dim SORT_FIELD As String = ""
        ' Starts True and becomes False if any party's transaction rows fail to write. The
        ' remaining parties are still processed.
        Dim BODY_WRITTEN As Boolean = True

        Try
            Me.Cursor = Cursors.WaitCursor

            ' These shared tables are emptied so rows from an earlier run cannot mix into this
            ' one.
            DTBLE_UNIQUE.Clear()
            DTBLE_OPENING.Clear()
            DTBLE_LEDGER.Clear()

            ' Index 0 or any other index leaves SORT_FIELD empty when it is passed to
            ' GetUniqueIDs.
            Select Case cmb_sf_type.SelectedIndex
                Case 1 'Ticked
                    SORT_FIELD = "1"
                Case 2 'Pending
                    SORT_FIELD = "0"
            End Select

            'Get the unique header ids from the GARRETRA table
            DTBLE_UNIQUE = GetUniqueIDs(pacids, pcompayids, SORT_FIELD)
            ' DoEvents lets the form repaint during a long load. It can also let other UI events
            ' run before loading continues.
            System.Windows.Forms.Application.DoEvents()

            'Navigation grid rows
            flx_nav.Rows.Count = DTBLE_UNIQUE.Rows.Count + 1

            'If multiple account selection then clear the cmbobox first
            If MULT_AC_SELECT Then
                ' BeginUpdate holds combo repaints while the list is rebuilt from the parties
                ' found.
                cmb_acc.BeginUpdate()
                cmb_acc.Items.Clear()
            End If

            'If no rows returned then inform the user
            If DTBLE_UNIQUE.Rows.Count <= 0 Then
                ' With no parties, the ledger grid is cut back to its header row and the function
                ' returns False.
                MessageBox.Show("There are no transactions with referred company in year " & cmb_year.Text & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                flx_ledger.Rows.Count = 1
                InitializeLedger = False
                ShowProcess(False, "")
            Else

                ' Opening balances must load before the loop, because each party's opening rows
                ' are taken from DTBLE_OPENING.
                GetOpeningBalance(pacids, pcompayids)
                System.Windows.Forms.Application.DoEvents()

                'Generate table resultant table from the GARRETRA
                DTBLE_GENERATED_LEDGER = GenerateLedger(pacids, refacids, pcompayids)

                ' Parties are written in DTBLE_UNIQUE order, each as an opening block and then its
                ' transactions.
                For Each DTROW_UNIQUE As DataRow In DTBLE_UNIQUE.Rows

                    ' BALANCE is reset here so one party's running total never carries into the
                    ' next party.
                    BALANCE = 0

                    'If multiple a/c selection then add the party to combo
                    If MULT_AC_SELECT Then
                        AddPartyToCmb(DTROW_UNIQUE.Item("PARTY_NAME"), DTROW_UNIQUE.Item("PARTY_ID"))
                    End If

                    ' ROW_COUNTER is passed ByRef and incremented inside, so the nth party lands
                    ' in navigation row n, after header row 0.
                    AddNavigationGrd(ROW_COUNTER, DTROW_UNIQUE.Item("PARTY_NAME"), _
                                     DTROW_UNIQUE.Item("PARTY_ADDRESS"), DTROW_UNIQUE.Item("BALANCE"), DTROW_UNIQUE.Item("PARTY_ID"))


                    ' If the opening rows fail to write, the whole run stops and returns False,
                    ' leaving the grids partly filled.
                    If WriteLedger(DTBLE_OPENING.Select("PARTY_ID='" & DTROW_UNIQUE.Item("PARTY_ID") & "'"), True) = True Then
                        If Not WriteLedger(DTBLE_GENERATED_LEDGER.Select("PARTY_ID='" & DTROW_UNIQUE.Item("PARTY_ID") & "'"), False) Then
                            BODY_WRITTEN = False
                        End If
                    Else
                        InitializeLedger = False
                        If MULT_AC_SELECT Then cmb_acc.EndUpdate()
                        Exit Function
                    End If
                Next

                InitializeLedger = BODY_WRITTEN


                'If Descending order by date then only sort the flex and set the Desc balance 
                If CHK_DT_DESC.Checked = True Then
                    ' The sort happens only after every party is written, and SetDescBalance runs
                    ' after the sort so it sees the final row order.
                    flx_ledger.Sort(SortFlags.Descending, grdcol.VH_DATE)
                    SetDescBalance()
                End If
            End If

            If MULT_AC_SELECT Then
                cmb_acc.EndUpdate()
                ' Once filled, the combo autocompletes from its own items and shows gray
                ' placeholder text.
                cmb_acc.AutoCompleteMode = AutoCompleteMode.SuggestAppend
                cmb_acc.AutoCompleteSource = AutoCompleteSource.ListItems
                cmb_acc.Text = "SELECTED ACCOUNT(S)"
                cmb_acc.ForeColor = Color.Gray
            End If

        Catch ex As Exception
            InitializeLedger = False
            Call Exceptions(ex.Message, "InitializeLedger")
        Finally
            ' The Finally block also runs on the early Exit Function, so the cursor is always
            ' restored.
            DTBLE_GENERATED_LEDGER.Dispose()
            Me.Cursor = Cursors.Default
        End Try
    End Function

    'This function populates the navigation grid with the partydetails who have transactions during the period
    Private Sub AddNavigationGrd(ByRef frow As Integer, ByVal partyname As String, _
                                 ByVal address As String, ByVal balance As Double, _
                                 ByVal partyid As Integer)
        Try
            ' The increment happens before writing, so a counter of 6 writes row 7 with serial
            ' number "007".
            frow = frow + 1
            With flx_nav
                .Item(frow, navgrdcol.srno) = frow.ToString("000")
                .Item(frow, navgrdcol.account) = partyname
                .Item(frow, navgrdcol.address) = address
                ' The balance text follows COMPANY_DESIMALS_FORMAT, so the company's decimal
                ' setting controls how it is shown.
                .Item(frow, navgrdcol.balance) = Val(balance).ToString(COMPANY_DESIMALS_FORMAT)
                ' The hidden acid column keeps the party id so a navigation row can be traced back
                ' to its account.
                .Item(frow, navgrdcol.acid) = partyid
            End With

        Catch ex As Exception
            Call Exceptions(ex.Message, "AddNavigationGrd")
        End Try
    End Sub

    'This function is used to add the party a/c to cmbacc
    Private Sub AddPartyToCmb(ByVal paccount As String, ByVal pacid As Integer)

        Try

            With cmb_acc

                ' ItemData2 pairs the shown account name with its id, so a selected item carries
                ' the id.
                .Items.Add(New ItemData2(paccount, pacid))

            End With
        Catch ex As Exception
            ' Failures are only reported, so a party may be missing from the combo while still
            ' appearing in the grids.
            Call Exceptions(ex.Message, "AddPartyToCmb")
        End Try
    End Sub

#End Region


#End Region

End Class
