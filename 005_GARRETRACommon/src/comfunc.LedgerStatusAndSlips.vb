Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors

Partial Public Class comfunc

    ''' <summary>
    ''' Reconciliation state of one side of a voucher's ledger posting (garretra row RecType 1 or
    ''' 2) as "tallied;clearing date dd/MM/yyyy;slip". A voucher without that row gives the
    ''' untallied defaults "0;26/05/1979;".
    ''' </summary>
    Public Function GetLedgerEntryStatus(ByVal pRecType As Integer, ByVal pVoucherNo As Integer, ByVal pCompanyID As Integer, ByVal pMenuType As Integer, ByVal pConn As MySqlConnection) As String
        Dim tallied As String = "0", clearing As String = "26/05/1979", slip As String = ""
        Try
            Using cmd As New MySqlCommand("select Tallied,ClearingDate,Slips from garretra where VoucherNo=@vh and CompanyID=@co and MenuType=@mnu and RecType=@rt limit 1;", pConn)
                cmd.Parameters.AddWithValue("@vh", pVoucherNo)
                cmd.Parameters.AddWithValue("@co", pCompanyID)
                cmd.Parameters.AddWithValue("@mnu", pMenuType)
                cmd.Parameters.AddWithValue("@rt", pRecType)
                Using rd As MySqlDataReader = cmd.ExecuteReader()
                    If rd.Read() Then
                        If Not IsDBNull(rd("Tallied")) AndAlso rd("Tallied").ToString.Length > 0 Then tallied = rd("Tallied").ToString
                        If Not IsDBNull(rd("ClearingDate")) Then clearing = CDate(rd("ClearingDate")).ToString("dd/MM/yyyy")
                        If Not IsDBNull(rd("Slips")) Then slip = rd("Slips").ToString
                    End If
                End Using
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[GetLedgerEntryStatus]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return tallied & ";" & clearing & ";" & slip
    End Function

    ''' <summary>
    ''' Selects the whole text of the editor that raised Enter/Click, so typing replaces it.
    ''' </summary>
    Public Sub TextSelectAll(ByVal sender As Object)
        If TypeOf sender Is TextEdit Then
            DirectCast(sender, TextEdit).SelectAll()
        ElseIf TypeOf sender Is TextBoxBase Then
            DirectCast(sender, TextBoxBase).SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' Next slip sequence for one day: the highest numeric value of pSlipColumn among the rows of
    ''' pTable dated pDate that meet pWhere, plus one; 1 for the first of the day.
    ''' </summary>
    Public Function GenerateDateBasedSlip(ByVal pTable As String, ByVal pSlipColumn As String, ByVal pDateColumn As String, ByVal pDate As String, ByVal pWhere As String, ByVal pConn As MySqlConnection) As Integer
        Dim sql As String = "select ifnull(max(cast(`" & pSlipColumn & "` as unsigned)),0) from `" & pTable & "` where `" & pDateColumn & "`=@dt"
        If pWhere.Trim.Length > 0 Then sql &= " and (" & pWhere & ")"
        Using cmd As New MySqlCommand(sql, pConn)
            cmd.Parameters.AddWithValue("@dt", Date.Parse(pDate).ToString("yyyy-MM-dd"))
            Return CInt(cmd.ExecuteScalar()) + 1
        End Using
    End Function
End Class
