Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports C1.Win.C1FlexGrid

''' <summary>
''' The members of comfunc that the sale return (049) calls: the company and year it was made for,
''' the voucher lock, the GST rules of an entry (item-wise rates, add/less types, the tax totals
''' of a saved bill and their split by HSN) and the sale bills that a return or note refers to.
''' </summary>
Partial Public Class comfunc

    Private _ofCompanyID As Integer
    Private _ofAcYear As String = ""
    Private _ofConn As MySqlConnection

    ''' <summary>A comfunc for one company and accounting year on the caller's connection.</summary>
    Public Sub New(ByVal CompanyID As Integer, ByVal AcYear As String, ByVal conn As MySqlConnection)
        _ofCompanyID = CompanyID
        _ofAcYear = AcYear
        _ofConn = conn
    End Sub

#Region "Sub lists"
    ''' <summary>
    ''' The entries of a sub list (the pieces of an item line typed as "10+12.5+11", also
    ''' separated by commas or spaces): each entry that reads as a number greater than zero.
    ''' </summary>
    Private Function SubListEntries(ByVal pList As String) As List(Of Double)
        Dim vals As New List(Of Double)
        For Each part As String In ("" & pList).Split(New Char() {"+"c, ","c, " "c}, StringSplitOptions.RemoveEmptyEntries)
            Dim v As Double = Val(part.Trim)
            If v > 0 Then vals.Add(v)
        Next
        Return vals
    End Function

    ''' <summary>The number of pieces of a sub list: one per entry.</summary>
    Public Function GetSubListPieces(ByVal pList As String, ByVal pMode As String, ByVal pCalculationMode As String) As Double
        Return SubListEntries(pList).Count
    End Function

    ''' <summary>
    ''' The quantity of a sub list: the sum of its entries, each rounded to a whole number first when
    ''' the calculation mode is ROUND.
    ''' </summary>
    Public Function GetSubListQty(ByVal pList As String, ByVal pMode As String, ByVal pCalculationMode As String) As Double
        Dim total As Double = 0
        For Each v As Double In SubListEntries(pList)
            total += If(("" & pCalculationMode).Trim.ToUpper = "ROUND", Math.Round(v, 0, MidpointRounding.AwayFromZero), v)
        Next
        Return Math.Round(total, 3)
    End Function
#End Region

#Region "Voucher lock"
    ''' <summary>
    ''' A voucher is locked once its e-invoice has been generated (billmaster.irn set), unless the
    ''' company's option to release that lock (CO_RELSE_EINV_LOCK) is on. With pShowMessage the user
    ''' is told why the voucher cannot be changed.
    ''' </summary>
    Public Function IsVoucherLocked(ByVal pBillID As Object, ByVal mySqlConn As MySqlConnection, ByVal pCompanyID As Integer, ByVal pAcYear As String, Optional ByVal pShowMessage As Boolean = False) As Boolean
        Try
            If Val("" & pBillID) <= 0 Then Return False
            Dim irn As String = ("" & GetScalar("select irn from billmaster where (trnasid=@p0) limit 1;", mySqlConn, CInt(Val("" & pBillID)))).Trim
            If irn.Length = 0 Then Return False
            Dim release As String = ""
            Try
                release = ("" & GetScalar("select CO_RELSE_EINV_LOCK from defaultsas.sasopt where (co_id=@p0) and (ac_year=@p1) limit 1;", mySqlConn, pCompanyID, If(pAcYear, ""))).Trim
            Catch
                release = ""
            End Try
            If Val(release) = 1 Then Return False
            If pShowMessage Then
                XtraMessageBox.Show("This voucher is locked: its e-invoice has been generated." & vbCrLf & "It cannot be changed or removed.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            Return True
        Catch ex As Exception
            ShowError("IsVoucherLocked", ex)
        End Try
        Return False
    End Function
#End Region

#Region "GST"

    ''' <summary>The index of pGrid's column named pName (case and outer spaces ignored), -1 when it has none.</summary>
    Private Shared Function GridColumnOf(ByVal pGrid As C1FlexGrid, ByVal pName As String) As Integer
        If pGrid Is Nothing Then Return -1
        For i As Integer = 0 To pGrid.Cols.Count - 1
            If ("" & pGrid.Cols(i).Name).Trim.ToUpper = pName.Trim.ToUpper Then Return i
        Next
        Return -1
    End Function

    ''' <summary>
    ''' The GST state code (statemaster.st_code) of the account's state, kept in accountmaster.acstate
    ''' by name or by the state's id; 0 when unknown.
    ''' </summary>
    Private Function GetAccountStateCode(ByVal pAccountID As Integer, ByVal mySqlConn As MySqlConnection) As Integer
        Return CInt(Val("" & GetScalar("select statemaster.st_code from accountmaster inner join statemaster on ((statemaster.stname=accountmaster.acstate) or (cast(statemaster.trnasid as char)=accountmaster.acstate)) where (accountmaster.trnasid=@p0) limit 1;", mySqlConn, pAccountID)))
    End Function

    ''' <summary>
    ''' Whether the party is in another state than the company: then IGST applies, else CGST and
    ''' SGST. A party or company whose state is unknown counts as in the same state.
    ''' </summary>
    Private Function IsInterState(ByVal pCompanyID As Integer, ByVal pAccountID As Integer, ByVal mySqlConn As MySqlConnection, Optional ByVal pCompanyState As Integer = 0) As Boolean
        Dim co As Integer = If(pCompanyState > 0, pCompanyState, CInt(Val(GetStateCode(pCompanyID, STATECODEENUM.COMPANY, mySqlConn))))
        Dim party As Integer = GetAccountStateCode(pAccountID, mySqlConn)
        Return co > 0 AndAlso party > 0 AndAlso co <> party
    End Function

    ''' <summary>The GST kind of an add/less behaviour: IGST, CGST, SGST, CESS or "" for none.</summary>
    Private Shared Function GSTKind(ByVal pBehavior As Object) As String
        Dim b As String = ("" & pBehavior).Trim.ToUpper
        If b.Contains("CESS") Then Return "CESS"
        If b.Contains("IGST") Then Return "IGST"
        If b.Contains("CGST") Then Return "CGST"
        If b.Contains("SGST") Then Return "SGST"
        Return ""
    End Function

    ''' <summary>The party's state code as saved with a bill (billmaster.state_id).</summary>
    Public Function GetPartyStateCodeForInvoiceSaving(ByVal pAccountID As Integer, ByVal pBillID As Integer, ByVal mySqlConn As MySqlConnection) As Integer
        Try
            Return GetAccountStateCode(pAccountID, mySqlConn)
        Catch ex As Exception
            ShowError("GetPartyStateCodeForInvoiceSaving", ex)
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Whether an add/less entry of that behaviour may be used for the party: IGST only for a
    ''' party of another state, CGST and SGST only for one of the company's state; every other
    ''' behaviour always.
    ''' </summary>
    Public Function ValidateGSTAddLessType(ByVal pBehavior As Object, ByVal pCompanyID As Integer, ByVal pAccountID As Integer, ByVal mySqlConn As MySqlConnection) As Boolean
        Try
            Select Case GSTKind(pBehavior)
                Case "IGST" : Return IsInterState(pCompanyID, pAccountID, mySqlConn)
                Case "CGST", "SGST" : Return Not IsInterState(pCompanyID, pAccountID, mySqlConn)
            End Select
            Return True
        Catch ex As Exception
            ShowError("ValidateGSTAddLessType", ex)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Checks the GST of an entry before it is saved: every GST add/less row must fit the party's
    ''' state (see ValidateGSTAddLessType) and no item line may carry IGST together with CGST or
    ''' SGST. Unless pSilent the first fault is shown (after pMessage when given).
    ''' </summary>
    Public Function ValidateGSTRates(ByVal pEntryGrid As C1FlexGrid, ByVal pAddLessGrid As C1FlexGrid, ByVal pCompanyID As Integer, ByVal pAccountID As Integer,
                                     ByVal mySqlConn As MySqlConnection, ByVal pMessage As String, ByVal pSilent As Boolean) As Boolean
        Dim fault As String = ""
        Try
            Dim behCol As Integer = GridColumnOf(pAddLessGrid, "Behavior")
            Dim descCol As Integer = GridColumnOf(pAddLessGrid, "Description")
            Dim amtCol As Integer = GridColumnOf(pAddLessGrid, "Amount")
            If behCol >= 0 Then
                For r As Integer = pAddLessGrid.Rows.Fixed To pAddLessGrid.Rows.Count - 1
                    If GSTKind(pAddLessGrid(r, behCol)).Length > 0 AndAlso (amtCol < 0 OrElse Val("" & pAddLessGrid(r, amtCol)) <> 0) Then
                        If Not ValidateGSTAddLessType(pAddLessGrid(r, behCol), pCompanyID, pAccountID, mySqlConn) Then
                            fault = "The add/less entry " & If(descCol >= 0, "" & pAddLessGrid(r, descCol), "" & pAddLessGrid(r, behCol)) & " does not fit the party's state."
                            Exit For
                        End If
                    End If
                Next
            End If
            If fault.Length = 0 Then
                Dim iCol As Integer = GridColumnOf(pEntryGrid, "IGST_RATE")
                Dim cCol As Integer = GridColumnOf(pEntryGrid, "CGST_RATE")
                Dim sCol As Integer = GridColumnOf(pEntryGrid, "SGST_RATE")
                If iCol >= 0 Then
                    For r As Integer = pEntryGrid.Rows.Fixed To pEntryGrid.Rows.Count - 1
                        Dim intra As Double = If(cCol >= 0, Val("" & pEntryGrid(r, cCol)), 0) + If(sCol >= 0, Val("" & pEntryGrid(r, sCol)), 0)
                        If Val("" & pEntryGrid(r, iCol)) > 0 AndAlso intra > 0 Then
                            fault = "Item line " & r & " has IGST together with CGST/SGST."
                            Exit For
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            ShowError("ValidateGSTRates", ex)
            Return False
        End Try
        If fault.Length = 0 Then Return True
        If Not pSilent Then
            XtraMessageBox.Show(If(("" & pMessage).Trim.Length > 0, pMessage & vbCrLf, "") & fault, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
        Return False
    End Function

    ''' <summary>The add/less entry (trnasid, actrnasid) of the company that posts a GST kind.</summary>
    Private Function GetGSTAddLessEntry(ByVal pKind As String, ByVal pCompanyID As Integer, ByVal mySqlConn As MySqlConnection) As Integer()
        Dim dt As DataTable = Nothing
        Using da As New MySqlDataAdapter("select trnasid,actrnasid,albehavior from addless_master where (companyid=@co or companyid=0) order by showorder,trnasid;", mySqlConn)
            da.SelectCommand.Parameters.AddWithValue("@co", pCompanyID)
            dt = New DataTable
            da.Fill(dt)
        End Using
        For Each r As DataRow In dt.Rows
            If GSTKind(r("albehavior")) = pKind Then Return New Integer() {CInt(Val("" & r("trnasid"))), CInt(Val("" & r("actrnasid")))}
        Next
        Return New Integer() {0, 0}
    End Function

    ''' <summary>
    ''' Item-wise GST of one entry line (when pItemwise): from the bill date 01/07/2017 on, the
    ''' item's GST slab (the line's GST_SGR, else itemmaster.gst_sgr, read as the percentage) is
    ''' charged as IGST for a party of another state or an export/SEZ invoice type, else half as
    ''' CGST and half as SGST, on the line's assessable value (ACC_VALUE, else Amount). The line's
    ''' rate, amount and add/less and account id columns of each kind are set where the grid has
    ''' them; before GST they are cleared.
    ''' </summary>
    Public Sub GSTItemwiseManage(ByVal pItemwise As Boolean, ByVal pBillDate As String, ByVal pGrid As C1FlexGrid, ByVal pRow As Integer, ByVal pCompanyID As Integer,
                                 ByVal pAccountID As Integer, ByVal mySqlConn As MySqlConnection, ByVal pItemCode As Integer, ByVal pInvoiceType As String, ByVal pStateCode As Integer)
        If Not pItemwise OrElse pRow < pGrid.Rows.Fixed OrElse pRow >= pGrid.Rows.Count Then Exit Sub
        Try
            Dim setCell = Sub(name As String, value As Object)
                              Dim c As Integer = GridColumnOf(pGrid, name)
                              If c >= 0 Then pGrid(pRow, c) = value
                          End Sub
            Dim getCell = Function(name As String) As String
                              Dim c As Integer = GridColumnOf(pGrid, name)
                              Return If(c >= 0, "" & pGrid(pRow, c), "")
                          End Function
            Dim billDate As Date
            Dim rate As Double = 0
            If Date.TryParse(pBillDate, billDate) AndAlso billDate >= New Date(2017, 7, 1) AndAlso pItemCode > 0 Then
                Dim slab As String = getCell("GST_SGR").Trim
                If slab.Length = 0 Then
                    slab = ("" & GetScalar("select gst_sgr from itemmaster where (trnasid=@p0) limit 1;", mySqlConn, pItemCode)).Trim
                    setCell("GST_SGR", slab)
                End If
                If getCell("HSNCODE").Trim.Length = 0 Then
                    setCell("HSNCODE", ("" & GetScalar("select hsncode from itemmaster where (trnasid=@p0) limit 1;", mySqlConn, pItemCode)).Trim)
                End If
                rate = Val(System.Text.RegularExpressions.Regex.Match(slab, "\d+(\.\d+)?").Value)
            End If
            Dim baseText As String = getCell("ACC_VALUE")
            Dim base As Double = If(GridColumnOf(pGrid, "ACC_VALUE") >= 0, Val(baseText), Val(getCell("Amount")))
            Dim inv As String = ("" & pInvoiceType).ToUpper
            Dim inter As Boolean = inv.Contains("EXPORT") OrElse inv.Contains("SEZ") OrElse IsInterState(pCompanyID, pAccountID, mySqlConn, pStateCode)
            Dim rates As New Dictionary(Of String, Double) From {{"IGST", 0}, {"CGST", 0}, {"SGST", 0}}
            If rate > 0 Then
                If inter Then
                    rates("IGST") = rate
                Else
                    rates("CGST") = rate / 2 : rates("SGST") = rate / 2
                End If
            End If
            For Each kind As String In rates.Keys
                Dim r As Double = rates(kind)
                setCell(kind & "_RATE", r)
                setCell(kind, Math.Round(base * r / 100, 2))
                Dim ids As Integer() = If(r > 0, GetGSTAddLessEntry(kind, pCompanyID, mySqlConn), New Integer() {0, 0})
                setCell(kind & "_ALID", ids(0))
                setCell(kind & "_ACID", ids(1))
            Next
        Catch ex As Exception
            ShowError("GSTItemwiseManage", ex)
        End Try
    End Sub

    ''' <summary>
    ''' The GST of an entry's item lines to post item-wise, one row per add/less entry and rate:
    ''' altransid and actransid (the line's *_ALID and *_ACID), rateamount (the rate), onamount (the
    ''' assessable values) and amount (the tax). Lines without a GST add/less entry are left out.
    ''' </summary>
    Public Function GetGSTAddLessData(ByVal pCompanyID As Integer, ByVal pBillID As Object, ByVal pEntryGrid As C1FlexGrid, ByVal mySqlConn As MySqlConnection,
                                      ByVal pBillDate As String, ByVal pItemwise As Boolean, ByVal pStateCode As Integer) As DataTable
        Dim dt As New DataTable
        dt.Columns.Add("altransid", GetType(Integer))
        dt.Columns.Add("actransid", GetType(Integer))
        dt.Columns.Add("rateamount", GetType(Double))
        dt.Columns.Add("onamount", GetType(Double))
        dt.Columns.Add("amount", GetType(Double))
        If Not pItemwise Then Return dt
        Try
            Dim baseCol As Integer = GridColumnOf(pEntryGrid, "ACC_VALUE")
            If baseCol < 0 Then baseCol = GridColumnOf(pEntryGrid, "Amount")
            For Each kind As String In New String() {"IGST", "CGST", "SGST", "GST_CESS"}
                Dim alCol As Integer = GridColumnOf(pEntryGrid, kind & "_ALID")
                Dim acCol As Integer = GridColumnOf(pEntryGrid, kind & "_ACID")
                Dim rtCol As Integer = GridColumnOf(pEntryGrid, kind & "_RATE")
                Dim amCol As Integer = GridColumnOf(pEntryGrid, kind)
                If alCol < 0 OrElse rtCol < 0 OrElse amCol < 0 Then Continue For
                For r As Integer = pEntryGrid.Rows.Fixed To pEntryGrid.Rows.Count - 1
                    Dim alID As Integer = CInt(Val("" & pEntryGrid(r, alCol)))
                    Dim rt As Double = Val("" & pEntryGrid(r, rtCol))
                    If alID <= 0 OrElse rt <= 0 Then Continue For
                    Dim acID As Integer = If(acCol >= 0, CInt(Val("" & pEntryGrid(r, acCol))), 0)
                    Dim found As DataRow() = dt.Select("altransid=" & alID & " and actransid=" & acID & " and rateamount=" & rt.ToString(Globalization.CultureInfo.InvariantCulture))
                    Dim row As DataRow
                    If found.Length > 0 Then
                        row = found(0)
                    Else
                        row = dt.NewRow : row("altransid") = alID : row("actransid") = acID : row("rateamount") = rt : row("onamount") = 0 : row("amount") = 0
                        dt.Rows.Add(row)
                    End If
                    row("onamount") = Math.Round(CDbl(row("onamount")) + If(baseCol >= 0, Val("" & pEntryGrid(r, baseCol)), 0), 2)
                    row("amount") = Math.Round(CDbl(row("amount")) + Val("" & pEntryGrid(r, amCol)), 2)
                Next
            Next
        Catch ex As Exception
            ShowError("GetGSTAddLessData", ex)
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' The bill's GST of each kind: the item lines' (btrans) plus the bill's GST add/less rows
    ''' (bill_add_less_trans), with the highest rate met; the taxable amount is the lines'
    ''' assessable values (their amounts where none is kept).
    ''' </summary>
    Private Function GetBillGSTTotals(ByVal pBillID As Integer, ByVal mySqlConn As MySqlConnection) As Dictionary(Of String, Double())
        Dim tot As New Dictionary(Of String, Double()) From {{"IGST", New Double() {0, 0}}, {"CGST", New Double() {0, 0}}, {"SGST", New Double() {0, 0}}, {"CESS", New Double() {0, 0}}, {"TAXABLE", New Double() {0, 0}}}
        Dim lines As New DataTable
        Using da As New MySqlDataAdapter("select igst_amt,igst_rate,cgst_amt,cgst_rate,sgst_amt,sgst_rate,gst_cess,gst_cess_rate,acc_value,amount from btrans where (billtransid=@b);", mySqlConn)
            da.SelectCommand.Parameters.AddWithValue("@b", pBillID)
            da.Fill(lines)
        End Using
        For Each r As DataRow In lines.Rows
            For Each k As String() In {New String() {"IGST", "igst_amt", "igst_rate"}, New String() {"CGST", "cgst_amt", "cgst_rate"}, New String() {"SGST", "sgst_amt", "sgst_rate"}, New String() {"CESS", "gst_cess", "gst_cess_rate"}}
                tot(k(0))(0) += Val("" & r(k(1)))
                tot(k(0))(1) = Math.Max(tot(k(0))(1), Val("" & r(k(2))))
            Next
            tot("TAXABLE")(0) += If(Val("" & r("acc_value")) <> 0, Val("" & r("acc_value")), Val("" & r("amount")))
        Next
        Dim als As New DataTable
        Using da As New MySqlDataAdapter("select behavior,rateamount,amount from bill_add_less_trans where (billtransid=@b);", mySqlConn)
            da.SelectCommand.Parameters.AddWithValue("@b", pBillID)
            da.Fill(als)
        End Using
        For Each r As DataRow In als.Rows
            Dim k As String = GSTKind(r("behavior"))
            If k.Length = 0 Then Continue For
            tot(k)(0) += Val("" & r("amount"))
            tot(k)(1) = Math.Max(tot(k)(1), Val("" & r("rateamount")))
        Next
        Return tot
    End Function

    ''' <summary>
    ''' Writes the bill's GST totals (see GetBillGSTTotals) into billmaster: igst/cgst/sgst amounts
    ''' and rates, gst_cess, taxble_amt, and rcm ("1" for reverse charge, else "0").
    ''' </summary>
    Public Sub UpdateTaxValuesInBillMaster(ByVal pBillID As Object, ByVal mySqlConn As MySqlConnection, ByVal pReverseCharge As Boolean)
        Try
            Dim id As Integer = CInt(Val("" & pBillID))
            If id <= 0 Then Exit Sub
            Dim t = GetBillGSTTotals(id, mySqlConn)
            Using cmd As New MySqlCommand("update billmaster set igst_amt=@ia,igst_rate=@ir,cgst_amt=@ca,cgst_rate=@cr,sgst_amt=@sa,sgst_rate=@sr,gst_cess=@gc,taxble_amt=@tx,rcm=@rcm where (trnasid=@id);", mySqlConn)
                cmd.Parameters.AddWithValue("@ia", Math.Round(t("IGST")(0), 2)) : cmd.Parameters.AddWithValue("@ir", t("IGST")(1))
                cmd.Parameters.AddWithValue("@ca", Math.Round(t("CGST")(0), 2)) : cmd.Parameters.AddWithValue("@cr", t("CGST")(1))
                cmd.Parameters.AddWithValue("@sa", Math.Round(t("SGST")(0), 2)) : cmd.Parameters.AddWithValue("@sr", t("SGST")(1))
                ' A bill that charges no GST keeps no taxable value: GSTR-1 lists it among the nil/exempt supplies.
                Dim taxed As Boolean = t("IGST")(0) + t("CGST")(0) + t("SGST")(0) + t("CESS")(0) <> 0
                cmd.Parameters.AddWithValue("@gc", Math.Round(t("CESS")(0), 2)) : cmd.Parameters.AddWithValue("@tx", If(taxed, Math.Round(t("TAXABLE")(0), 2), 0))
                cmd.Parameters.AddWithValue("@rcm", If(pReverseCharge, "1", "0")) : cmd.Parameters.AddWithValue("@id", id)
                cmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            ShowError("UpdateTaxValuesInBillMaster", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills each item line's HSN columns (acc_value_hsn and the *_hsn rates and amounts) of the
    ''' bill (only the lines of that HSN code when pHSN is given): GST charged on the whole bill
    ''' through add/less rows is shared out over the lines in proportion to their amounts, the last
    ''' line taking what rounding leaves, in place of the lines' own GST of that kind; a kind the
    ''' add/less rows do not charge keeps each line's own.
    ''' </summary>
    Public Sub SplitGSTAmountForHSN(ByVal pBillID As Object, ByVal pEntryGrid As C1FlexGrid, ByVal mySqlConn As MySqlConnection, ByVal pHSN As String)
        Try
            Dim id As Integer = CInt(Val("" & pBillID))
            If id <= 0 Then Exit Sub
            Dim lines As New DataTable
            ' A line without its own HSN code takes its item's (itemmaster.hsncode).
            Using da As New MySqlDataAdapter("select btrans.trnasid,if(btrans.hsncode='',ifnull(itemmaster.hsncode,''),btrans.hsncode) as hsncode,amount,acc_value,igst_amt,igst_rate,cgst_amt,cgst_rate,sgst_amt,sgst_rate,gst_cess,gst_cess_rate from btrans left join itemmaster on (itemmaster.trnasid=btrans.itemcode) where (btrans.billtransid=@b) order by btrans.trnasid;", mySqlConn)
                da.SelectCommand.Parameters.AddWithValue("@b", id)
                da.Fill(lines)
            End Using
            If ("" & pHSN).Trim.Length > 0 Then
                For Each r As DataRow In lines.Select()
                    If Not String.Equals(("" & r("hsncode")).Trim, pHSN.Trim, StringComparison.OrdinalIgnoreCase) Then lines.Rows.Remove(r)
                Next
            End If
            If lines.Rows.Count = 0 Then Exit Sub
            ' The bill-level GST of each kind (add/less rows) with its rate.
            Dim billGST As New Dictionary(Of String, Double()) From {{"IGST", New Double() {0, 0}}, {"CGST", New Double() {0, 0}}, {"SGST", New Double() {0, 0}}, {"CESS", New Double() {0, 0}}}
            Using da As New MySqlDataAdapter("select behavior,rateamount,amount from bill_add_less_trans where (billtransid=@b);", mySqlConn)
                da.SelectCommand.Parameters.AddWithValue("@b", id)
                Dim als As New DataTable
                da.Fill(als)
                For Each r As DataRow In als.Rows
                    Dim k As String = GSTKind(r("behavior"))
                    If k.Length = 0 Then Continue For
                    billGST(k)(0) += Val("" & r("amount"))
                    billGST(k)(1) = Math.Max(billGST(k)(1), Val("" & r("rateamount")))
                Next
            End Using
            Dim totalAmt As Double = 0
            For Each r As DataRow In lines.Rows : totalAmt += Val("" & r("amount")) : Next
            Dim given As New Dictionary(Of String, Double) From {{"IGST", 0}, {"CGST", 0}, {"SGST", 0}, {"CESS", 0}}
            For i As Integer = 0 To lines.Rows.Count - 1
                Dim r As DataRow = lines.Rows(i)
                Dim last As Boolean = (i = lines.Rows.Count - 1)
                Dim share As Double = If(totalAmt <> 0, Val("" & r("amount")) / totalAmt, 0)
                Dim vals As New Dictionary(Of String, Double())
                For Each k As String() In {New String() {"IGST", "igst_amt", "igst_rate"}, New String() {"CGST", "cgst_amt", "cgst_rate"}, New String() {"SGST", "sgst_amt", "sgst_rate"}, New String() {"CESS", "gst_cess", "gst_cess_rate"}}
                    Dim amt As Double = Val("" & r(k(1))), rt As Double = Val("" & r(k(2)))
                    If billGST(k(0))(0) <> 0 Then
                        Dim part As Double = If(last, Math.Round(billGST(k(0))(0) - given(k(0)), 2), Math.Round(billGST(k(0))(0) * share, 2))
                        given(k(0)) += part
                        amt = part
                        If rt = 0 Then rt = billGST(k(0))(1)
                    End If
                    vals(k(0)) = New Double() {Math.Round(amt, 2), rt}
                Next
                Dim accValue As Double = If(Val("" & r("acc_value")) <> 0, Val("" & r("acc_value")), Val("" & r("amount")))
                ' The line keeps its taxable value (acc_value) and HSN code as the GST returns read them.
                Using cmd As New MySqlCommand("update btrans set acc_value=@av,hsncode=@hsn,acc_value_hsn=@av,igst_amt_hsn=@ia,igst_rate_hsn=@ir,cgst_amt_hsn=@ca,cgst_rate_hsn=@cr,sgst_amt_hsn=@sa,sgst_rate_hsn=@sr,gst_cess_hsn=@ga,gst_cess_rate_hsn=@gr where (trnasid=@id);", mySqlConn)
                    cmd.Parameters.AddWithValue("@av", Math.Round(accValue, 2))
                    cmd.Parameters.AddWithValue("@hsn", ("" & r("hsncode")).Trim)
                    cmd.Parameters.AddWithValue("@ia", vals("IGST")(0)) : cmd.Parameters.AddWithValue("@ir", vals("IGST")(1))
                    cmd.Parameters.AddWithValue("@ca", vals("CGST")(0)) : cmd.Parameters.AddWithValue("@cr", vals("CGST")(1))
                    cmd.Parameters.AddWithValue("@sa", vals("SGST")(0)) : cmd.Parameters.AddWithValue("@sr", vals("SGST")(1))
                    cmd.Parameters.AddWithValue("@ga", vals("CESS")(0)) : cmd.Parameters.AddWithValue("@gr", vals("CESS")(1))
                    cmd.Parameters.AddWithValue("@id", r("trnasid"))
                    cmd.ExecuteNonQuery()
                End Using
            Next
        Catch ex As Exception
            ShowError("SplitGSTAmountForHSN", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the GST slab used on each entry line (GST_SGR) in the item master for items that have
    ''' none yet, or for all the lines' items when pOverwrite.
    ''' </summary>
    Public Sub UpdateGSTRateInProductMaster(ByVal pEntryGrid As C1FlexGrid, ByVal mySqlConn As MySqlConnection, ByVal pOverwrite As Boolean)
        Try
            Dim itemCol As Integer = GridColumnOf(pEntryGrid, "ItemCode")
            Dim slabCol As Integer = GridColumnOf(pEntryGrid, "GST_SGR")
            If itemCol < 0 OrElse slabCol < 0 Then Exit Sub
            For r As Integer = pEntryGrid.Rows.Fixed To pEntryGrid.Rows.Count - 1
                Dim item As Integer = CInt(Val("" & pEntryGrid(r, itemCol)))
                Dim slab As String = ("" & pEntryGrid(r, slabCol)).Trim
                If item <= 0 OrElse slab.Length = 0 Then Continue For
                Using cmd As New MySqlCommand("update itemmaster set gst_sgr=@s where (trnasid=@i)" & If(pOverwrite, "", " and (ifnull(gst_sgr,'')='')") & ";", mySqlConn)
                    cmd.Parameters.AddWithValue("@s", slab)
                    cmd.Parameters.AddWithValue("@i", item)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        Catch ex As Exception
            ShowError("UpdateGSTRateInProductMaster", ex)
        End Try
    End Sub

    ''' <summary>
    ''' The account that reverse-charge GST is posted to: the account of the company's first
    ''' add/less entry whose behaviour names RCM (reverse charge); 0 when there is none.
    ''' </summary>
    Public Function GetReverseChargeAccountID(ByVal mySqlConn As MySqlConnection) As Integer
        Try
            Dim dt As New DataTable
            Using da As New MySqlDataAdapter("select actrnasid,albehavior,aldescptn from addless_master order by showorder,trnasid;", mySqlConn)
                da.Fill(dt)
            End Using
            For Each r As DataRow In dt.Rows
                Dim b As String = ("" & r("albehavior") & " " & r("aldescptn")).ToUpper
                If (b.Contains("RCM") OrElse b.Contains("REVERSE")) AndAlso Val("" & r("actrnasid")) > 0 Then Return CInt(Val("" & r("actrnasid")))
            Next
        Catch ex As Exception
            ShowError("GetReverseChargeAccountID", ex)
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' The amount to post to the party in one line for an item-wise GST bill: pAmount (the bill
    ''' before tax) plus the GST saved with the bill's lines, when that GST is not already in it.
    ''' </summary>
    Public Function GetPostingAmountForSinglePosting(ByVal pAmount As Double, ByVal pBillID As Integer, ByVal mySqlConn As MySqlConnection) As Double
        Try
            Dim gst As Double = Val("" & GetScalar("select ifnull(sum(igst_amt+cgst_amt+sgst_amt+gst_cess),0) from btrans where (billtransid=@p0);", mySqlConn, pBillID))
            Dim net As Double = Val("" & GetScalar("select netamount from billmaster where (trnasid=@p0) limit 1;", mySqlConn, pBillID))
            If net > 0 AndAlso Math.Abs(net - pAmount) < 0.01 Then Return pAmount
            Return Math.Round(pAmount + gst, 2)
        Catch ex As Exception
            ShowError("GetPostingAmountForSinglePosting", ex)
        End Try
        Return pAmount
    End Function
#End Region

#Region "Returns and notes"
    ''' <summary>
    ''' Records on a return or note (pBillID) the sale/purchase bills it refers to, as the note
    ''' write-off does: their numbers (rg_billno), their ids (rgbillids) and the amount returned
    ''' against them (rg_amt). No bills given clears them.
    ''' </summary>
    Public Sub ManageReturnAndNotes(ByVal pBillIDs As Object, ByVal pBillNos As String, ByVal pBillID As Object, ByVal pDate As String, ByVal pMenuType As Integer,
                                    ByVal pNetAmount As Double, ByVal mySqlConn As MySqlConnection, ByVal pParent As Form, ByVal pCompanyID As Integer)
        Try
            Dim id As Integer = CInt(Val("" & pBillID))
            If id <= 0 Then Exit Sub
            Dim ids As String = ("" & pBillIDs).Trim
            Using cmd As New MySqlCommand("update billmaster set rg_billno=@no,rgbillids=@ids,rg_amt=@amt where (trnasid=@id);", mySqlConn)
                cmd.Parameters.AddWithValue("@no", If(ids.Length > 0, ("" & pBillNos).Trim, ""))
                cmd.Parameters.AddWithValue("@ids", ids)
                cmd.Parameters.AddWithValue("@amt", If(ids.Length > 0, Math.Round(pNetAmount, 2), 0))
                cmd.Parameters.AddWithValue("@id", id)
                cmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            ShowError("ManageReturnAndNotes", ex)
        End Try
    End Sub
#End Region

#Region "Orders"
    ''' <summary>
    ''' Whether the party (pIsParty) or broker is blocked (accountmaster.locked "1" or "YES"); the
    ''' user is told so. An account id of 0 is never blocked.
    ''' </summary>
    Public Function IsBlockedParty(ByVal pAccountID As Integer, ByVal pIsParty As Boolean, ByVal mySqlConn As MySqlConnection) As Boolean
        Try
            If pAccountID <= 0 Then Return False
            Dim dt As New DataTable
            Using da As New MySqlDataAdapter("select acname,locked from accountmaster where (trnasid=@id) limit 1;", mySqlConn)
                da.SelectCommand.Parameters.AddWithValue("@id", pAccountID)
                da.Fill(dt)
            End Using
            If dt.Rows.Count = 0 Then Return False
            Dim locked As String = ("" & dt.Rows(0)("locked")).Trim.ToUpper
            If locked <> "1" AndAlso locked <> "YES" Then Return False
            XtraMessageBox.Show("The " & If(pIsParty, "party", "broker") & " " & ("" & dt.Rows(0)("acname")).Trim & " is blocked." & vbCrLf & "No entry can be made for it.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return True
        Catch ex As Exception
            ShowError("IsBlockedParty", ex)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Whether pAmount would take the party past its credit limit (accountmaster.aclimit; none when
    ''' 0 or empty): what its sale bills (menus 201 to 299) other than pBillID still owe (net amount
    ''' less the amount received) plus pAmount. When exceeded the user is told so (unless pSilent).
    ''' </summary>
    Public Function IsCreditLimitExceeded(ByVal pParent As Form, ByVal pAccountID As Integer, ByVal pUserID As Integer, ByVal mySqlConn As MySqlConnection,
                                          ByVal pAmount As Double, ByVal pSilent As Boolean, ByVal pBillID As Integer, ByVal pMenuType As Integer) As Boolean
        Try
            If pAccountID <= 0 Then Return False
            Dim limit As Double = Val("" & GetScalar("select aclimit from accountmaster where (trnasid=@p0) limit 1;", mySqlConn, pAccountID))
            If limit <= 0 Then Return False
            Dim owed As Double = Val("" & GetScalar("select ifnull(sum(netamount-recpayamount),0) from billmaster where (actrnasid=@p0) and (menutype between 201 and 299) and (trnasid<>@p1);", mySqlConn, pAccountID, pBillID))
            If owed + pAmount <= limit Then Return False
            If Not pSilent Then
                XtraMessageBox.Show(pParent, "The party's credit limit of " & Format(limit, "0.00") & " is exceeded:" & vbCrLf & "outstanding " & Format(owed, "0.00") & " and this entry " & Format(pAmount, "0.00") & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            Return True
        Catch ex As Exception
            ShowError("IsCreditLimitExceeded", ex)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' The menus whose design stock a sale order checks: one row of PARANT (the stock menus, "+"
    ''' separated), CHILD (the menus paired with them) and LIMIT (the stock limit), kept in
    ''' defaultsas.sysparam as DSGN_PARANT, DSGN_CHILD and DSGN_LIMIT; empty and 0 when not set.
    ''' </summary>
    Public Function GetDesignReportChildMenutypes(ByVal mySqlConn As MySqlConnection) As DataTable
        Dim dt As New DataTable
        dt.Columns.Add("PARANT", GetType(String))
        dt.Columns.Add("CHILD", GetType(String))
        dt.Columns.Add("LIMIT", GetType(Integer))
        Dim parant As String = "", child As String = "", limit As Integer = 0
        Try
            parant = GetSysParam("DSGN_PARANT", mySqlConn)
            child = GetSysParam("DSGN_CHILD", mySqlConn)
            limit = CInt(Val(GetSysParam("DSGN_LIMIT", mySqlConn)))
        Catch ex As Exception
            ShowError("GetDesignReportChildMenutypes", ex)
        End Try
        dt.Rows.Add(parant, child, limit)
        Return dt
    End Function

    ''' <summary>
    ''' The sale order's check of the party's old bills (when pCheck): True when a bill of the party
    ''' is still unpaid after more days than the party is allowed (accountmaster.acdays, 90 when not
    ''' set); pDays is set to those days.
    ''' </summary>
    Public Function IsBillPendingDaysOverDays(ByVal pCheck As Boolean, ByVal pAccountID As Integer, ByVal mySqlConn As MySqlConnection, ByVal pCompanyID As Integer,
                                              ByVal pAcYear As String, ByRef pDays As Integer, ByVal pBillID As Integer) As Boolean
        If Not pCheck OrElse pAccountID <= 0 Then Return False
        Try
            pDays = CInt(Val("" & GetScalar("select acdays from accountmaster where (trnasid=@p0) limit 1;", mySqlConn, pAccountID)))
            If pDays <= 0 Then pDays = 90
        Catch ex As Exception
            ShowError("IsBillPendingDaysOverDays", ex)
            Return False
        End Try
        Return IsBillPendingDaysOverDays(pAccountID, mySqlConn, pDays, True)
    End Function
#End Region

End Class
