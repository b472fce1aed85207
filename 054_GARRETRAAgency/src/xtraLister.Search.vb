' Runs the searchable account picker: each edit of the search box rebuilds a MySQL query for the
' current account type and binds the result to the grid. SearchText picks the match and sort
' columns from the field combo and a query body from _AccountTypes, then calls SetGrdCols to
' caption, hide and size the columns. Arrow and Enter keys in the search box, a grid double-click
' and the OK button all lead to SelectItem, which copies the chosen grid row into _dTble before
' the form closes. _COMPANYID, _CONN, _CustomerID and _CustomerGroupWise shape the queries, and
' the grid is the only hand-off between searching and selecting.
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Partial Public Class xtraLister
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Results reach the caller only through the grid, the labels and btnOK; the function result
    ''' stays 0 on every path, and the TextChanged caller ignores it.
    ''' </summary>
    Private Function SearchText() As Integer
        SearchText = 0

        Dim dset As New DataSet
        Dim qrStr As String = ""
        Dim wStr As String = ""
        Dim oStr As String = ""
        Try
            ' With no field chosen (index -1), the grid and labels keep their previous contents.
            If CMB_FIELDS.SelectedIndex >= 0 Then
                Select Case CMB_FIELDS.SelectedIndex
                    ' Index 0 and any index above 3 fall to Case Else. For example, index 2 with
                    ' text "98" matches rows whose group account's phone and mobile, joined by a
                    ' space, start with "98".
                    Case 1
                        ' The match is on the group account (ACGRP) flat number, while the sort
                        ' uses the account's own composed address column.
                        wStr = " (ACGRP.AcFlatNo LIKE @search)"
                        oStr = " order by PGRP_ADD "
                    Case 2
                        wStr = " (TRIM(CONCAT(ACGRP.AcPhone,SPACE(1),ACGRP.mobile)) LIKE @search)"
                        oStr = " order by PGRP_PHONE "
                    Case 3
                        wStr = "(accountmaster.CITYNAME LIKE @search)"
                        oStr = " order by PGRP_CITY "
                    Case Else
                        ' The name is matched as "name [code]", so a search can start with the
                        ' name but not with the code. In MySQL, CONCAT returns NULL when any part
                        ' is NULL, and a NULL never matches LIKE.
                        wStr = " (CONCAT(`accountmaster`.AcName,' [' ,accountmaster.accode,']') LIKE @search)"
                        oStr = " order by PARTY "
                End Select

                ' Every branch returns the same column aliases that SetGrdCols and SelectItem look
                ' up by name. An account type not listed here leaves qrStr empty.
                Select Case _AccountTypes
                    ' These types apply no AC_TR_TYPE filter, so every account can match. The
                    ' bill-age columns are fixed at 0.
                    Case Common.Enumerations.ACCOUNTTYPES.PGRP, Common.Enumerations.ACCOUNTTYPES.ALL
                        ' currentcomp is always the company given by _COMPANYID. The IFNULLs fall
                        ' back to it when an account has no agency company of its own.
                        qrStr = "SELECT CONCAT(`accountmaster`.AcName,' [' ,accountmaster.accode,']') AS PARTY, accountmaster.CityName AS PGRP_CITY,ACGRP.AcName AS PGRP,accountmaster.TrnasID AS P_ID,`accountmaster`.AcGrpID as PGRPID,TRIM(CONCAT(accountmaster.AcFlatNo,SPACE(1),accountmaster.AcStreetRd,SPACE(1),accountmaster.AcOthers,SPACE(1),UPPER(CAST(IFNULL(`statemaster`.StName,SPACE(1)) AS CHAR)))) AS PGRP_ADD,IFNULL(`companymaster`.CoName,currentcomp.CoName) AS P_COM,IFNULL(`companymaster`.TrnasID,currentcomp.TrnasID) AS P_CO_ID,TRIM(CONCAT(ACGRP.AcPhone,SPACE(1),ACGRP.mobile)) AS PGRP_PHONE,accountmaster.AcTERMS AS P_TERMS ,accountmaster.item AS P_ITEM,accountmaster.reference AS P_REF, IFNULL(transportermaster.TrnsName,SPACE(1)) AS P_TRANSPORT,IFNULL(transportermaster.TrnasID,0) AS P_TRNSP_ID,accountmaster.CityName AS P_CITY,accountmaster.Percentage as BRK_PERC,accountmaster.dhara,accountmaster.int_perc,accountmaster.pstatus as Status,ifnull(BROK.AcName,space(1)) AS BROKER,ifnull(BROK.TrnasID,0) as BRKID,0 as p45bills,0 as p90bills,accountmaster.AcExiseNO AS GSTIN,accountmaster.AcPerson AS PERSON,ifnull(acgroupmaster.AcGpName,space(1)) as ACGROUP FROM accountmaster left join acgroupmaster on (accountmaster.actypegrpid = acgroupmaster.trnasid) LEFT JOIN `accountmaster` ACGRP ON (`accountmaster`.AcGrpID = ACGRP.TrnasID) LEFT JOIN `accountmaster` BROK ON (BROK.TrnasID=accountmaster.AcBrokerCode) LEFT OUTER JOIN `statemaster` ON (accountmaster.AcState = `statemaster`.TrnasID) LEFT OUTER JOIN `transportermaster` ON (transportermaster.TrnasID = `accountmaster`.TrnsprtrCode) LEFT JOIN `companymaster` ON (accountmaster.coid_agncy = `companymaster`.TrnasID) LEFT JOIN `companymaster` currentcomp ON (`currentcomp`.TrnasID=" & _COMPANYID & ") " &
                            "WHERE " & wStr & " " & oStr & ";"
                    ' Only these sale-type accounts get real p45bills/p90bills counts. The counts
                    ' come from two grouped subqueries over billmaster rows with menutype 10001
                    ' and upd '0', aged at least 45 or 90 days.
                    Case Common.Enumerations.ACCOUNTTYPES.PRTY, Common.Enumerations.ACCOUNTTYPES.PRTYBROKER, Common.Enumerations.ACCOUNTTYPES.CUSTOMER, Common.Enumerations.ACCOUNTTYPES.Customers, Common.Enumerations.ACCOUNTTYPES.DebtorsAndCreditors, Common.Enumerations.ACCOUNTTYPES.SaleMen, Common.Enumerations.ACCOUNTTYPES.SALESMAN, Common.Enumerations.ACCOUNTTYPES.DEBTORS, Common.Enumerations.ACCOUNTTYPES.LEDGER
                        ' A bill at least 90 days old is also counted in p45bills, because the
                        ' 90-day set is a subset of the 45-day set.
                        qrStr = "SELECT CONCAT(`accountmaster`.AcName,' [' ,accountmaster.accode,']') AS PARTY, accountmaster.CityName AS PGRP_CITY,ACGRP.AcName AS PGRP,accountmaster.TrnasID AS P_ID,`accountmaster`.AcGrpID as PGRPID,TRIM(CONCAT(accountmaster.AcFlatNo,SPACE(1),accountmaster.AcStreetRd,SPACE(1),accountmaster.AcOthers,SPACE(1),UPPER(CAST(IFNULL(`statemaster`.StName,SPACE(1)) AS CHAR)))) AS PGRP_ADD,IFNULL(`companymaster`.CoName,currentcomp.CoName) AS P_COM,IFNULL(`companymaster`.TrnasID,currentcomp.TrnasID) AS P_CO_ID,TRIM(CONCAT(ACGRP.AcPhone,SPACE(1),ACGRP.mobile)) AS PGRP_PHONE,accountmaster.AcTERMS AS P_TERMS ,accountmaster.item AS P_ITEM,accountmaster.reference AS P_REF, IFNULL(transportermaster.TrnsName,SPACE(1)) AS P_TRANSPORT,IFNULL(transportermaster.TrnasID,0) AS P_TRNSP_ID,accountmaster.CityName AS P_CITY,accountmaster.Percentage as BRK_PERC,accountmaster.dhara,accountmaster.int_perc,accountmaster.pstatus as Status, currentcomp.CoName AS CURENT_COMP,currentcomp.TrnasID AS CURENT_COMP_ID,ifnull(BROK.AcName,space(1)) AS BROKER,ifnull(BROK.TrnasID,0) as BRKID, ifnull(p45tble.p45bills,0) as p45bills,ifnull(p90tble.p90bills,0) as p90bills,accountmaster.AcExiseNO AS GSTIN,accountmaster.AcPerson AS PERSON,ifnull(acgroupmaster.AcGpName,space(1)) as ACGROUP FROM `accountmaster` left join acgroupmaster on (accountmaster.actypegrpid = acgroupmaster.trnasid) LEFT JOIN `accountmaster` ACGRP ON (`accountmaster`.AcGrpID = ACGRP.TrnasID) LEFT JOIN `accountmaster` BROK ON (BROK.TrnasID=accountmaster.AcBrokerCode) LEFT OUTER JOIN `statemaster` ON (accountmaster.AcState = `statemaster`.TrnasID) LEFT OUTER JOIN `transportermaster` ON (transportermaster.TrnasID = `accountmaster`.TrnsprtrCode) LEFT JOIN `companymaster` ON (accountmaster.coid_agncy = `companymaster`.TrnasID) LEFT JOIN `companymaster` currentcomp ON (`currentcomp`.TrnasID=" & _COMPANYID & ") left join (select count(billmaster.trnasid) as p45bills,billmaster.actrnasid as aid from billmaster where (billmaster.menutype=10001) and (billmaster.upd='0') and datediff(now(),billmaster.billdate)>=45 group by billmaster.actrnasid) p45tble on (p45tble.aid=accountmaster.TrnasID) left join (select count(billmaster.trnasid) as p90bills,billmaster.actrnasid as aid from billmaster where (billmaster.menutype=10001) and (billmaster.upd='0') and datediff(now(),billmaster.billdate)>=90 group by billmaster.actrnasid) p90tble on (p90tble.aid=accountmaster.TrnasID) WHERE (`accountmaster`.AC_TR_TYPE LIKE 'SALE') AND  " & wStr & " " & oStr & ";"
                    Case Common.Enumerations.ACCOUNTTYPES.BRKR, Common.Enumerations.ACCOUNTTYPES.BROKER
                        ' Broker accounts are filtered by AC_TR_TYPE 'BRKR'. SetGrdCols lists no
                        ' broker types, so this result keeps the grid's default column layout.
                        qrStr = "SELECT CONCAT(`accountmaster`.AcName,' [' ,accountmaster.accode,']') AS PARTY, accountmaster.CityName AS PGRP_CITY,ACGRP.AcName AS PGRP,accountmaster.TrnasID AS P_ID,`accountmaster`.AcGrpID as PGRPID,TRIM(CONCAT(accountmaster.AcFlatNo,SPACE(1),accountmaster.AcStreetRd,SPACE(1),accountmaster.AcOthers,SPACE(1),UPPER(CAST(IFNULL(`statemaster`.StName,SPACE(1)) AS CHAR)))) AS PGRP_ADD,IFNULL(`companymaster`.CoName,currentcomp.CoName) AS P_COM,IFNULL(`companymaster`.TrnasID,currentcomp.TrnasID) AS P_CO_ID,TRIM(CONCAT(ACGRP.AcPhone,SPACE(1),ACGRP.mobile)) AS PGRP_PHONE,accountmaster.AcTERMS AS P_TERMS ,accountmaster.item AS P_ITEM,accountmaster.reference AS P_REF, IFNULL(transportermaster.TrnsName,SPACE(1)) AS P_TRANSPORT,IFNULL(transportermaster.TrnasID,0) AS P_TRNSP_ID,accountmaster.CityName AS P_CITY,accountmaster.Percentage as BRK_PERC,accountmaster.dhara,accountmaster.int_perc,accountmaster.pstatus as Status, currentcomp.CoName AS CURENT_COMP,currentcomp.TrnasID AS CURENT_COMP_ID,ifnull(BROK.AcName,space(1)) AS BROKER,ifnull(BROK.TrnasID,0) as BRKID,0 as p45bills,0 as p90bills,accountmaster.AcExiseNO AS GSTIN,accountmaster.AcPerson AS PERSON,ifnull(acgroupmaster.AcGpName,space(1)) as ACGROUP FROM `accountmaster` left join acgroupmaster on (accountmaster.actypegrpid = acgroupmaster.trnasid) LEFT JOIN `accountmaster` ACGRP ON (`accountmaster`.AcGrpID = ACGRP.TrnasID) LEFT JOIN `accountmaster` BROK ON (BROK.TrnasID=accountmaster.AcBrokerCode) LEFT OUTER JOIN `statemaster` ON (accountmaster.AcState = `statemaster`.TrnasID) LEFT OUTER JOIN `transportermaster` ON (transportermaster.TrnasID = `accountmaster`.TrnsprtrCode) LEFT JOIN `companymaster` ON (accountmaster.coid_agncy = `companymaster`.TrnasID) LEFT JOIN `companymaster` currentcomp ON (`currentcomp`.TrnasID=" & _COMPANYID & ") " &
                            "WHERE (`accountmaster`.AC_TR_TYPE LIKE 'BRKR') AND  " & wStr & " " & oStr & ";"
                    Case Common.Enumerations.ACCOUNTTYPES.PURCHASE, Common.Enumerations.ACCOUNTTYPES.SUPPLIER, Common.Enumerations.ACCOUNTTYPES.Suppliers
                        ' A _CustomerID of 0 lists every purchase account. Any other value lists
                        ' only accounts that appear on that customer's bills.
                        If _CustomerID = 0 Then
                            qrStr = "SELECT CONCAT(`accountmaster`.AcName,' [' ,accountmaster.accode,']') AS PARTY,TRIM(CONCAT(accountmaster.AcFlatNo,SPACE(1),accountmaster.AcStreetRd,SPACE(1),accountmaster.AcOthers,SPACE(1),UPPER(CAST(IFNULL(`statemaster`.StName,SPACE(1)) AS CHAR)))) AS PGRP_ADD,accountmaster.CityName AS PGRP_CITY,ACGRP.AcName AS PGRP,accountmaster.TrnasID AS P_ID,`accountmaster`.AcGrpID as PGRPID,IFNULL(`companymaster`.CoName,currentcomp.CoName) AS P_COM,IFNULL(`companymaster`.TrnasID,currentcomp.TrnasID) AS P_CO_ID,TRIM(CONCAT(ACGRP.AcPhone,SPACE(1),ACGRP.mobile)) AS PGRP_PHONE,accountmaster.AcTERMS AS P_TERMS ,accountmaster.item AS P_ITEM,accountmaster.reference AS P_REF, IFNULL(transportermaster.TrnsName,SPACE(1)) AS P_TRANSPORT,IFNULL(transportermaster.TrnasID,0) AS P_TRNSP_ID,accountmaster.CityName AS P_CITY,accountmaster.Percentage as BRK_PERC,accountmaster.dhara,accountmaster.int_perc,accountmaster.pstatus as Status,ifnull(BROK.AcName,space(1)) AS BROKER,ifnull(BROK.TrnasID,0) as BRKID,0 as p45bills,0 as p90bills,accountmaster.AcExiseNO AS GSTIN,accountmaster.AcPerson AS PERSON,ifnull(acgroupmaster.AcGpName,space(1)) as ACGROUP FROM `accountmaster` left join acgroupmaster on (accountmaster.actypegrpid = acgroupmaster.trnasid) LEFT JOIN `accountmaster` ACGRP ON (`accountmaster`.AcGrpID = ACGRP.TrnasID) LEFT JOIN `accountmaster` BROK ON (BROK.TrnasID=accountmaster.AcBrokerCode) LEFT JOIN `transportermaster` ON (transportermaster.TrnasID = `accountmaster`.TrnsprtrCode) LEFT JOIN `statemaster` ON (accountmaster.AcState = `statemaster`.TrnasID) LEFT JOIN `companymaster` ON (accountmaster.coid_agncy = `companymaster`.TrnasID) LEFT JOIN `companymaster` currentcomp ON (`currentcomp`.TrnasID=" & _COMPANYID & ") WHERE (`accountmaster`.AC_TR_TYPE LIKE 'PURC') AND  " & wStr & " group by accountmaster.TrnasID " & oStr & ";"
                        Else
                            ' By default the IN list holds just the one customer ID.
                            Dim custStr As String = _CustomerID
                            If _CustomerGroupWise Then
                                ' In group-wise mode, the returned string is placed verbatim
                                ' inside the IN (...) list below.
                                custStr = _COMNFUNC.GetPartyGroupIDs(_CustomerID, _CONN)
                            End If
                            ' Each qualifying bill yields one joined row, and the GROUP BY on
                            ' accountmaster.TrnasID collapses them to one row per account. In this
                            ' branch the transporter comes from the bill rather than from the
                            ' account.
                            qrStr = "SELECT CONCAT(`accountmaster`.AcName,' [' ,accountmaster.accode,']') AS PARTY,accountmaster.CityName AS PGRP_CITY, ACGRP.AcName AS PGRP,accountmaster.TrnasID AS P_ID,`accountmaster`.AcGrpID as PGRPID,TRIM(CONCAT(accountmaster.AcFlatNo,SPACE(1),accountmaster.AcStreetRd,SPACE(1),accountmaster.AcOthers,SPACE(1),UPPER(CAST(IFNULL(`statemaster`.StName,SPACE(1)) AS CHAR)))) AS PGRP_ADD,IFNULL(`companymaster`.CoName,currentcomp.CoName) AS P_COM,IFNULL(`companymaster`.TrnasID,currentcomp.TrnasID) AS P_CO_ID,TRIM(CONCAT(ACGRP.AcPhone,SPACE(1),ACGRP.mobile)) AS PGRP_PHONE,accountmaster.AcTERMS AS P_TERMS ,accountmaster.item AS P_ITEM,accountmaster.reference AS P_REF, IFNULL(transportermaster.TrnsName,SPACE(1)) AS P_TRANSPORT,IFNULL(transportermaster.TrnasID,0) AS P_TRNSP_ID,accountmaster.CityName AS P_CITY,accountmaster.Percentage as BRK_PERC,accountmaster.dhara,accountmaster.int_perc,accountmaster.pstatus as Status,ifnull(BROK.AcName,space(1)) AS BROKER,ifnull(BROK.TrnasID,0) as BRKID,0 as p45bills,0 as p90bills,accountmaster.AcExiseNO AS GSTIN,accountmaster.AcPerson AS PERSON,ifnull(acgroupmaster.AcGpName,space(1)) as ACGROUP " &
                                    "FROM `billmaster` LEFT JOIN `accountmaster` ON (billmaster.mnuAcTransID=accountmaster.TrnasID) " &
                                    "LEFT JOIN `accountmaster` ACGRP ON (`accountmaster`.AcGrpID = ACGRP.TrnasID) " &
                                    "LEFT JOIN `accountmaster` BROK ON (BROK.TrnasID=accountmaster.AcBrokerCode) " &
                                    "left join acgroupmaster on (accountmaster.actypegrpid = acgroupmaster.trnasid) LEFT JOIN `transportermaster` ON (transportermaster.TrnasID = billmaster.TranportrCode) LEFT JOIN `statemaster` ON (accountmaster.AcState = `statemaster`.TrnasID) LEFT JOIN `companymaster` ON (accountmaster.coid_agncy = `companymaster`.TrnasID) LEFT JOIN `companymaster` currentcomp ON (`currentcomp`.TrnasID=" & _COMPANYID & ") WHERE (billmaster.coid=" & _COMPANYID & ") and (billmaster.AcTrnasID in (" & custStr & ")) AND (billmaster.Upd='0') AND (billmaster.MenuType=10001) and (`accountmaster`.AC_TR_TYPE LIKE 'PURC') AND  " & wStr & " group by accountmaster.TrnasID " & oStr & ";"
                        End If
                End Select

                With flxLister
                    .Styles.Normal.Border.Color = Color.LightGray
                    ' Unbinding first and forcing Rows.Count to 1 leaves only the header row, so
                    ' old data never shows alongside a failed or empty search.
                    .DataSource = Nothing
                    .BeginUpdate()
                    Try
                    .Rows.Count = 1
                    ' With no fixed column, grid column 0 is the first query column. SetGrdCols
                    ' tests that column's name.
                    .Cols.Fixed = 0
                    Using adapter As New MySqlDataAdapter(qrStr, _CONN)
                        ' The appended "%" makes the search a prefix match. An empty box gives
                        ' "%", which matches every row whose searched expression is not NULL.
                        adapter.SelectCommand.Parameters.AddWithValue("@search", txtSearch.Text & "%")
                        adapter.Fill(dset)
                    End Using

                    .DataSource = dset.Tables(0)
                    ' Row 0 is the header, so row 1 is the first data row. Setting -1 clears the
                    ' selection, which SelectItem then rejects.
                    If dset.Tables(0).Rows.Count > 0 Then
                        btnOK.Enabled = True
                        .Row = 1
                        lblMessage.Text = "Total " & dset.Tables(0).Rows.Count.ToString & " item(s) found."
                    Else
                        btnOK.Enabled = False
                        .Row = -1
                        lblMessage.Text = "There is no item!"
                    End If

                    ' Layout runs after binding, because it depends on the column names the query
                    ' produced.
                    SetGrdCols()
                    Finally
                        ' This sits in an inner Finally so drawing resumes even when the fill or
                        ' binding throws.
                        .EndUpdate()
                    End Try
                End With
            End If
        Catch ex As Exception
            ' Any query or binding error is shown with the method name as a prefix. The error does
            ' not propagate.
            SearchText = 0
            XtraMessageBox.Show("[SearchText]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            dset.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Hides every column except PARTY, PGRP, PGRP_ADD and PGRP_CITY, colours sale-party rows by
    ''' bill age, and stretches the address column to fill the grid.
    ''' </summary>
    Private Sub SetGrdCols()
        Dim gWidth As Integer = 0
        Try
            ' A blank first column name means no table columns are bound, so there is nothing to
            ' lay out.
            If flxLister.Cols(0).Name.Trim.Length = 0 Then Exit Sub
            ' Broker types are not listed here, so their columns keep the grid defaults.
            Select Case _AccountTypes
                Case Common.Enumerations.ACCOUNTTYPES.PGRP, Common.Enumerations.ACCOUNTTYPES.PRTY, Common.Enumerations.ACCOUNTTYPES.PRTYBROKER, Common.Enumerations.ACCOUNTTYPES.PURCHASE, Common.Enumerations.ACCOUNTTYPES.ALL, Common.Enumerations.ACCOUNTTYPES.CUSTOMER, Common.Enumerations.ACCOUNTTYPES.Customers, Common.Enumerations.ACCOUNTTYPES.DebtorsAndCreditors, Common.Enumerations.ACCOUNTTYPES.SaleMen, Common.Enumerations.ACCOUNTTYPES.SALESMAN, Common.Enumerations.ACCOUNTTYPES.DEBTORS, Common.Enumerations.ACCOUNTTYPES.LEDGER, Common.Enumerations.ACCOUNTTYPES.SUPPLIER, Common.Enumerations.ACCOUNTTYPES.Suppliers
                    With flxLister
                        For Itr As Integer = 0 To .Cols.Count - 1
                            Select Case .Cols(Itr).Name.ToUpper
                                Case "PARTY"
                                    .Cols(Itr).Caption = "PARTY"
                                    .Cols(Itr).Width = 310
                                Case "PGRP"
                                    .Cols(Itr).Caption = "PARTY GROUP"
                                    .Cols(Itr).Width = 200
                                Case "PGRP_ADD"
                                    .Cols(Itr).Caption = "PARTY ADDRESS"
                                    .Cols(Itr).Width = 100
                                Case "PGRP_CITY"
                                    .Cols(Itr).Caption = "PARTY CITY"
                                    .Cols(Itr).Width = 120
                                Case Else
                                    .Cols(Itr).Visible = False
                            End Select
                        Next

                        ' Only PRTY is coloured, although the other sale-type queries also return
                        ' real counts. Red, for bills 90 days or older, takes precedence over
                        ' green, for 45 days or older.
                        If _AccountTypes = Common.Enumerations.ACCOUNTTYPES.PRTY Then
                            .BeginUpdate()
                            For Itr As Integer = 1 To .Rows.Count - 1
                                ' Val turns the count's display text into a number; text that is
                                ' not numeric reads as 0, which leaves the row uncoloured.
                                If Val(.GetDataDisplay(Itr, "P90BILLS")) > 0.0 Then
                                    .GetCellRange(Itr, 0, Itr, .Cols.Count - 1).StyleNew.ForeColor = Color.Red
                                ElseIf Val(.GetDataDisplay(Itr, "P45BILLS")) > 0.0 Then
                                    .GetCellRange(Itr, 0, Itr, .Cols.Count - 1).StyleNew.ForeColor = Color.Green
                                End If
                            Next
                            .EndUpdate()
                        End If

                        ' The widths of all visible columns except PGRP_ADD are totalled, so the
                        ' address column can take what remains.
                        For itr As Integer = 0 To .Cols.Count - 1
                            If .Cols(itr).Visible = True Then
                                If .Cols(itr).Name.ToUpper <> "PGRP_ADD" Then
                                    gWidth += .Cols(itr).Width
                                End If
                            End If
                        Next
                        ' For example, a 1000-wide grid with PARTY 310, PGRP 200 and PGRP_CITY 120
                        ' gives 630, so PGRP_ADD gets 1000 - 630 - 20 = 350. A narrow grid can
                        ' make this negative.
                        .Cols("PGRP_ADD").Width = .Width - gWidth - 20
                    End With
            End Select
        Catch ex As Exception
            XtraMessageBox.Show("[SetGrdCols]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Moving the caret to the end makes new typing extend the search text instead of replacing a
    ''' selection.
    ''' </summary>
    Private Sub txtSearch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearch.Enter
        txtSearch.SelectionStart = txtSearch.Text.Length
    End Sub

    ''' <summary>
    ''' Up and Down move the grid selection while focus stays in the box, so a user can type and
    ''' pick without leaving the keyboard. Enter goes through the same OK path as the grid.
    ''' </summary>
    Private Sub txtSearch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSearch.KeyDown
        If e.KeyCode = Keys.Up Then
            ' Row 1 is the lowest target, because row 0 is the header.
            If flxLister.Row > 1 Then
                With flxLister
                    .Row -= 1
                End With
            End If
            ' Marking the key handled stops the text box from also acting on the arrow.
            e.Handled = True
        ElseIf e.KeyCode = Keys.Down Then
            If flxLister.Row < flxLister.Rows.Count - 1 Then
                With flxLister
                    .Row += 1
                End With
            End If
            e.Handled = True
        ElseIf e.KeyCode = Keys.Enter Then
            btnOK.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Returns True only after a one-row copy of the selected grid row has been placed in _dTble.
    ''' </summary>
    Private Function SelectItem() As Boolean
        Dim nRow As Integer = flxLister.Row
        Dim tRow As DataRow
        Dim cnt As Integer = 0
        Dim prtyName As String = ""
        SelectItem = False
        Try
            ' A new, empty table is created on every call, so a rejected or failed selection never
            ' leaves the previous pick in _dTble.
            _dTble = New DataTable
            With flxLister
                If nRow > 0 Then
                    ' When GST prompting is on and the row's GSTIN is blank, xtraSetGST is opened
                    ' with the party name and P_ID before the row is copied.
                    If _ShowGSTUpdate Then
                        If .GetDataDisplay(nRow, "GSTIN").Trim.Length = 0 Then
                            cnt = .GetDataDisplay(nRow, "P_ID")
                            prtyName = .GetDataDisplay(nRow, "PARTY")
                            Dim xGstFrom As New xtraSetGST
                            xGstFrom.xShow(Me.MdiParent, prtyName, cnt, _CONN)
                        End If
                    End If

                    tRow = _dTble.NewRow
                    ' Every grid column, hidden ones included, becomes a column of the same name
                    ' and data type. Each value is the cell's display text.
                    For Itr As Integer = 0 To .Cols.Count - 1
                        _dTble.Columns.Add(.Cols(Itr).Name, .Cols(Itr).DataType)
                        tRow(.Cols(Itr).Name) = .GetDataDisplay(nRow, .Cols(Itr).Name)
                    Next
                    _dTble.Rows.Add(tRow)
                    SelectItem = True
                Else
                    XtraMessageBox.Show("There is no data row item selected!", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End With
        Catch ex As Exception
            ' A failure reports False, so btnOK_Click keeps the form open.
            SelectItem = False
            XtraMessageBox.Show("[SelectItem]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            tRow = Nothing
        End Try
    End Function

    Private Sub txtSearch_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearch.TextChanged
        ' Each keystroke reruns the full query.
        SearchText()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' The form closes only when a row was actually copied. A rejected or failed selection
        ' keeps the picker open.
        If SelectItem() Then Me.Close()
    End Sub

    Private Sub flx_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles flxLister.DoubleClick
        btnOK.PerformClick()
    End Sub

    Private Sub flx_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles flxLister.KeyPress
        ' Enter inside the grid behaves like the OK button, matching the double-click and the
        ' search box's Enter.
        If Asc(e.KeyChar) = Keys.Enter Then
            btnOK.PerformClick()
        End If
    End Sub

    Private Sub xtraLister_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Helper references are released on close. The errors caught here are deliberately
            ' ignored.
            _COMNFUNC = Nothing
            _Services = Nothing
            _Validator = Nothing
            _comndataserver = Nothing
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnBack_Click(sender As Object, e As EventArgs) Handles btnBack.Click
        ' Returns to the first tab page and puts focus back in the search box.
        Me.tabCtrl.SelectedTabPageIndex = 0
        Me.txtSearch.Focus()
    End Sub
End Class
