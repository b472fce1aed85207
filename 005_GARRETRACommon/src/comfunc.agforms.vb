Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors

Partial Public Class comfunc

    ''' <summary>
    ''' The highest TrnasID in the GARRETRA ledger (0 when it is empty): a mark after which the
    ''' ledger rows written next can be told apart.
    ''' </summary>
    Public Function GetLastGARRETRAID(ByVal pMysqlConn As MySqlConnection) As Integer
        Try
            Using cmd As New MySqlCommand("SELECT IFNULL(MAX(trnasid),0) FROM garretra;", pMysqlConn)
                Return CInt(cmd.ExecuteScalar())
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[GetLastGARRETRAID]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Exchanges the debit and credit amounts of the GARRETRA ledger rows of one menu type and
    ''' company written after the mark pAfterTrnasID: how a window that saves through its mirror
    ''' voucher (payment through receipt, sales return through purchase return) turns the
    ''' mirror's posting to its own side. A voucher saved again is posted again under its old
    ''' TrnasIDs: its rows (pBillID, the voucher's id in the ledger) are turned too. Returns the new
    ''' mark (the highest TrnasID after the swap).
    ''' </summary>
    Public Function SwapGARRETRASides(ByVal pMenuType As Integer, ByVal pCompanyID As Integer, ByVal pAfterTrnasID As Integer, ByVal pMysqlConn As MySqlConnection, Optional ByVal pBillID As Integer = 0) As Integer
        Try
            ' Three single assignments (d+c, then the old debit, then the old credit), so the swap
            ' holds whether the server assigns left to right or all at once.
            Dim rows As String = " WHERE ((trnasid>@mark) OR (@bill>0 AND billid=@bill)) AND (menutype=@menutype) AND (companyid=@coid);"
            Using cmd As New MySqlCommand("UPDATE garretra SET dramount=dramount+cramount" & rows &
                                          "UPDATE garretra SET cramount=dramount-cramount" & rows &
                                          "UPDATE garretra SET dramount=dramount-cramount" & rows, pMysqlConn)
                cmd.Parameters.AddWithValue("@mark", pAfterTrnasID)
                cmd.Parameters.AddWithValue("@bill", pBillID)
                cmd.Parameters.AddWithValue("@menutype", pMenuType)
                cmd.Parameters.AddWithValue("@coid", pCompanyID)
                cmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[SwapGARRETRASides]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return GetLastGARRETRAID(pMysqlConn)
    End Function

End Class
