Imports MySql.Data.MySqlClient

''' <summary>
''' Checks the links of an agency ledger entry before its source document is opened, and mends a
''' link that no longer holds.
''' </summary>
Public Class CheckRepairData

    ''' <summary>
    ''' The agency payment (recdtrn_ag.TrnasID) that a ledger row of a payment menu belongs to. The
    ''' row's own slip id pSlipID is kept when that payment still exists in the company; otherwise the
    ''' payment is looked up by menu, voucher number and company with the row's two accounts as its
    ''' supplier and customer (either way round, and with the row's slip number when it has one),
    ''' and the company's ledger rows of that voucher that still carry the old slip id are pointed
    ''' at it. 0 when no payment is found.
    ''' </summary>
    Public Function PaymentData(ByVal pSlipID As Integer, ByVal pMenuType As Integer, ByVal pVoucherNo As Integer, ByVal pCompanyID As Integer,
                                ByVal pRefAccountID As Integer, ByVal pAccountID As Integer, ByVal pSlipNo As String, ByVal mysqlconn As MySqlConnection) As Integer
        If pSlipID > 0 Then
            Using cmd As New MySqlCommand("SELECT COUNT(*) FROM recdtrn_ag WHERE (TrnasID=@id) AND (CompanyID=@co);", mysqlconn)
                cmd.Parameters.AddWithValue("@id", pSlipID)
                cmd.Parameters.AddWithValue("@co", pCompanyID)
                If CInt(cmd.ExecuteScalar()) > 0 Then Return pSlipID
            End Using
        End If

        Dim found As Integer = 0
        Dim sql As String = "SELECT TrnasID FROM recdtrn_ag WHERE (mnuType=@mt) AND (VoucherNo=@vh) AND (CompanyID=@co) " &
                            "AND (((AcTransID=@ac) AND (mnuAcTransID=@ref)) OR ((AcTransID=@ref) AND (mnuAcTransID=@ac)))"
        If Not String.IsNullOrEmpty(pSlipNo) AndAlso pSlipNo.Trim.Length > 0 Then sql &= " AND (SlipNo=@slip)"
        Using cmd As New MySqlCommand(sql & " ORDER BY TrnasID DESC LIMIT 1;", mysqlconn)
            cmd.Parameters.AddWithValue("@mt", pMenuType)
            cmd.Parameters.AddWithValue("@vh", pVoucherNo.ToString)
            cmd.Parameters.AddWithValue("@co", pCompanyID)
            cmd.Parameters.AddWithValue("@ac", pAccountID)
            cmd.Parameters.AddWithValue("@ref", pRefAccountID)
            cmd.Parameters.AddWithValue("@slip", If(pSlipNo, "").Trim)
            Dim value As Object = cmd.ExecuteScalar()
            If Not IsNothing(value) AndAlso Not IsDBNull(value) Then found = CInt(value)
        End Using

        If found > 0 Then
            Using cmd As New MySqlCommand("UPDATE garretra_agency SET slipid=@new WHERE (slipid=@old) AND (menutype=@mt) AND (voucherno=@vh) AND (companyid=@co);", mysqlconn)
                cmd.Parameters.AddWithValue("@new", found)
                cmd.Parameters.AddWithValue("@old", pSlipID)
                cmd.Parameters.AddWithValue("@mt", pMenuType)
                cmd.Parameters.AddWithValue("@vh", pVoucherNo.ToString)
                cmd.Parameters.AddWithValue("@co", pCompanyID)
                cmd.ExecuteNonQuery()
            End Using
        End If
        Return found
    End Function
End Class
