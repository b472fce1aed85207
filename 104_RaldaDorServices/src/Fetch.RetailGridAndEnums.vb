' Looks up retail purchase lots and item-master rows in MySQL, checks whether a voucher was
' derived from an outward challan, styles C1FlexGrid controls, and declares the integer enums the
' class uses. Each lookup builds one of several SELECT strings, binds the user's code or name as a
' parameter, fills a new DataTable through a MySqlDataAdapter on the caller's connection, and
' returns that table. On failure the lookup passes the message to Exceptions and returns the table
' as it stands, which may be empty. GetRetailPurchaseData calls GetBarcodeReadingColumn first for
' dotted codes, and SetFlexGridAppearance walks the control tree, handing each grid to
' SetAppearance.
Imports System.Data.OleDb
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient
Imports GARRETRA.Core.SASystem
Imports GARRETRA.Validator.Interface

Imports GARRETRA.Validator.Interface.ParamTypes
Imports GARRETRA.Validator.Interface.SqlType
Imports DevExpress.XtraEditors
Imports System.Net.Mail
Imports RaldaDor.Master
Imports System.Runtime.InteropServices
Imports System.Windows.Forms


Partial Public Class Fetch
    Inherits ObjectDisposeClass

#Region "RETAIL"
#Region "GST RETAIL"
    ''' <summary>
    ''' The form of pCode picks the match: a dot matches the column chosen by
    ''' GetBarcodeReadingColumn, a plus matches RECUNIQ with plus signs removed, and anything else
    ''' matches ubar. A code holding both a dot and a plus takes the dot branch with its plus kept.
    ''' BALANCE is the lot's QTY minus the summed QTY of rows whose UID is the lot's TRNASID in menu
    ''' types 601–699, 201–299 and 701–799 for pCompanyid. For example, 10 − 2 − 5 − 1 gives 2, and
    ''' a lot with no such rows keeps its full QTY because IFNULL turns missing joins into 0.
    ''' </summary>
    Public Function GetRetailPurchaseData(pCode As String, pCompanyid As Integer, mysqlconn As MySqlConnection) As DataTable
        Dim Qry = ""
        Dim DTItem As New DataTable
        Dim Column As String = ""
        ' Holds the value bound to @code; only the plus branch changes it.
        Dim CodeValue As String = pCode
        Try
            If pCode.Contains(".") Then
                ' Column is concatenated into the SQL, not bound. GetBarcodeReadingColumn can
                ' return only "TRNASID" or "STDBARCD".
                Column = GetBarcodeReadingColumn(pCode, mysqlconn)
                ' Only the three summing subqueries filter on pCompanyid, and CCD exposes the
                ' lot's own COMPANYID so the caller can see which company a row belongs to.
                Qry = "SELECT 1 AS QTY,(IFNULL(PURCHASE.`QTY`,0) - IFNULL(P_RETURN.`QTY`,0)-IFNULL(SALES.`QTY`,0)-IFNULL(S_RETURN.`QTY`,0)) AS BALANCE,PURCHASE.COMPANYID AS CCD,IFNULL(ITEMMASTER.GST_SGR,0) AS GST_SGR,PURCHASE.*,ACCOUNTMASTER.ACNAME AS PARTY,ACCOUNTMASTER.TRNASID AS PARTYID,upper(ifnull(subitemgrp.GPNAME,'')) as GPNAME FROM btrans PURCHASE LEFT JOIN ITEMMASTER ON (ITEMMASTER.TRNASID=PURCHASE.ITEMCODE) LEFT JOIN subitemgrp ON (ITEMMASTER.subgrpid=subitemgrp.TrnasID) LEFT JOIN BILLMASTER ON (PURCHASE.BILLTRANSID=BILLMASTER.TRNASID) LEFT JOIN ACCOUNTMASTER ON (BILLMASTER.ACTRNASID=ACCOUNTMASTER.TRNASID) LEFT JOIN (SELECT SUM(btrans.`QTY`) AS QTY,IFNULL(btrans.`UID`,SPACE(1)) AS UID FROM btrans " &
                    " WHERE (btrans.`MENU_TYPE` BETWEEN 601 AND 699) AND (btrans.`COMPANYID`=" & pCompanyid & ") GROUP BY btrans.`UID`) P_RETURN ON (P_RETURN.UID=PURCHASE.`TRNASID`) LEFT JOIN " &
                    " (SELECT SUM(btrans.`QTY`) AS QTY,IFNULL(btrans.`UID`,SPACE(1)) AS UID FROM btrans " &
                    " WHERE (btrans.`MENU_TYPE` BETWEEN 701 AND 799) AND (btrans.`COMPANYID`=" & pCompanyid & ") GROUP BY btrans.`UID`) S_RETURN ON (S_RETURN.UID=PURCHASE.`TRNASID`) LEFT JOIN " &
                    " (SELECT SUM(btrans.`QTY`) AS QTY,IFNULL(btrans.`UID`,SPACE(1)) AS UID FROM btrans" &
                " WHERE (btrans.`MENU_TYPE` BETWEEN 201 AND 299) AND (btrans.`COMPANYID`=" & pCompanyid & ") GROUP BY btrans.`UID`) SALES ON (SALES.UID=PURCHASE.`TRNASID`)" &
                    " WHERE (PURCHASE." & Column & "=@code) " &
                " AND (PURCHASE.`MENU_TYPE` BETWEEN -100 AND 199) GROUP BY PURCHASE.`TRNASID`;"

            ElseIf pCode.Contains("+") Then
                ' Every plus sign is removed, so "+1234" and "12+34" both bind as "1234".
                CodeValue = pCode.Replace("+", "")
                Qry = "SELECT 1 AS QTY,(IFNULL(PURCHASE.`QTY`,0) - IFNULL(P_RETURN.`QTY`,0)-IFNULL(SALES.`QTY`,0)-IFNULL(S_RETURN.`QTY`,0)) AS BALANCE,PURCHASE.COMPANYID AS CCD,IFNULL(ITEMMASTER.GST_SGR,0) AS GST_SGR,PURCHASE.*,ACCOUNTMASTER.ACNAME AS PARTY,ACCOUNTMASTER.TRNASID AS PARTYID,upper(ifnull(subitemgrp.GPNAME,'')) as GPNAME FROM btrans PURCHASE LEFT JOIN ITEMMASTER ON (ITEMMASTER.TRNASID=PURCHASE.ITEMCODE) LEFT JOIN subitemgrp ON (ITEMMASTER.subgrpid=subitemgrp.TrnasID) LEFT JOIN BILLMASTER ON (PURCHASE.BILLTRANSID=BILLMASTER.TRNASID) LEFT JOIN ACCOUNTMASTER ON (BILLMASTER.ACTRNASID=ACCOUNTMASTER.TRNASID) LEFT JOIN (SELECT SUM(btrans.`QTY`) AS QTY,IFNULL(btrans.`UID`,SPACE(1)) AS UID FROM btrans " &
                    " WHERE (btrans.`MENU_TYPE` BETWEEN 601 AND 699) AND (btrans.`COMPANYID`=" & pCompanyid & ") GROUP BY btrans.`UID`) P_RETURN ON (P_RETURN.UID=PURCHASE.`TRNASID`) LEFT JOIN " &
                    " (SELECT SUM(btrans.`QTY`) AS QTY,IFNULL(btrans.`UID`,SPACE(1)) AS UID FROM btrans " &
                    " WHERE (btrans.`MENU_TYPE` BETWEEN 701 AND 799) AND (btrans.`COMPANYID`=" & pCompanyid & ") GROUP BY btrans.`UID`) S_RETURN ON (S_RETURN.UID=PURCHASE.`TRNASID`) LEFT JOIN " &
                    " (SELECT SUM(btrans.`QTY`) AS QTY,IFNULL(btrans.`UID`,SPACE(1)) AS UID FROM btrans" &
                " WHERE (btrans.`MENU_TYPE` BETWEEN 201 AND 299) AND (btrans.`COMPANYID`=" & pCompanyid & ") GROUP BY btrans.`UID`) SALES ON (SALES.UID=PURCHASE.`TRNASID`)" &
                    " WHERE (PURCHASE.`RECUNIQ`=@code)" &
                " AND (PURCHASE.`MENU_TYPE` BETWEEN -100 AND 199) GROUP BY PURCHASE.`TRNASID`;"
            Else
                ' Unlike the other two branches, this one has no MENU_TYPE range on PURCHASE.
                Qry = "SELECT 1 AS QTY,(IFNULL(PURCHASE.`QTY`,0) - IFNULL(P_RETURN.`QTY`,0)-IFNULL(SALES.`QTY`,0)-IFNULL(S_RETURN.`QTY`,0)) AS BALANCE,PURCHASE.COMPANYID AS CCD,IFNULL(ITEMMASTER.GST_SGR,0) AS GST_SGR,PURCHASE.*,ACCOUNTMASTER.ACNAME AS PARTY,ACCOUNTMASTER.TRNASID AS PARTYID,upper(ifnull(subitemgrp.GPNAME,'')) as GPNAME FROM btrans PURCHASE LEFT JOIN ITEMMASTER ON (ITEMMASTER.TRNASID=PURCHASE.ITEMCODE) LEFT JOIN subitemgrp ON (ITEMMASTER.subgrpid=subitemgrp.TrnasID) LEFT JOIN BILLMASTER ON (PURCHASE.BILLTRANSID=BILLMASTER.TRNASID) LEFT JOIN ACCOUNTMASTER ON (BILLMASTER.ACTRNASID=ACCOUNTMASTER.TRNASID) LEFT JOIN (SELECT SUM(btrans.`QTY`) AS QTY,IFNULL(btrans.`UID`,SPACE(1)) AS UID FROM btrans " &
                    " WHERE (btrans.`MENU_TYPE` BETWEEN 601 AND 699) AND (btrans.`COMPANYID`=" & pCompanyid & ") GROUP BY btrans.`UID`) P_RETURN ON (P_RETURN.UID=PURCHASE.`TRNASID`) LEFT JOIN " &
                    " (SELECT SUM(btrans.`QTY`) AS QTY,IFNULL(btrans.`UID`,SPACE(1)) AS UID FROM btrans " &
                    " WHERE (btrans.`MENU_TYPE` BETWEEN 701 AND 799) AND (btrans.`COMPANYID`=" & pCompanyid & ") GROUP BY btrans.`UID`) S_RETURN ON (S_RETURN.UID=PURCHASE.`TRNASID`) LEFT JOIN " &
                    " (SELECT SUM(btrans.`QTY`) AS QTY,IFNULL(btrans.`UID`,SPACE(1)) AS UID FROM btrans" &
                " WHERE (btrans.`MENU_TYPE` BETWEEN 201 AND 299) AND (btrans.`COMPANYID`=" & pCompanyid & ") GROUP BY btrans.`UID`) SALES ON (SALES.UID=PURCHASE.`TRNASID`)" &
                    " WHERE PURCHASE.`ubar`=@code GROUP BY PURCHASE.`TRNASID`;"
            End If

            ' Fill opens the connection if it is closed and returns it to that state afterwards.
            ' The adapter is disposed when the block ends.
            Using DA As New MySqlDataAdapter(Qry, mysqlconn)
                DA.SelectCommand.Parameters.AddWithValue("@code", CodeValue)
                DA.Fill(DTItem)
            End Using
        Catch ex As Exception
            ' DTItem is still returned after a failure, so callers must check Rows.Count and not
            ' assume a row exists.
            Exceptions(ex.Message, "GetRetailPurchaseData")
        End Try
        Return DTItem
    End Function
    ''' <summary>
    ''' Returns "STDBARCD" when any btrans row has the barcode as its standard barcode, and
    ''' "TRNASID" when none does or the query fails. The value is placed directly into
    ''' GetRetailPurchaseData's WHERE clause.
    ''' </summary>
    Private Function GetBarcodeReadingColumn(barcode As String, mysqlconn As MySqlConnection) As String
        Dim Column As String = "TRNASID"
        Dim DTBar As New DataTable
        Dim Qry As String = ""
        Try
            ' The barcode is concatenated into the query, so it is passed through
            ' MySqlHelper.EscapeString before it goes into the quoted literal.
            Qry = "select * from btrans where (stdbarcd='" & MySqlHelper.EscapeString(barcode) & "');"
            DTBar = ExecuteQuery(Qry, mysqlconn).Tables(0)
            If DTBar.Rows.Count > 0 Then Column = "STDBARCD"
        Catch ex As Exception
            Exceptions(ex.Message, "GetBarcodeReadingColumn")
        Finally
            ' DTBar is disposed on both the success path and the error path. Only the column name
            ' leaves this method.
            If Not IsNothing(DTBar) Then DTBar.Dispose()
        End Try
        Return Column
    End Function
    ''' <summary>
    ''' Returns at most one row per matching item, because the query groups by itemmaster.TRNASID.
    ''' With pPickWholeSaleRate set, RATE is ITEMSALERATE. Otherwise RATE is RETAIL_RATE unless that
    ''' is 0: RETAIL_RATE 0 and ITEMSALERATE 120 gives 120, while RETAIL_RATE 95 gives 95.
    ''' PUR_BAL_MTRS is SUM(PQTY) − SUM(SQTY) over this company's btrans rows for the item.
    ''' </summary>
    Public Function GetRetailItemDataOnCode(pCode As String, pCompanyid As Integer, mysqlconn As MySqlConnection, pPickWholeSaleRate As Boolean) As DataTable
        Dim Qry = ""
        Dim DTItem As New DataTable
        Try
            If pPickWholeSaleRate Then
                ' The company filter sits in the LEFT JOIN's ON clause, not in WHERE, so an item
                ' with no btrans rows is still returned, with PUR_BAL_MTRS 0.
                Qry = "SELECT 1 AS QTY,IFNULL(subitemgrp.TRNASID,0) AS ITM_SUB_GRP,itemmaster.ITEMNAME AS DESC1,itemmaster.ITEMDESC AS DESC2,itemmaster.ITEMSALERATE AS RATE,itemmaster.CUT,itemmaster.PER,itemmaster.ITCODE,itemmaster.TRNASID AS ITEMCODE,itemmaster.PACK,itemmaster.BATCHNO,itemmaster.HSNCODE,itemmaster.ITEMVATPER AS VATPERCENTAGE,itemmaster.COMPANYID as CCD,itemmaster.GPNAME as GRPNAME,itemmaster.IMAGE as GRPNAME,itemmaster.*,(IFNULL(SUM(btrans.PQTY),0)-IFNULL(SUM(btrans.SQTY),0)) as PUR_BAL_MTRS FROM itemmaster LEFT JOIN subitemgrp ON (itemmaster.SUBGRPID=subitemgrp.TrnasID) LEFT JOIN btrans ON (itemmaster.`TRNASID`=btrans.`ITEMCODE` AND btrans.`COMPANYID`=" & pCompanyid & ")" &
                    " WHERE (itemmaster.ITCODE=@code) GROUP BY itemmaster.`TRNASID`;"
            Else
                Qry = "SELECT 1 AS QTY,IFNULL(subitemgrp.TRNASID,0) AS ITM_SUB_GRP,itemmaster.ITEMNAME AS DESC1,itemmaster.ITEMDESC AS DESC2,(CASE WHEN itemmaster.RETAIL_RATE<>0 THEN itemmaster.RETAIL_RATE ELSE itemmaster.ITEMSALERATE END) AS RATE,itemmaster.CUT,itemmaster.PER,itemmaster.ITCODE,itemmaster.TRNASID AS ITEMCODE,itemmaster.PACK,itemmaster.BATCHNO,itemmaster.HSNCODE,itemmaster.ITEMVATPER AS VATPERCENTAGE,itemmaster.COMPANYID as CCD,itemmaster.GPNAME as GRPNAME,itemmaster.*,(IFNULL(SUM(btrans.`PQTY`),0)-IFNULL(SUM(btrans.`SQTY`),0)) as PUR_BAL_MTRS FROM itemmaster LEFT JOIN subitemgrp ON (itemmaster.SUBGRPID=subitemgrp.TrnasID) LEFT JOIN btrans ON (itemmaster.`TRNASID`=btrans.`ITEMCODE` AND btrans.`COMPANYID`=" & pCompanyid & ")" &
                    " WHERE (itemmaster.ITCODE=@code) GROUP BY itemmaster.`TRNASID`;"
            End If

            Using DA As New MySqlDataAdapter(Qry, mysqlconn)
                DA.SelectCommand.Parameters.AddWithValue("@code", pCode)
                DA.Fill(DTItem)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetRetailItemDataOnCode")
        End Try
        Return DTItem
    End Function
    ''' <summary>
    ''' Works like GetRetailItemDataOnCode but matches ITEMNAME. Neither branch adds the
    ''' VATPERCENTAGE or GRPNAME aliases, so callers get those values only under their itemmaster.*
    ''' column names.
    ''' </summary>
    Public Function GetRetailItemDataOnItem(pItemName As String, pCompanyid As Integer, mysqlconn As MySqlConnection, pPickWholeSaleRate As Boolean) As DataTable
        Dim Qry = ""
        Dim DTItem As New DataTable
        Try
            If pPickWholeSaleRate Then
                ' Groups by DESC1, which is the item name, so several items sharing the name
                ' collapse into a single row and their btrans sums merge.
                Qry = "SELECT 1 AS QTY,IFNULL(subitemgrp.TRNASID,0) AS ITM_SUB_GRP,itemmaster.ITEMNAME AS DESC1,itemmaster.ITEMDESC AS DESC2,itemmaster.ITEMSALERATE AS RATE,itemmaster.CUT,itemmaster.PER,itemmaster.ITCODE,itemmaster.TRNASID AS ITEMCODE,itemmaster.PACK,itemmaster.BATCHNO,itemmaster.HSNCODE,itemmaster.COMPANYID as CCD,itemmaster.*,(IFNULL(SUM(btrans.`PQTY`),0)-IFNULL(SUM(btrans.`SQTY`),0)) as PUR_BAL_MTRS FROM itemmaster LEFT JOIN subitemgrp ON (itemmaster.SUBGRPID=subitemgrp.TrnasID) LEFT JOIN btrans ON (itemmaster.`TRNASID`=btrans.`ITEMCODE` AND btrans.`COMPANYID`=" & pCompanyid & ")" &
                    " WHERE (itemmaster.ITEMNAME=@name) GROUP BY DESC1;"
            Else
                ' Groups by TRNASID, so items sharing a name come back as separate rows.
                Qry = "SELECT 1 AS QTY,IFNULL(subitemgrp.TRNASID,0) AS ITM_SUB_GRP,itemmaster.ITEMNAME AS DESC1,itemmaster.ITEMDESC AS DESC2,(CASE WHEN itemmaster.RETAIL_RATE<>0 THEN itemmaster.RETAIL_RATE ELSE itemmaster.ITEMSALERATE END) AS RATE,itemmaster.CUT,itemmaster.PER,itemmaster.ITCODE,itemmaster.TRNASID AS ITEMCODE,itemmaster.PACK,itemmaster.BATCHNO,itemmaster.HSNCODE,itemmaster.COMPANYID as CCD,itemmaster.*,(IFNULL(SUM(btrans.`PQTY`),0)-IFNULL(SUM(btrans.`SQTY`),0)) as PUR_BAL_MTRS FROM itemmaster LEFT JOIN subitemgrp ON (itemmaster.SUBGRPID=subitemgrp.TrnasID) LEFT JOIN btrans ON (itemmaster.`TRNASID`=btrans.`ITEMCODE` AND btrans.`COMPANYID`=" & pCompanyid & ")" &
                    " WHERE (itemmaster.ITEMNAME=@name) GROUP BY itemmaster.`TRNASID`;"
            End If


            Using DA As New MySqlDataAdapter(Qry, mysqlconn)
                DA.SelectCommand.Parameters.AddWithValue("@name", pItemName)
                DA.Fill(DTItem)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetRetailItemDataOnItem")
        End Try
        Return DTItem
    End Function

