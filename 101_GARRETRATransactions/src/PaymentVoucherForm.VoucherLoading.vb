' Loads a saved voucher's transaction entries and totals its slip, voucher and TDS amounts for the
' payment voucher form. LoadVoucher fetches the rows through GetVhRecTransEntries and sends each
' one to SaveDTbleBills or SaveDTblePayment according to its TypeID. The queries share the form's
' conn connection. The slip total is filtered by the form's txt_Slip text, _coid and _mnuType.
' CalculateTotalTDS reads the already-filled flx_bills_entries grid, so it gives a useful total
' only after the bill rows are in place. The structures hold Integer fields named after grid
' columns.
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid

Partial Public Class PaymentVoucherForm
    Inherits System.Windows.Forms.Form


#Region "Voucher Loading"

    Private Sub LoadVoucher(ByVal rowid As Integer, ByVal slipid As Integer)
        Dim dt As New DataTable
        Try
            ' On a query error GetVhRecTransEntries returns an empty table, so the loop below does
            ' nothing and no rows are routed.
            dt = GetVhRecTransEntries(rowid, slipid, conn)

            Dim rw As DataRow

            For Each rw In dt.Rows
                ' TypeID decides the route: 0 goes to the bills table, -1 to payments with True,
                ' and any other value to payments with False.
                Dim acid As Double = Val(rw("TypeID"))

                If acid = 0 Then
                    SaveDTbleBills(rw)
                ElseIf acid = -1 Then
                    SaveDTblePayment(rw, True)
                Else
                    SaveDTblePayment(rw, False)
                End If
            Next

        Catch ex As Exception
            Exceptions(ex.Message, "LoadVoucher : Construction 1")
        Finally
            ' The table is disposed here, after every row has been handed on, whether or not the
            ' loop failed.
            dt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Get Voucher record
    ''' </summary>
    ''' <param name="rowid">RowId</param>
    ''' <param name="slipid">SlipId</param>
    ''' <param name="mysqlconn">Mysql connection object</param>
    Private Function GetVhRecTransEntries(ByVal rowid As Integer, ByVal slipid As Integer, ByVal mysqlconn As MySqlConnection) As DataTable
        Dim dt As New DataTable
        ' TOT_PAY_AMT is the bill's recorded paid amount without this entry's own CrAmount.
        ' BALANCE takes RG_AMT and that figure away from DrAmount. For example, DrAmount 1000,
        ' RG_AMT 50, RecPayAmount 600 and CrAmount 200 give TOT_PAY_AMT 400 and BALANCE 550. The
        ' LEFT JOIN keeps rows that have no add-less entry, and IFNULL turns their AL_AC_ID into
        ' 0. Rows come back in SrNo order.
        Dim qry As String = "SELECT billmaster.Bill AS BNO,billmaster.upd as UPD,accountmaster.AcName AS PARTY,billmaster.OTHERS AS TDS, recdtrn_trans.DrAmount AS BAMT, billmaster.NetAmount AS BAMT_1,billmaster.RG_AMT,(billmaster.RecPayAmount - recdtrn_trans.CrAmount) AS TOT_PAY_AMT, recdtrn_trans.CrAmount AS PAY_AMT,(recdtrn_trans.DrAmount - RG_AMT - (billmaster.RecPayAmount - recdtrn_trans.CrAmount)) AS BALANCE, recdtrn_trans.*,IFNULL(addless_master.`AcTrnasID`,0) as AL_AC_ID,billmaster.MenuType AS MENUTYPE,billmaster.EPTID AS EPTID FROM recdtrn_trans INNER JOIN billmaster ON (recdtrn_trans.BillID = billmaster.TrnasID) INNER JOIN accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID) LEFT JOIN `addless_master` ON (recdtrn_trans.`ALTransID` = addless_master.`TrnasID`) WHERE(recdtrn_trans.SlipID =@slipid AND oldslipno=@rowid) ORDER BY recdtrn_trans.SrNo;"
        Try
            Using da As New MySqlDataAdapter(qry, mysqlconn)
                da.SelectCommand.Parameters.AddWithValue("@slipid", slipid)
                da.SelectCommand.Parameters.AddWithValue("@rowid", rowid)
                da.Fill(dt)
            End Using
        Catch ex As Exception
            ' The error is reported rather than thrown, so callers always receive a table, which
            ' may be empty.
            Exceptions(ex.Message, "GetVhRecTransEntries")
        End Try

        Return dt
    End Function

