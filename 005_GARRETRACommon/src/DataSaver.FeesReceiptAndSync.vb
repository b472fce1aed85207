' Saves a student fee receipt, its detail lines and sync entries by building one INSERT script per
' call from the target table's column list. _Services.GetSchema supplies the columns; each is
' matched by upper-cased name to a parameter, and any unmatched column gets GetDefaultColumnValue.
' The receipt and sync saves put a "start transaction; delete ..." before the insert and "commit;"
' after it, so an edit swaps the old row for the new one in one script, and they send "rollback;"
' when it fails. The enum helpers turn SYNC_EMODE and SYNC_TBLE into their member names and back,
' and SaveSync uses them to store both as text. Every method catches its own errors, shows them in
' an XtraMessageBox, and returns 0, False, an empty string or NONE.
Option Strict Off
Option Explicit On
Imports MySql
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports DevExpress.XtraGrid
Imports DevExpress.XtraLayout
Imports Microsoft.Win32

Partial Public Class DataSaver
    Inherits DtaSaverDispose

#Region "Accounts"
    ''' <summary>
    ''' Returns the receipt's TRNASID, or 0 on any failure. A positive TRNASID means an edit: that
    ''' row is deleted and reinserted under the same id. Zero or less takes a new id from GetMaxNo.
    ''' VOUCHERNO fills three columns (VOUCHERNO, SLIPNO and SLIP), and the SUDENT_ID parameter
    ''' fills the STUDNT_ID column.
    ''' </summary>
    Public Function SaveStudentFeesReceipt(ByVal TRNASID As Integer, ByVal VOUCHERNO As Integer, ByVal MNUTYPE As Integer, ByVal MNUACTRANSID As Integer, ByVal ACTRANSID As Integer, ByVal COMPANYID As Integer, ByVal TRANSDATE As String, _
                            ByVal USERID As Integer, ByVal CREATEDON As String, ByVal AMOUNT As Double, ByVal REMARKS As String, ByVal BANK As String, ByVal CHQ_NO As String, ByVal CHQ_DT As String, _
                            ByVal FEES_FRM As String, ByVal FEES_TO As String, ByVal QTR As String, ByVal PR_STD As String, ByVal SUDENT_ID As Integer, ByVal mysqlConn As MySqlConnection) As Integer

        Dim rtnslipno As Integer = 0
        Dim delQry As String = ""
        Dim SqlQry As String = ""
        Dim dtSchema As New DataTable
        Dim clnsordCols As String = ""
        Dim SqlCols As String = ""

        Try
            ' The schema rows set the column order for both the name list and the value list, so
            ' both loops must walk the same rows in the same order. A column added to recdtrn gets
            ' its default value unless a Case is added for it.
            dtSchema = _Services.GetSchema("recdtrn", mysqlConn.Database, mysqlConn).Tables(0)

            If TRNASID > 0 Then
                ' delQry is left empty for a new receipt. That empty value is also what later
                ' decides whether a rollback is sent.
                delQry = "start transaction; delete from recdtrn where (trnasid=" & TRNASID & ");" & vbCr
            Else
                TRNASID = _Services.GetMaxNo("recdtrn", "trnasid", "", mysqlConn)
            End If

            rtnslipno = TRNASID
            SqlQry = ""
            clnsordCols = ""
            SqlCols = "insert into `recdtrn` ("
            For Each currentRowItm As DataRow In dtSchema.Rows
                SqlCols &= "`" & currentRowItm("colname").ToString.ToLower & "`,"
            Next
            ' Mid drops the trailing comma. If the schema has no rows, the value list below stays
            ' empty, and Mid with length -1 throws, which the Catch turns into a return of 0.
            SqlCols = Mid(SqlCols, 1, SqlCols.Length - 1) & ") values ("

            For Each currentRowItm As DataRow In dtSchema.Rows
                Select Case currentRowItm("colname").ToString.ToUpper
                    Case "TRNASID"
                        clnsordCols &= GetValueToSave(currentRowItm("colname"), TRNASID, dtSchema) & ","
                    Case "VOUCHERNO"
                        clnsordCols &= GetValueToSave(currentRowItm("colname"), VOUCHERNO, dtSchema) & ","
                    Case "SLIPNO"
                        clnsordCols &= GetValueToSave(currentRowItm("colname"), VOUCHERNO, dtSchema) & ","
                    Case "MNUTYPE"
                        clnsordCols &= GetValueToSave(currentRowItm("colname"), MNUTYPE, dtSchema) & ","
                    Case "MNUACTRANSID"
                        clnsordCols &= GetValueToSave(currentRowItm("colname"), MNUACTRANSID, dtSchema) & ","
                    Case "ACTRANSID"
                        clnsordCols &= GetValueToSave(currentRowItm("colname"), ACTRANSID, dtSchema) & ","
                    Case "COMPANYID"
                        clnsordCols &= GetValueToSave(currentRowItm("colname"), COMPANYID, dtSchema) & ","
                    Case "TRANSDATE"
                        clnsordCols &= GetValueToSave(currentRowItm("colname"), TRANSDATE, dtSchema) & ","
                    Case "USERID"
                        clnsordCols &= GetValueToSave(currentRowItm("colname"), USERID, dtSchema) & ","
                    Case "CREATEDON"
                        clnsordCols &= GetValueToSave(currentRowItm("colname"), CREATEDON, dtSchema) & ","
                    Case "AMOUNT"
                        clnsordCols &= GetValueToSave(currentRowItm("colname"), AMOUNT, dtSchema) & ","
                    Case "REMARKS"
                        clnsordCols &= GetValueToSave(currentRowItm("colname"), REMARKS, dtSchema) & ","
                    Case "SLIP"
                        clnsordCols &= GetValueToSave(currentRowItm("colname"), VOUCHERNO, dtSchema) & ","
                    Case "BANK"
                        clnsordCols &= GetValueToSave(currentRowItm("colname"), BANK, dtSchema) & ","
                    Case "CHQ_NO"
                        clnsordCols &= GetValueToSave(currentRowItm("colname"), CHQ_NO, dtSchema) & ","
                    Case "CHQ_DT"
                        clnsordCols &= GetValueToSave(currentRowItm("colname"), CHQ_DT, dtSchema) & ","
                    Case "STUDNT_ID"
                        clnsordCols &= GetValueToSave(currentRowItm("colname"), SUDENT_ID, dtSchema) & ","
                    Case "FEES_FRM"
                        clnsordCols &= GetValueToSave(currentRowItm("colname"), FEES_FRM, dtSchema) & ","
                    Case "FEES_TO"
                        clnsordCols &= GetValueToSave(currentRowItm("colname"), FEES_TO, dtSchema) & ","
                    Case "QTR"
                        clnsordCols &= GetValueToSave(currentRowItm("colname"), QTR, dtSchema) & ","
                    Case "PR_STD"
                        clnsordCols &= GetValueToSave(currentRowItm("colname"), PR_STD, dtSchema) & ","

                    Case Else
                        clnsordCols &= GetDefaultColumnValue(currentRowItm("colname").ToString, dtSchema) & ","
                End Select

            Next
            ' Because "commit;" is appended only after the values, the delete above takes effect
            ' only together with the insert.
            clnsordCols = Mid(clnsordCols, 1, clnsordCols.Length - 1) & "); commit;"
            ' For example, with TRNASID=15 and two columns, the script is "start transaction;
            ' delete from recdtrn where (trnasid=15);", then "insert into `recdtrn` (`a`,`b`)
            ' values (", then "v1,v2); commit;", with each part on its own line.
            SqlQry = delQry & SqlCols & vbCr & clnsordCols

            ' A failed insert reports 0. The rollback is sent only on the edit path, because only
            ' that path opened a transaction.
            If Not _Services.ExecuteQuery(SqlQry, True, mysqlConn) Then
                rtnslipno = 0
                If delQry <> "" Then _Services.ExecuteQuery("rollback;", True, mysqlConn)
            End If
        Catch ex As Exception
            rtnslipno = 0
            If delQry <> "" Then _Services.ExecuteQuery("rollback;", True, mysqlConn)
            ' This also catches failures from GetSchema and GetMaxNo that happen before any SQL
            ' runs.
            DevExpress.XtraEditors.XtraMessageBox.Show("[DataSaver - SaveStudentFeesReceipt]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return rtnslipno
    End Function
    ''' <summary>
    ''' Writes one detail row of a slip per call. With DeleteInsert it first removes every row of
    ''' SLIPID, so passing True on a later row of the same slip would wipe the rows already written
    ''' for it.
    ''' </summary>
    Public Function SaveStudentFeesReceiptTransaction(ByVal SLIPID As Integer, ByVal SRNO As Integer, ByVal BILLORCHQDATE As String, ByVal TYPEITEM As String, ByVal ALTRANSID As Integer, ByVal ALAMOUNT As Double, _
                                     ByVal ALOUTPUT As Double, ByVal ALBEHAVIOR As String, ByVal ALACCID As Integer, ByVal TOTALDAYS As Integer, ByVal mysqlConn As MySqlConnection, Optional DeleteInsert As Boolean = False) As Boolean
        Dim rtn As Boolean = False
        Dim SqlQry As String = ""
        Dim dtSchema As New DataTable
        Dim clnsordCols As String = ""
        Dim SqlCols As String = ""
        Dim trnasd As String = ""
        Try
            dtSchema = _Services.GetSchema("recdtrn_trans", mysqlConn.Database, mysqlConn).Tables(0)

            If DeleteInsert Then
                ' The delete is committed on its own before the insert is built. If the insert
                ' then fails, the slip's earlier rows stay deleted.
                SqlQry = "delete from recdtrn_trans where (slipid=" & SLIPID & "); commit;"
                _Services.ExecuteQuery(SqlQry, True, mysqlConn)
            End If
            SqlQry = ""
            clnsordCols = ""
            SqlCols = "insert into `recdtrn_trans` ("
            For Each currentRowItm As DataRow In dtSchema.Rows
                SqlCols &= "`" & currentRowItm("colname").ToString.ToLower & "`,"
            Next
            SqlCols = Mid(SqlCols, 1, SqlCols.Length - 1) & ") values ("

            For Each currentRowItm As DataRow In dtSchema.Rows

                Select Case currentRowItm("colname").ToString.ToUpper
                    Case "TRNASID"
                        ' Builds the detail key from zero-padded numbers: SLIPID goes to 12 digits
                        ' and SRNO to 3. For example, SLIPID=42 and SRNO=7 give
                        ' "000000000042.007". Format does not cut longer values, so SRNO=1234
                        ' gives "000000000042.1234".
                        trnasd = Format(SLIPID, Replace(Space(12), " ", "0")) & "." & Format(SRNO, Replace(Space(3), " ", "0"))
                        clnsordCols &= GetValueToSave(currentRowItm("colname"), trnasd, dtSchema) & ","
                    Case "SLIPID"
                        clnsordCols &= GetValueToSave(currentRowItm("colname"), SLIPID, dtSchema) & ","
                    Case "SRNO"
                        clnsordCols &= GetValueToSave(currentRowItm("colname"), SRNO, dtSchema) & ","
                    Case "BILLORCHQDATE"
                        clnsordCols &= GetValueToSave(currentRowItm("colname"), BILLORCHQDATE, dtSchema) & ","
                    Case "TYPEITEM"
                        clnsordCols &= GetValueToSave(currentRowItm("colname"), TYPEITEM, dtSchema) & ","
                    Case "ALTRANSID"
                        clnsordCols &= GetValueToSave(currentRowItm("colname"), ALTRANSID, dtSchema) & ","
                    Case "ALAMOUNT"
                        clnsordCols &= GetValueToSave(currentRowItm("colname"), ALAMOUNT, dtSchema) & ","
                    Case "ALOUTPUT"
                        clnsordCols &= GetValueToSave(currentRowItm("colname"), ALOUTPUT, dtSchema) & ","
                    Case "ALBEHAVIOR"
                        clnsordCols &= GetValueToSave(currentRowItm("colname"), ALBEHAVIOR, dtSchema) & ","
                    Case "ALACCID"
                        clnsordCols &= GetValueToSave(currentRowItm("colname"), ALACCID, dtSchema) & ","
                    Case "TOTALDAYS"
                        clnsordCols &= GetValueToSave(currentRowItm("colname"), TOTALDAYS, dtSchema) & ","
                    Case Else
                        clnsordCols &= GetDefaultColumnValue(currentRowItm("colname").ToString, dtSchema) & ","
                End Select

            Next
            clnsordCols = Mid(clnsordCols, 1, clnsordCols.Length - 1) & "); commit;"

            SqlQry = SqlCols & vbCr & clnsordCols
            ' No transaction is opened here, so a False result just reaches the caller with
            ' nothing rolled back.
            rtn = _Services.ExecuteQuery(SqlQry, True, mysqlConn)

        Catch ex As Exception
            rtn = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[DataSaver - SaveStudentFeesReceiptTransaction]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return rtn
    End Function
#End Region

#Region "Sync"
    ''' <summary>
    ''' Records that a voucher, identified by VHNO, COID, MENUTYPE and SYNC_ID, needs syncing,
    ''' together with the mode and the table. After a successful call there is exactly one sync row
    ''' for that key: any older one is deleted in the same script, and the new row always gets a
    ''' fresh trnasid.
    ''' </summary>
    Public Function SaveSync(ByVal EMODE As Enumerations.SYNC_EMODE, ByVal TBLE As Enumerations.SYNC_TBLE, ByVal VHNO As Integer, ByVal COID As Integer, _
                             ByVal MENUTYPE As Integer, ByVal SYNC_ID As Integer, ByVal mysqlConn As MySqlConnection) As Boolean
        Dim rtn As Boolean = False
        Dim SqlQry As String = ""
        Dim dtSchema As New DataTable
        Dim clnsordCols As String = ""
        Dim SqlCols As String = ""
        Dim clcTrnasID As Integer = 0
        Dim delQry As String = ""
        Try
            Try
                ' delQry is always filled, so the rollback in the Catch below always runs, unlike
                ' in SaveStudentFeesReceipt.
                delQry = "start transaction; delete from sync where (vhno=" & VHNO & ") and (coid=" & COID & ") and (menutype=" & MENUTYPE & ") and (SYNC_ID=" & SYNC_ID & ");" & vbCr

                dtSchema = _Services.GetSchema("sync", mysqlConn.Database, mysqlConn).Tables(0)
                ' The new trnasid is read before the delete runs, so it is computed while the old
                ' row still exists.
                clcTrnasID = _Services.GetMaxNo("sync", "trnasid", "", mysqlConn)


                SqlQry = ""
                clnsordCols = ""
                SqlCols = "insert into `sync` ("
                For Each currentRowItm As DataRow In dtSchema.Rows
                    SqlCols &= "`" & currentRowItm("colname").ToString.ToLower & "`,"
                Next
                SqlCols = Mid(SqlCols, 1, SqlCols.Length - 1) & ") values ("

                For Each currentRowItm As DataRow In dtSchema.Rows
                    Select Case currentRowItm("colname").ToString.ToUpper
                        Case "TRNASID"
                            clnsordCols &= GetValueToSave(currentRowItm("colname"), clcTrnasID, dtSchema) & ","
                        Case "VHNO"
                            clnsordCols &= GetValueToSave(currentRowItm("colname"), VHNO, dtSchema) & ","
                        Case "COID"
                            clnsordCols &= GetValueToSave(currentRowItm("colname"), COID, dtSchema) & ","
                        Case "MENUTYPE"
                            clnsordCols &= GetValueToSave(currentRowItm("colname"), MENUTYPE, dtSchema) & ","
                        Case "SYNC_ID"
                            clnsordCols &= GetValueToSave(currentRowItm("colname"), SYNC_ID, dtSchema) & ","
                        Case "EMODE"
                            ' Both enums are stored by member name rather than by number. For
                            ' example, SYNC_TBLE.BILLMASTER is written as "BILLMASTER", and
                            ' GetSyncTbleEnumValue parses that text back.
                            clnsordCols &= GetValueToSave(currentRowItm("colname"), Me.GetSyncEmodeEnumString(EMODE), dtSchema) & ","
                        Case "TBLE"
                            clnsordCols &= GetValueToSave(currentRowItm("colname"), Me.GetSyncTbleEnumString(TBLE), dtSchema) & ","
                        Case Else
                            clnsordCols &= GetDefaultColumnValue(currentRowItm("colname").ToString, dtSchema) & ","
                    End Select
                Next
                clnsordCols = Mid(clnsordCols, 1, clnsordCols.Length - 1) & "); commit;"
                SqlQry = delQry & SqlCols & vbCr & clnsordCols
                rtn = _Services.ExecuteQuery(SqlQry, True, mysqlConn)
                ' A False result from the combined script sends a rollback.
                If Not rtn Then _Services.ExecuteQuery("rollback;", True, mysqlConn)
            Catch ex As Exception
                rtn = False
                If delQry <> "" Then _Services.ExecuteQuery("rollback;", True, mysqlConn)
                DevExpress.XtraEditors.XtraMessageBox.Show("[SaveSync]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        Finally
            ' The outer Finally disposes the schema table whether the inner block succeeded or
            ' failed.
            If Not IsNothing(dtSchema) Then dtSchema.Dispose()
        End Try
        Return rtn
    End Function

    ''' <summary>
    ''' Enum.GetName returns Nothing for a value that is not defined in SYNC_EMODE. In that case the
    ''' result is Nothing rather than "".
    ''' </summary>
    Public Overloads Function GetSyncEmodeEnumString(ByVal EMODE As Enumerations.SYNC_EMODE) As String
        Dim rtn As String = ""
        Try
            rtn = System.Enum.GetName(GetType(Enumerations.SYNC_EMODE), EMODE)
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetSyncEmodeEnumString]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return rtn
    End Function
    Public Overloads Function GetSyncTbleEnumString(ByVal TBLE As Enumerations.SYNC_TBLE) As String
        Dim rtn As String = ""
        Try
            rtn = System.Enum.GetName(GetType(Enumerations.SYNC_TBLE), TBLE)
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetSyncTbleEnumString]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return rtn
    End Function
    ''' <summary>
    ''' Enum.Parse without ignoreCase matches member names exactly, case included. An empty or
    ''' unknown name throws, which shows the message and returns NONE. A numeric string parses to
    ''' that number even when no member has it.
    ''' </summary>
    Public Overloads Function GetSyncEmodeEnumValue(ByVal EMODESTRING As String) As Enumerations.SYNC_EMODE
        Dim rtn As Enumerations.SYNC_EMODE = Enumerations.SYNC_EMODE.NONE
        Try
            rtn = CType(System.Enum.Parse(GetType(Enumerations.SYNC_EMODE), EMODESTRING), Enumerations.SYNC_EMODE)
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetSyncEmodeEnumValue]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return rtn
    End Function
    ''' <summary>
    ''' Works the same way as GetSyncEmodeEnumValue, but for SYNC_TBLE, and falls back to
    ''' SYNC_TBLE.NONE.
    ''' </summary>
    Public Overloads Function GetSyncTbleEnumValue(ByVal TBLESTRING As String) As Enumerations.SYNC_TBLE
        Dim rtn As Enumerations.SYNC_TBLE = Enumerations.SYNC_TBLE.NONE
        Try
            rtn = CType(System.Enum.Parse(GetType(Enumerations.SYNC_TBLE), TBLESTRING), Enumerations.SYNC_TBLE)
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetSyncTbleEnumValue]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return rtn
    End Function
#End Region

End Class
