' Loads a saved payment voucher's transaction entries from MySQL and reads slip and voucher
' totals. LoadVoucher gets the entries from GetVhRecTransEntries and sends each row, by its
' TypeID, to the bill handler or the payment handler. The structures declare only Integer fields
' named after columns. All queries run on the form's shared connection conn, and ExecuteReader
' needs it already open. On failure, errors go to Exceptions and the functions return an empty
' table or 0.
Imports MySql.Data.MySqlClient

Partial Public Class paymentnftc
    Inherits System.Windows.Forms.Form

#Region "USED STRUCTURE"

    ''' <summary>
    ''' Every field is an Integer and stays 0 until assigned.
    ''' </summary>
    Private Structure fmastercol
        Dim SrNo, BillNo, Party, acalias, dates, chqno, bank, amt, remarks, partyid, voucher, trid, rowid, adjbill, slipno As Integer
        Dim oldVoucher As Integer
        Dim user_remk As Integer
        Dim autopost As Integer
        Dim chqRetrn As Integer
        Dim chqret_vhid As Integer
        Dim txntype As Integer
        Dim instdate As Integer
    End Structure

    Private Structure fchild
        Dim srno, bno, party, days, oldrec, rg, dcnote, tds, bamt, recamt, bal, chqbal, trid, rowid, Billid, partyid, fullpaid, menutype, voucher, eptid, bill_AL_Post_JV, tot_al As Integer
        Dim pcs As Integer
        Dim qty As Integer
        Dim bcd As Integer
    End Structure
    Private Structure fentry
        Dim srno, types, remarks, rate, onamt, amt, bbal, rowid, Billid, alid, alacid, alacpost, alformula, alcalwithbill, alBehavior As Integer
        Dim alout_kind As Integer
    End Structure

    Private Structure OldReceiptColumns
        Dim SrNo, Vno, Slip, ChqNo, BankName, RcvdAmt, rowid, RcvdDate, menutype, coid, current, billid As Integer
    End Structure

    Private Structure frgcol
        Dim SEL, BID, BDT, VHNO, BNO, PARTY, PARTYID, AMOUNT As Integer
    End Structure
#End Region

#Region "Voucher Data Load without Child Grid"
    Private Sub LoadVoucher(ByVal rowid As Integer, ByVal slipid As Integer)

        Dim dtblbillentries As New DataTable
        ' Double because Val returns Double; the checks against 0 and -1 compare exact whole
        ' values.
        Dim intWhich As Double

        Try
            ''get payment data for slip, receipt they differ theerfore slip no remove from query and newly reading transno
            dtblbillentries = GetVhRecTransEntries(rowid, slipid, conn)

            For Each rws As DataRow In dtblbillentries.Rows
                ' Val of non-numeric text gives 0, so such a row takes the bill path.
                intWhich = Val(rws("TypeID"))
                ' TypeID 0 goes to SaveDTbleBills, -1 goes to SaveDTblePayment with True, and any
                ' other value goes to it with False.
                If intWhich = 0 Then
                    SaveDTbleBills(rws)
                ElseIf intWhich = -1 Then
                    SaveDTblePayment(rws, True)
                Else
                    SaveDTblePayment(rws, False)
                End If
            Next

        Catch ex As Exception
            Exceptions(ex.Message, "LoadVoucher : Construction 1")
        Finally
            ' Runs after an error too, so the table is always disposed.
            dtblbillentries.Dispose()
        End Try

    End Sub
#End Region


#Region "Functions to loop thorugh each ROW"

#Region "Routines for Reading From Transactions Entries"

    ''' <summary>
    ''' Joins each entry to its bill and party account. The left join to addless_master keeps
    ''' entries that have no add/less link, with AL_AC_ID set to 0. BALANCE is DrAmount minus RG_AMT
    ''' minus what other entries paid. For example, DrAmount 1000, RG_AMT 50, RecPayAmount 600 and
    ''' CrAmount 200 give TOT_PAY_AMT 400 and BALANCE 550.
    ''' </summary>
    Private Function GetVhRecTransEntries(ByVal rowid As Integer, ByVal slipid As Integer, ByVal mysqlconn As MySqlConnection) As DataTable

        Dim tmptable As New DataTable

        Dim str As String = "" _
        & "SELECT billmaster.Bill AS BNO,billmaster.upd as UPD,accountmaster.AcName AS PARTY," _
        & "billmaster.OTHERS AS TDS, recdtrn_trans.DrAmount AS BAMT, " _
        & "billmaster.NetAmount AS BAMT_1,billmaster.RG_AMT,(billmaster.RecPayAmount - recdtrn_trans.CrAmount) " _
        & "AS TOT_PAY_AMT, recdtrn_trans.CrAmount AS PAY_AMT,(recdtrn_trans.DrAmount - RG_AMT - " _
        & "(billmaster.RecPayAmount - recdtrn_trans.CrAmount)) AS BALANCE, recdtrn_trans.*," _
        & "IFNULL(addless_master.`AcTrnasID`,0) as AL_AC_ID,billmaster.MenuType AS MENUTYPE,billmaster.EPTID AS EPTID " _
        & "FROM recdtrn_trans " _
        & "INNER JOIN billmaster ON (recdtrn_trans.BillID = billmaster.TrnasID) " _
        & "INNER JOIN accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID) " _
        & "LEFT JOIN `addless_master` ON (recdtrn_trans.`ALTransID` = addless_master.`TrnasID`) " _
        & "WHERE(recdtrn_trans.SlipID =" & slipid & " AND oldslipno=" & rowid & ") " _
        & "ORDER BY recdtrn_trans.SrNo;"

        Try
            Using mySQLA As New MySqlDataAdapter(str, mysqlconn)
                mySQLA.Fill(tmptable)
            End Using
        Catch ex As Exception
            ' On failure it returns the table as filled so far, often empty, and LoadVoucher then
            ' loops over no rows.
            Exceptions(ex.Message, "GetVhRecTransEntries")
        End Try

        Return tmptable
    End Function

    ''' <summary>
    ''' Sums Amount for the slip number in txt_Slip, limited to the current company and menu type.
    ''' Grouping by SlipNo gives at most one row. When no row matches, the loop never runs and 0 is
    ''' returned.
    ''' </summary>
    Private Function GetSlipTotal() As Double
        Dim str As String = ""
        Dim tmpdbr As MySqlDataReader = Nothing
        Dim TAmount As Double = 0

        Try
            str = "select ifnull(sum(Amount),0) as amt from recdtrn" _
            & " where (SlipNo=@slipno)" _
            & " and (CompanyID=" & _coid & ")" _
            & " and (mnuType=" & _mnuType & ") group by SlipNo;"

            Using cmd As New MySqlCommand(str, conn)
                cmd.Parameters.AddWithValue("@slipno", txt_Slip.Text)
                tmpdbr = cmd.ExecuteReader
                While tmpdbr.Read
                    TAmount = tmpdbr.GetDouble("amt")
                End While

            End Using

        Catch ex As Exception
            Exceptions(ex.Message, "GetSlipTotal")

        Finally
            ' The Using block disposes only the command, so the reader is closed here, also after
            ' an error.
            If Not IsNothing(tmpdbr) Then
                tmpdbr.Close()
            End If

        End Try

        Return TAmount

    End Function

    ''' <summary>
    ''' Returns the Amount of the recdtrn row whose TrnasID is vhid. An unknown id returns 0, and if
    ''' several rows match, the last one read wins.
    ''' </summary>
    Private Function GetVoucherAmt(ByVal vhid As Integer) As Double
        Dim str As String = ""
        Dim tmpdbr As MySqlDataReader = Nothing
        Dim TAmount As Double = 0

        Try
            str = "select ifnull(Amount,0) as amt from recdtrn" _
            & " where (TrnasID=" & vhid & ");"

            Using cmd As New MySqlCommand(str, conn)
                tmpdbr = cmd.ExecuteReader
                While tmpdbr.Read
                    TAmount = tmpdbr.GetDouble("amt")
                End While
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetVoucherAmt")

        Finally
            If Not IsNothing(tmpdbr) Then
                tmpdbr.Close()
            End If

        End Try

        Return TAmount

    End Function
#End Region ''Routines for Reading From Transactions Entries

#End Region


End Class