#End Region
#Region "Calcualte Total TDS"
    Private Function GetSlipTotal() As Double
        Dim qry As String = ""
        Dim mydr As MySqlDataReader = Nothing
        Dim slipamt As Double = 0
        Try
            ' GROUP BY SlipNo yields at most one row. When no voucher matches the slip, company
            ' and menu type, no row is returned and the total stays 0.
            qry = "select ifnull(sum(Amount),0) as amt from recdtrn where (SlipNo=@slipno) and (CompanyID=@coid) and (mnuType=@mnutype) group by SlipNo;"
            Using Scmd As New MySqlCommand(qry, conn)
                Scmd.Parameters.AddWithValue("@slipno", txt_Slip.Text)
                Scmd.Parameters.AddWithValue("@coid", _coid)
                Scmd.Parameters.AddWithValue("@mnutype", _mnuType)
                ' The reader stays open on the shared connection until the Finally block closes
                ' it. The MySQL connector allows only one open reader per connection.
                mydr = Scmd.ExecuteReader
                While mydr.Read
                    ' Only one row is expected, so the loop simply keeps the last value read.
                    slipamt = mydr.GetDouble("amt")
                End While
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetSlipTotal")
        Finally
            If Not IsNothing(mydr) Then
                mydr.Close()
            End If
        End Try
        Return slipamt
    End Function

    Private Function GetVoucherAmt(ByVal vhid As Integer) As Double
        Dim qry As String = ""
        Dim mydr As MySqlDataReader = Nothing
        Dim vhamt As Double = 0
        Try
            ' Looks up a single voucher by its TrnasID. An unknown id returns no row, and the
            ' method then returns 0.
            qry = "select ifnull(Amount,0) as amt from recdtrn where (TrnasID=@vhid);"
            Using Scmd As New MySqlCommand(qry, conn)
                Scmd.Parameters.AddWithValue("@vhid", vhid)
                mydr = Scmd.ExecuteReader
                While mydr.Read
                    vhamt = mydr.GetDouble("amt")
                End While
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetVoucherAmt")
        Finally
            If Not IsNothing(mydr) Then
                mydr.Close()
            End If
        End Try
        Return vhamt
    End Function

    Private Sub CalculateTotalTDS()
        Dim TDS_sum As Double = 0
        Try
            With flx_bills_entries

                ' Starts at row 1, so row 0, the header row, is skipped. Val turns a blank or
                ' non-numeric cell into 0, so such cells add nothing.
                For k As Integer = 1 To .Rows.Count - 1
                    TDS_sum = TDS_sum + Val(.Item(k, fcolbills.tds))
                Next k
            End With
            ' For a Double, comparing with Nothing is the same as comparing with 0. A total of
            ' exactly zero therefore clears the label, while 12.5 plus 7.5 shows "Total TDS:
            ' 20.00".
            If TDS_sum <> Nothing Then
                lblTotalTDS.Text = "Total TDS: " + TDS_sum.ToString("0.00")
            Else
                lblTotalTDS.Text = ""
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "CalculateTotalTDS")
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Each Integer field names one column of the bill-entries layout, in the same way that
    ''' fcolbills.tds is used as a column index in CalculateTotalTDS.
    ''' </summary>
    Private Structure fchild
        Public srno As Integer
        Public bno As Integer
        Public party As Integer
        Public days As Integer
        Public oldrec As Integer
        Public rg As Integer
        Public dcnote As Integer
        Public tds As Integer
        Public bamt As Integer
        Public recamt As Integer
        Public bal As Integer
        Public chqbal As Integer
        Public trid As Integer
        Public rowid As Integer
        Public Billid As Integer
        Public partyid As Integer
        Public fullpaid As Integer
        Public menutype As Integer
        Public voucher As Integer
        Public eptid As Integer
        Public bill_AL_Post_JV As Integer
        Public tot_al As Integer
        Public pcs As Integer
        Public qty As Integer
        Public bcd As Integer
    End Structure

    ''' <summary>
    ''' Integer fields for the columns of a payment-entry layout, including the add-less settings
    ''' columns.
    ''' </summary>
    Private Structure fentry
        Public srno As Integer
        Public types As Integer
        Public remarks As Integer
        Public rate As Integer
        Public onamt As Integer
        Public amt As Integer
        Public bbal As Integer
        Public rowid As Integer
        Public Billid As Integer
        Public alid As Integer
        Public alacid As Integer
        Public alacpost As Integer
        Public alformula As Integer
        Public alcalwithbill As Integer
        Public alBehavior As Integer
        Public alout_kind As Integer
    End Structure

    ''' <summary>
    ''' Integer fields for the columns of a grid that lists earlier receipts and cheques.
    ''' </summary>
    Private Structure OldGridRow
        Public SrNo As Integer
        Public Vno As Integer
        Public Slip As Integer
        Public ChqNo As Integer
        Public BankName As Integer
        Public RcvdAmt As Integer
        Public rowid As Integer
        Public RcvdDate As Integer
        Public menutype As Integer
        Public coid As Integer
        Public current As Integer
        Public billid As Integer
    End Structure

    ''' <summary>
    ''' Integer fields for the master voucher columns, including slip, cheque and cheque-return
    ''' columns.
    ''' </summary>
    Private Structure fmastercol
        Public SrNo As Integer
        Public BillNo As Integer
        Public Party As Integer
        Public acalias As Integer
        Public dates As Integer
        Public chqno As Integer
        Public bank As Integer
        Public amt As Integer
        Public remarks As Integer
        Public partyid As Integer
        Public voucher As Integer
        Public trid As Integer
        Public rowid As Integer
        Public adjbill As Integer
        Public slipno As Integer
        Public oldVoucher As Integer
        Public user_remk As Integer
        Public autopost As Integer
        Public chqRetrn As Integer
        Public chqret_vhid As Integer
    End Structure

    ''' <summary>
    ''' Integer fields for a selectable bill list, with a SEL column for the selection state.
    ''' </summary>
    Private Structure frgcol
        Public SEL As Integer
        Public BID As Integer
        Public BDT As Integer
        Public VHNO As Integer
        Public BNO As Integer
        Public PARTY As Integer
        Public PARTYID As Integer
        Public AMOUNT As Integer
    End Structure

End Class