#End Region

    ''' <summary>
    ''' Looks for a billmaster row whose SlipVoucher is parantvhid and puts its id in existedvhid.
    ''' The result depends on removing. If a row is found while removing, an error box is shown and
    ''' the result is True, meaning the removal is blocked. If a row is found while saving, the user
    ''' is asked, and the result is True only on Yes. If no row is found, the result is False when
    ''' removing and True otherwise. After an exception, Yes keeps its value at that point, which
    ''' starts as True.
    ''' </summary>
    Public Function CheckTransferVhExisted(parantvhid As Integer, ByRef existedvhid As Integer, mysqlconn As MySql.Data.MySqlClient.MySqlConnection, removing As Boolean) As Boolean
        Dim Yes As Boolean = True
        Dim DT As New DataTable
        Dim Qry As String = ""
        Dim MsgTxt As String = ""
        Try
            ' Reset first, so a ByRef caller sees 0 if the lookup throws before assigning.
            existedvhid = 0
            existedvhid = EntryExist("billmaster", "SlipVoucher=" & parantvhid, mysqlconn, False)
            If existedvhid > 0 Then
                ' EMOD labels menu types 201–299 as 'A Sale Bill' and every other menu type as 'An
                ' Inward Challan'. MENUNAME falls back to 'MENU NOT FOUND' when menumaster has no
                ' match.
                Qry = "SELECT companymaster.CoName AS COM,billmaster.VoucherNo AS VHNO,IFNULL(menumaster.MenuDesc,'MENU NOT FOUND') AS MENUNAME,billmaster.Bill AS BILL,billmaster.BillDate AS BDT,billmaster.MenuType AS MENU,(CASE WHEN billmaster.MenuType BETWEEN 201 AND 299 THEN 'A Sale Bill' ELSE 'An Inward Challan' END) AS EMOD FROM billmaster INNER JOIN companymaster ON (billmaster.CoID = companymaster.TrnasID) LEFT JOIN menumaster ON (billmaster.MenuType = menumaster.`MenuType`) WHERE(billmaster.TrnasID = " & existedvhid & ");"
                DT = ExecuteQuery(Qry, mysqlconn).Tables(0)
                ' Rows(0) assumes the query found the bill. The INNER JOIN to companymaster drops
                ' it when its company row is missing, and the resulting error lands in the Catch.
                MsgTxt = DT.Rows(0)("EMOD").ToString.ToUpper & " found that is made from this outward challan " & vbCrLf
                ' Mid keeps the first ten characters of the bill date's text form, and that form
                ' follows the current culture.
                MsgTxt &= "in company " & DT.Rows(0)("COM").ToString & ", Menu : " & DT.Rows(0)("MENUNAME").ToString & ", Voucher No." & DT.Rows(0)("VHNO").ToString & ", dated " & Mid(DT.Rows(0)("BDT").ToString, 1, 10) & "."
                If removing Then
                    XtraMessageBox.Show(MsgTxt & vbCrLf & "You can't delete this Voucher." & vbCrLf & "If you want to remove, remove above mentioned voucher first.", My.Application.Info.Title & "- Removal Blocked", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ' Here True tells the caller not to delete.
                    Yes = True
                Else
                    If XtraMessageBox.Show(MsgTxt & vbCrLf & "Do you want to overwrite it?", My.Application.Info.Title & "- Confirm Overwrite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                        Yes = True
                    Else
                        Yes = False
                    End If
                End If
            Else
                If removing Then
                    Yes = False
                Else
                    Yes = True
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[CheckTransferVhExisted]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' Runs on every path, including after a message box or an exception.
            DT.Dispose()
        End Try
        Return Yes
    End Function
#End Region

#Region "C1 FLEXGRID EXTRA"
    ''' <summary>
    ''' Recurses through ctrlContainer.Controls and styles every C1FlexGrid it meets. It then
    ''' descends into any control with children, including the grids themselves. cell_back_color is
    ''' ByRef all the way down, so the caller receives the read-only colour only if at least one
    ''' grid was styled; otherwise it keeps the value passed in.
    ''' </summary>
    Public Sub SetFlexGridAppearance(ctrlContainer As Control, Optional ByRef cell_back_color As Color = Nothing, Optional ByVal FixedRowHeight As Int32 = 0, Optional ByVal FixedRowTextAlign As C1.Win.C1FlexGrid.TextAlignEnum = TextAlignEnum.CenterCenter, Optional ByVal Corporate As Boolean = False)
        Try
            For Each ctl As Control In ctrlContainer.Controls
                If TypeOf ctl Is C1FlexGrid Then
                    SetAppearance(DirectCast(ctl, C1FlexGrid), cell_back_color, FixedRowHeight, FixedRowTextAlign, Corporate)
                End If
                If ctl.HasChildren Then
                    SetFlexGridAppearance(ctl, cell_back_color, FixedRowHeight, FixedRowTextAlign, Corporate)
                End If
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "SetFlxGridAppearance")
        End Try
    End Sub
    ''' <summary>
    ''' Resets the grid's visual style before switching to Custom, so the style values set below are
    ''' not overridden by a built-in theme. The Corporate flag chooses 8 pt Segoe UI over 9.75 pt
    ''' Segoe UI Semibold for the grid, fixed and normal fonts alike.
    ''' </summary>
    Private Sub SetAppearance(grid As C1FlexGrid, ByRef cell_readonly_back_color As Color, Optional ByVal FixedRowHeight As Int32 = 0, Optional ByVal FixedRowTextAlign As C1.Win.C1FlexGrid.TextAlignEnum = TextAlignEnum.CenterCenter, Optional ByVal Corporate As Boolean = False)
        Try
            With grid
                .ResetVisualStyle()
                .VisualStyle = VisualStyle.Custom
                If Corporate Then
                    .Font = New Font("Segoe UI", 8, FontStyle.Regular, GraphicsUnit.Point)
                Else
                    .Font = New Font("Segoe UI Semibold", 9.75, FontStyle.Regular, GraphicsUnit.Point)
                End If
                .FocusRect = FocusRectEnum.Solid
                .BorderStyle = Util.BaseControls.BorderStyleEnum.FixedSingle
                .Styles.Fixed.WordWrap = True
                ' A height of 0 or less leaves the header row's height unchanged.
                If FixedRowHeight > 0 Then .Rows(0).Height = FixedRowHeight
                ' Grid names are compared in lower case, so "FLX_PL" and "flx_pl" get the same
                ' header colours.
                Select Case grid.Name.ToLower
                    ' This grid always gets right-aligned headers and ignores FixedRowTextAlign.
                    Case "flx_tot_ledger"
                        .Styles.Fixed.BackColor = Color.MediumSlateBlue
                        .Styles.Fixed.ForeColor = Color.White
                        .Styles.Fixed.TextAlign = TextAlignEnum.RightCenter
                    Case "flx_trd", "flx_pl", "flx_bs", "flxtrbal"
                        .Styles.Fixed.BackColor = Color.White
                        .Styles.Fixed.ForeColor = Color.Black
                        .Styles.Fixed.TextAlign = FixedRowTextAlign
                    Case Else
                        .Styles.Fixed.BackColor = Color.DimGray
                        .Styles.Fixed.ForeColor = Color.White
                        .Styles.Fixed.TextAlign = FixedRowTextAlign
                End Select
                If Corporate Then
                    .Styles.Fixed.Font = New Font("Segoe UI", 8, FontStyle.Bold, GraphicsUnit.Point)
                    .Styles.Normal.Font = New Font("Segoe UI", 8, FontStyle.Regular, GraphicsUnit.Point)
                Else
                    .Styles.Fixed.Font = New Font("Segoe UI Semibold", 9.75, FontStyle.Bold, GraphicsUnit.Point)
                    .Styles.Normal.Font = New Font("Segoe UI Semibold", 9.75, FontStyle.Regular, GraphicsUnit.Point)
                End If

                .Styles.Fixed.Border.Direction = BorderDirEnum.Both
                .Styles.Fixed.Border.Color = Color.LightGray
                .Styles.Normal.WordWrap = True
                .Styles.Normal.Border.Direction = BorderDirEnum.Both
                .Styles.Normal.ImageAlign = ImageAlignEnum.LeftCenter
                .Styles.Normal.Border.Color = Color.FromArgb(129, 137, 152)
                .Styles.Normal.BackColor = Color.White
                .Styles.Normal.ForeColor = Color.Black
                .Styles.Highlight.BackColor = Color.Gray
                .Styles.Highlight.ForeColor = Color.White
                .Styles.EmptyArea.BackColor = Color.White
            End With
            ' Set only after all the styling succeeds; if any step throws, the caller's colour is
            ' left unchanged.
            cell_readonly_back_color = System.Drawing.Color.FromArgb(206, 206, 206)
        Catch ex As Exception
            Exceptions(ex.Message, "SetAppearance")
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Company scope, numbered 0 to 2 from the current company outward.
    ''' </summary>
    Public Enum ACSHOWTYPES As Integer
        THISCOMPANY = 0
        ALLCOMPANIES = 1
        ALLBUTTHISCOMPANY = 2
    End Enum
    ''' <summary>
    ''' Uses the same numbers as TransactionNature, 1 to 3, so values convert between the two by
    ''' number.
    ''' </summary>
    Public Enum BillOf As Integer
        Purchase = 1
        Sales = 2
        All = 3
    End Enum
    Public Enum BillTypeEnum As Integer
        Receipt = 1
        Payment = 2
    End Enum
    ''' <summary>
    ''' Shares 1 and 2 with BillTypes, which adds All at 0 and the return and agency types at 3 and
    ''' 4.
    ''' </summary>
    Public Enum BillTypeEnums As Integer
        PurchaseBill = 1
        SaleBill = 2
    End Enum
    Public Enum BillTypes As Integer
        All = 0
        PurchaseBill = 1
        SaleBill = 2
        SalesReturn = 3
        AgencyPurchase = 4
    End Enum
    ''' <summary>
    ''' Numbered differently from PendingListEnum: Whole is 0 here but 1 there, so a cast between
    ''' the two changes meaning.
    ''' </summary>
    Public Enum LedgerAGEnum As Integer
        WholeEnum = 0
        TalliedEnum = 1
        PendingEnum = 2
    End Enum
    Public Enum MSG_TYPE As Integer
        EMAIL = 0
        SMS = 1
    End Enum
    Public Enum MenuForEnum As Integer
        Transactions = 0
        Inventories = 1
    End Enum
    Public Enum ParentMenuEnum As Integer
        EnumPurchases = 0
        EnumSales = 1
        EnumMill = 2
        EnumHandwork = 3
        EnumOutward = 4
        EnumInward = 5
        EnumProduction = 6
        EnumConsumption = 7
        EnumTransfer = 8
    End Enum
    Public Enum PendingListEnum As Integer
        Pening = 0
        Whole = 1
        Tallied = 2
    End Enum
    ''' <summary>
    ''' BANK shares the value 2 with SaleBill, so turning 2 back into text may give either name.
    ''' </summary>
    Public Enum RemoveWhat As Integer
        PurchaseBill = 1
        SaleBill = 2
        PaymentEntry = 3
        ReceiptEntry = 4
        JournalEntry = 5
        ReceiptAddLessEntry = 6
        PaymentAddLessEntry = 7
        PurchaseReturnEntry = 8
        SaleReturnEntry = 9
        ' The general outward's (069) name for the ledger postings of its bill.
        BANK = SaleBill
    End Enum
    ''' <summary>
    ''' BILL and GARRETRA share values 1 and 2 with the first two members, while All is 9 and Items
    ''' is 10.
    ''' </summary>
    Public Enum RemoveWhatFromBill As Integer
        QualityItems_bill = 1
        AddLessDescriptions = 2
        TakaEntries = 3
        BillSub = 4
        AL_ITEM_DEC = 5
        QualityItems_challan = 6
        receiptAddLessDescriptions = 7
        PackingTransctions = 8
        All = 9
        Items = 10
        ' The general outward's (069) names: the bill's item rows and its add/less rows.
        BILL = QualityItems_bill
        GARRETRA = AddLessDescriptions
    End Enum
    ''' <summary>
    ''' Zero-based, with mill outward and inward at 4 and 5, after the plain outward and inward at 2
    ''' and 3.
    ''' </summary>
    Public Enum TakaOf As Integer
        Weaver = 0
        Purchase = 1
        Outward = 2
        Inward = 3
        Outward_Mill = 4
        Inward_Mill = 5
    End Enum
    ''' <summary>
    ''' Inward is 0 and Outward is 1 here, while ParentMenuEnum numbers them 5 and 4, so the two
    ''' cannot be cast into each other.
    ''' </summary>
    Public Enum TransTypeEnum As Integer
        EnumInward = 0
        EnumOutward = 1
    End Enum
    Public Enum TransactionNature As Integer
        Purchase = 1
        Sales = 2
        AllAccounts = 3
    End Enum
    ''' <summary>
    ''' Same numbering as BillTypeEnum, with receipts at 1 and payments at 2.
    ''' </summary>
    Public Enum TransactionType As Integer
        Receipts = 1
        Payments = 2
    End Enum

End Class
