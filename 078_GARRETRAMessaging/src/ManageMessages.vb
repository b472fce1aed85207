' Builds SMS text for a purchase bill from template rows and queues it in the sms table, one row
' per recipient, and also updates a party's mobile number and a message's status. Each public
' method creates a RaldaDor.Services.Fetch for the connection's database, uses it to number and
' execute statements, and clears it in Finally, so _Services holds a value only during a call.
' Errors are shown in a DevExpress message box and turned into 0, False or an empty string.
' GetAGPurchaseSMS composes the text and GetPartyMobile looks up each recipient's number.
Option Explicit On
Option Infer Off

Imports MySql.Data.MySqlClient

Public Class ManageMessages
    ''' <summary>
    ''' Set at the start of each public method and reset to Nothing in its Finally.
    ''' </summary>
    Private _Services As RaldaDor.Services.Fetch

    Public Enum MessageOf
        AG_PURCHASE = 0
    End Enum
    Public Enum MessageType
        SMS = 0
        EMAIL = 1
    End Enum

    ''' <summary>
    ''' Inserts the customer row first and then the supplier row, skipping any ID that is not
    ''' positive. The result is the TRNASID of the last insert, so with both parties it is the
    ''' supplier's row, and a failed supplier insert returns 0 even though the customer row was
    ''' written. Empty text, meaning no bill row or no template rows, inserts nothing and returns 0.
    ''' </summary>
    Public Function SaveSMSData(pMsgOf As MessageOf, pID As Integer, pSupplierID As Integer, pCustomerID As Integer, mysqlConn As MySqlConnection) As Long
        Dim m_SMSID As Long = 0L
        Dim m_Query As String = "", m_SMSTXT As String = "", m_Mobile As String = ""
        Try
            _Services = New RaldaDor.Services.Fetch(mysqlConn.Database)
            m_SMSTXT = GetAGPurchaseSMS(pID, mysqlConn)
            If m_SMSTXT.Trim.Length > 0 Then
                With _Services
                    If pCustomerID > 0 Then
                        m_SMSID = .GetMaxNo("sms", "TRNASID", , mysqlConn)
                        m_Mobile = GetPartyMobile(pCustomerID, mysqlConn)
                        ' GetMaxNo supplies the key for the new row; the text and mobile are
                        ' escaped, and an empty mobile is still stored.
                        m_Query = "insert into sms (TRNASID,SNDTOID,MSG,MOBNO) values (" & m_SMSID & "," & pCustomerID & ",'" & MySqlHelper.EscapeString(m_SMSTXT) & "','" & MySqlHelper.EscapeString(m_Mobile) & "'); commit;"
                        If Not .ExecuteQuery(m_Query, True, mysqlConn) Then
                            m_SMSID = 0L
                        End If
                    End If

                    If pSupplierID > 0 Then
                        m_SMSID = .GetMaxNo("sms", "TRNASID", , mysqlConn)
                        m_Mobile = GetPartyMobile(pSupplierID, mysqlConn)
                        m_Query = "insert into sms (TRNASID,SNDTOID,MSG,MOBNO) values (" & m_SMSID & "," & pSupplierID & ",'" & MySqlHelper.EscapeString(m_SMSTXT) & "','" & MySqlHelper.EscapeString(m_Mobile) & "'); commit;"
                        If Not .ExecuteQuery(m_Query, True, mysqlConn) Then
                            m_SMSID = 0L
                        End If
                    End If
                End With
            End If
        Catch ex As Exception
            m_SMSID = 0L
            DevExpress.XtraEditors.XtraMessageBox.Show("[SaveSMSData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            _Services = Nothing
        End Try
        Return m_SMSID
    End Function

    ''' <summary>
    ''' Val must see a positive numeric prefix: "abc", "0" or "" skip the update and return False.
    ''' The original string is stored, not the parsed number.
    ''' </summary>
    Public Function UpdateMobile(ByVal pMobile As String, ByVal pID As Integer, ByVal mysqlconn As MySqlConnection) As Boolean
        Dim m_return As Boolean = False
        Dim m_Query As String = ""
        Try
            _Services = New RaldaDor.Services.Fetch(mysqlconn.Database)

            If Val(pMobile) > 0 Then
                m_Query = "update accountmaster set mobile='" & MySqlHelper.EscapeString(pMobile) & "' where (TRNASID=" & pID & "); commit;"
                m_return = _Services.ExecuteQuery(m_Query, True, mysqlconn)
            End If
        Catch ex As Exception
            m_return = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[UpdateMobile]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            _Services = Nothing
        End Try
        Return m_return
    End Function

    Public Function UpdateMsgStatus(ByVal pStatus As String, ByVal pSMSID As Integer, ByVal mysqlconn As MySqlConnection) As Boolean
        Dim m_return As Boolean = False
        Dim m_Query As String = ""
        Try
            _Services = New RaldaDor.Services.Fetch(mysqlconn.Database)

            ' A Nothing status is written as an empty string, not as NULL.
            m_Query = "update sms set OK='" & MySqlHelper.EscapeString(If(pStatus, "")) & "' where (TRNASID=" & pSMSID & "); commit;"
            m_return = _Services.ExecuteQuery(m_Query, True, mysqlconn)
        Catch ex As Exception
            m_return = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[UpdateMsgStatus]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            _Services = Nothing
        End Try
        Return m_return
    End Function

    ''' <summary>
    ''' Runs AG_DISPTCH_LETTER with a WHERE fragment for the bill ID and an empty period, and uses
    ''' only the first row returned. For each smsfrm row with DTYPE 'AGPUR', it appends TEXT1, then
    ''' the bill column named in DCOL unless that is NONE, then TEXT2, then a newline when LFEED is
    ''' 1. For example, "Qty ", a QTY column holding 5, " bags" and LFEED 1 give "Qty 5 bags"
    ''' followed by a newline. The query has no ORDER BY, so the pieces join in the order the server
    ''' returns them.
    ''' </summary>
    Private Function GetAGPurchaseSMS(pID As Integer, mysqlconn As MySqlConnection) As String
        Dim m_SMS As String = ""
        Dim DT_AGPUR As New DataTable
        Dim DT_MESSAGE As New DataTable
        Dim m_Query As String = ""
        Try
            Using SDA As New MySqlDataAdapter("AG_DISPTCH_LETTER", mysqlconn)
                ' The command timeout reuses the connection's timeout value.
                SDA.SelectCommand.CommandTimeout = mysqlconn.ConnectionTimeout
                SDA.SelectCommand.CommandType = CommandType.StoredProcedure
                SDA.SelectCommand.Parameters.AddWithValue("ST_WHERE", "where (billmaster.TrnasID=" & pID.ToString() & ")")
                SDA.SelectCommand.Parameters.AddWithValue("ST_PERIOD", "")
                SDA.Fill(DT_AGPUR)
            End Using
            If DT_AGPUR.Rows.Count > 0 Then
                m_Query = "select * from smsfrm where (DTYPE='AGPUR');"
                Using SDA As New MySqlDataAdapter(m_Query, mysqlconn)
                    SDA.Fill(DT_MESSAGE)
                End Using
                If DT_MESSAGE.Rows.Count > 0 Then
                    For Each dR As DataRow In DT_MESSAGE.Rows()
                        ' Slashes in template text are doubled and apostrophes are dropped before
                        ' appending.
                        If dR("TEXT1").ToString.Trim.Length > 0 Then m_SMS += dR("TEXT1").ToString.Replace("/", "//").Replace("'", "")
                        If dR("DCOL").ToString.Trim.ToUpper <> "NONE" Then
                            ' Values that parse as dates are rewritten as dd/MM/yyyy; anything
                            ' else is appended as its plain text.
                            If IsDate(DT_AGPUR.Rows(0).Item(dR("DCOL")).ToString) Then
                                m_SMS += Date.Parse(CStr(DT_AGPUR.Rows(0).Item(dR("DCOL")))).ToString("dd/MM/yyyy")
                            Else
                                m_SMS += DT_AGPUR.Rows(0).Item(dR("DCOL")).ToString
                            End If
                        End If
                        If dR("TEXT2").ToString.Trim.Length > 0 Then m_SMS += dR("TEXT2").ToString.Replace("/", "//").Replace("'", "")
                        If Val(dR("LFEED")) = 1 Then
                            m_SMS += vbNewLine
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            m_SMS = ""
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetAGPurchaseSMS]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            DT_AGPUR.Dispose()
            DT_MESSAGE.Dispose()
        End Try
        ' Trimming removes the final newline and makes text made only of spaces count as empty in
        ' SaveSMSData.
        Return m_SMS.Trim
    End Function

    ''' <summary>
    ''' Returns the trimmed mobile of the first matching accountmaster row, or "" when there is no
    ''' row or the lookup fails.
    ''' </summary>
    Private Function GetPartyMobile(pID As Integer, mysqlConn As MySqlConnection) As String
        Dim m_Mobile As String = ""
        Dim DT_Mobile As New DataTable
        Dim m_Query As String = ""
        Try
            m_Query = "select mobile from accountmaster where (TrnasID=" & pID & ");"
            Using SDA As New MySqlDataAdapter(m_Query, mysqlConn)
                SDA.Fill(DT_Mobile)
            End Using
            If DT_Mobile.Rows.Count > 0 Then
                m_Mobile = DT_Mobile.Rows(0)("mobile").ToString.Trim
            End If
        Catch ex As Exception
            m_Mobile = ""
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetPartyMobile]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            DT_Mobile.Dispose()
        End Try
        Return m_Mobile
    End Function

End Class
