' Builds and runs a single INSERT statement that adds one row to accountmaster. The column list
' and the values both come from walking the rows returned by _Services.GetSchema, and a Select
' Case on each column name picks which argument, lookup or fixed literal fills it. When STUDNT_ID
' is positive, the script first opens a transaction and deletes that student's existing rows, then
' commits after the insert, so the delete and insert run as one replacement. TRNASID is passed
' ByRef, so the caller gets back whichever id was used. A rollback is sent on failure only when
' that transaction prefix was added.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Core
Imports DevExpress
Imports DevExpress.XtraEditors
Imports GARRETRA.Common.Constants
Imports System.Math
Partial Public Class DataSaver
    Inherits DtaSaverDispose
    ''' <summary>
    ''' Returns True only when _Services.ExecuteQuery reports success for the whole script. If
    ''' TRNASID arrives as 0, a new id is fetched and written back through the ByRef parameter; a
    ''' non-zero TRNASID is used unchanged.
    ''' </summary>
    Public Function SaveShortAccountMaster(ByVal pAcGpName As Object, ByVal pAcTypeGrpID As Object, ByVal pacd_num As Object, ByVal paccode As Object, ByVal pAcType As Object, ByVal pAcName As Object, ByVal pAcGrpID As Object, ByVal pAcFlatNo As Object, ByVal pAcStreetRd As Object, ByVal pAcOthers As Object, ByVal pCityName As Object, ByVal pTranspoter As Object,
        ByVal pAcState As Object, ByVal preference As Object, ByVal pAcTERMS As Object, ByVal pcoid_agncy As Object, ByVal pAcPhone As Object, ByVal pAC_TR_TYPE As Object,
        ByVal pCommiPost As Boolean, ByVal pPercentage As Object, ByVal pAcMobile As Object, ByVal AcPAN As Object, ByVal AcTAN As Object, ByVal mysqlconn As MySqlConnection, Optional ByVal DOSTRANSPORT As Object = "", Optional ByVal DOSBROKERCODE As Object = "", Optional ByVal DOSCODE As Object = "", Optional ByVal DOSGCODE As Object = "", Optional ByVal STUDNT_ID As Integer = 0, Optional ByRef TRNASID As Integer = 0, Optional ByVal GSTIN As String = "") As Boolean
        Dim ret As Boolean = False
        Dim strfinmst As String = ""
        Dim strfield As String = ""
        Dim strValues As String = ""
        Dim strDel As String = ""
        Dim nextid As Integer = 0
        Dim dt_strucFinTran As New DataTable
        Try
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ' Both loops below walk these same schema rows in the same order, so the nth column
            ' name always lines up with the nth value. Adding a value outside the loop would break
            ' that alignment.
            dt_strucFinTran = _Services.GetSchema("accountmaster", mysqlconn.Database,
                                                  mysqlconn).Tables(0)
            If STUDNT_ID > 0 Then
                strDel = "start transaction; delete from accountmaster where (studnt_id=" & STUDNT_ID & ");" & vbCr
            End If
            If TRNASID = 0 Then
                TRNASID = _Services.GetMaxNo("accountmaster", "TRNASID", "", mysqlconn)
            End If
            strfield = "INSERT INTO `accountmaster` ("
            For Each lDc As DataRow In dt_strucFinTran.Rows
                strfield += "`" + lDc("colname").ToString.ToUpper + "`,"
            Next
            ' Mid drops the trailing comma left by the loop. For example, "INSERT INTO
            ' `accountmaster` (`A`,`B`," becomes "INSERT INTO `accountmaster` (`A`,`B`) VALUES ".
            strfield = Mid(strfield, 1, strfield.Length - 1) + ") VALUES "

            strValues = "("
            For Each ldr As DataRow In dt_strucFinTran.Rows
                Dim cName As String = ldr("colname").ToString.ToUpper
                ' Names are upper-cased before matching, so schema names match these cases in any
                ' letter case. Columns not listed fall to Case Else and get a default value.
                Select Case cName
                    Case "TRNASID"
                        strValues += GetValueToSave(ldr("colname"), TRNASID, dt_strucFinTran) & ","
                    Case "ACGPNAME"
                        If Not IsDBNull(pAcGpName) Then
                            strValues += GetValueToSave(ldr("colname"), pAcGpName, dt_strucFinTran) & ","
                        Else
                            strValues += GetValueToSave(ldr("colname"), " ", dt_strucFinTran) & ","
                        End If
                    Case "ACTYPEGRPID"
                        strValues += GetValueToSave(ldr("colname"), pAcTypeGrpID, dt_strucFinTran) & ","

                    ' Whether pacd_num is used depends on paccode, not on pacd_num itself. A
                    ' DBNull or blank paccode stores TRNASID here instead.
                    Case "ACD_NUM"
                        If Not IsDBNull(paccode) Then
                            If paccode.Trim.Length = 0 Then
                                strValues += GetValueToSave(ldr("colname"), TRNASID, dt_strucFinTran) & ","
                            Else
                                strValues += GetValueToSave(ldr("colname"), pacd_num, dt_strucFinTran) & ","
                            End If
                        Else
                            strValues += GetValueToSave(ldr("colname"), TRNASID, dt_strucFinTran) & ","
                        End If
                    Case "ACCODE"
                        If Not IsDBNull(paccode) Then
                            If paccode.Trim.Length = 0 Then
                                ' The "0000000" format pads the id to seven digits. For example,
                                ' TRNASID 42 is saved as "0000042".
                                strValues += GetValueToSave(ldr("colname"), TRNASID.ToString("0000000"), dt_strucFinTran) & ","
                            Else
                                strValues += GetValueToSave(ldr("colname"), paccode, dt_strucFinTran) & ","
                            End If
                        Else
                            strValues += GetValueToSave(ldr("colname"), TRNASID.ToString("0000000"), dt_strucFinTran) & ","
                        End If
                    Case "ACTYPE"
                        strValues += GetValueToSave(ldr("colname"), pAcType, dt_strucFinTran) & ","

                    Case "ACGPTYPE"
                        ' Only 1 and 2 are named. Every other pAcType, including 0, is treated as
                        ' a balance sheet account. These literals are quoted by hand and do not go
                        ' through GetValueToSave.
                        Select Case pAcType
                            Case 1
                                strValues += "'TRADING ACCOUNT',"
                            Case 2
                                strValues += "'PROFIT & LOSS ACCOUNT',"
                            Case Else
                                strValues += "'BALANCE SHEET',"
                        End Select
                    Case "ACNAME"
                        If Not IsDBNull(pAcName) Then
                            strValues += GetValueToSave(ldr("colname"), pAcName.ToString.ToUpper, dt_strucFinTran) & ","
                        Else
                            strValues += GetValueToSave(ldr("colname"), "", dt_strucFinTran) & ","
                        End If

                    Case "ACGRPID"
                        If Not IsDBNull(pAcGrpID) Then
                            ' A group id of 0 makes the account its own group by storing its own
                            ' TRNASID. A DBNull group id stores 0 instead.
                            If pAcGrpID = 0 Then
                                strValues += GetValueToSave(ldr("colname"), TRNASID, dt_strucFinTran) & ","
                            Else
                                strValues += GetValueToSave(ldr("colname"), pAcGrpID, dt_strucFinTran) & ","
                            End If
                        Else
                            strValues += GetValueToSave(ldr("colname"), 0, dt_strucFinTran) & ","
                        End If


                    Case "ACFLATNO"
                        If Not IsDBNull(pAcFlatNo) Then
                            strValues += GetValueToSave(ldr("colname"), pAcFlatNo.ToString.ToUpper, dt_strucFinTran) & ","
                        Else
                            strValues += GetValueToSave(ldr("colname"), " ", dt_strucFinTran) & ","
                        End If

                    Case "ACSTREETRD"
                        If Not IsDBNull(pAcStreetRd) Then
                            strValues += GetValueToSave(ldr("colname"), pAcStreetRd.ToString.ToUpper, dt_strucFinTran) & ","
                        Else
                            strValues += GetValueToSave(ldr("colname"), " ", dt_strucFinTran) & ","
                        End If


                    Case "ACOTHERS"
                        If Not IsDBNull(pAcOthers) Then
                            strValues += GetValueToSave(ldr("colname"), pAcOthers.ToString.ToUpper, dt_strucFinTran) & ","
                        Else
                            strValues += GetValueToSave(ldr("colname"), " ", dt_strucFinTran) & ","
                        End If

                    Case "CITYNAME"
                        If Not IsDBNull(pCityName) Then
                            strValues += GetValueToSave(ldr("colname"), pCityName.ToString.ToUpper, dt_strucFinTran) & ","
                        Else
                            strValues += GetValueToSave(ldr("colname"), " ", dt_strucFinTran) & ","
                        End If


                    Case "ACSTATE"
                        If Not IsDBNull(pAcState) Then
                            ' A numeric state is stored as given. A text state is passed to
                            ' GetStateCode with the same connection, and its result is stored.
                            If IsNumeric(pAcState) Then
                                strValues += GetValueToSave(ldr("colname"), pAcState, dt_strucFinTran) & ","
                            Else
                                strValues += GetValueToSave(ldr("colname"), GetStateCode(pAcState, mysqlconn), dt_strucFinTran) & ","
                            End If
                        Else
                            strValues += GetValueToSave(ldr("colname"), 0, dt_strucFinTran) & ","
                        End If


                    Case "REFERENCE"
                        If Not IsDBNull(preference) Then
                            strValues += GetValueToSave(ldr("colname"), preference, dt_strucFinTran) & ","
                        Else
                            strValues += GetValueToSave(ldr("colname"), " ", dt_strucFinTran) & ","
                        End If

                    Case "ITEM"
                        If Not IsDBNull(preference) Then
                            ' Only the first ten characters of preference are kept, and a shorter
                            ' string is kept whole. For example, "NORTH ZONE MARKET" becomes
                            ' "NORTH ZONE".
                            strValues += GetValueToSave(ldr("colname"), Mid(preference, 1, 10), dt_strucFinTran) & ","
                        Else
                            strValues += GetValueToSave(ldr("colname"), " ", dt_strucFinTran) & ","
                        End If

                    Case "ACTERMS"
                        If Not IsDBNull(pAcTERMS) Then
                            strValues += GetValueToSave(ldr("colname"), pAcTERMS, dt_strucFinTran) & ","
                        Else
                            strValues += GetValueToSave(ldr("colname"), " ", dt_strucFinTran) & ","
                        End If
                    Case "REMARK"
                        ' REMARK is filled from the same pAcTERMS argument as ACTERMS, so the two
                        ' columns receive the same value.
                        If Not IsDBNull(pAcTERMS) Then
                            strValues += GetValueToSave(ldr("colname"), pAcTERMS, dt_strucFinTran) & ","
                        Else
                            strValues += GetValueToSave(ldr("colname"), " ", dt_strucFinTran) & ","
                        End If

                    Case "COID_AGNCY"
                        strValues += GetValueToSave(ldr("colname"), pcoid_agncy, dt_strucFinTran) & ","

                    Case "ACPHONE"
                        If Not IsDBNull(pAcPhone) Then
                            strValues += GetValueToSave(ldr("colname"), pAcPhone, dt_strucFinTran) & ","
                        Else
                            strValues += GetValueToSave(ldr("colname"), " ", dt_strucFinTran) & ","
                        End If

                    Case "MOBILE"
                        If Not IsDBNull(pAcMobile) Then
                            strValues += GetValueToSave(ldr("colname"), pAcMobile, dt_strucFinTran) & ","
                        Else
                            strValues += GetValueToSave(ldr("colname"), " ", dt_strucFinTran) & ","
                        End If

                    Case "AC_TR_TYPE"
                        strValues += GetValueToSave(ldr("colname"), pAC_TR_TYPE, dt_strucFinTran) & ","

                    Case "PERCENTAGE"
                        If IsDBNull(pPercentage) Then
                            strValues += GetValueToSave(ldr("colname"), 0, dt_strucFinTran) & ","
                        Else
                            strValues += GetValueToSave(ldr("colname"), pPercentage, dt_strucFinTran) & ","
                        End If

                    Case "CITYCODE"
                        ' CITYCODE comes from the same pCityName that fills CITYNAME, resolved
                        ' through GetCityCode. It is 0 only when the name is DBNull.
                        If IsDBNull(pCityName) Then
                            strValues += GetValueToSave(ldr("colname"), 0, dt_strucFinTran) & ","
                        Else
                            strValues += GetValueToSave(ldr("colname"), GetCityCode(pCityName, mysqlconn), dt_strucFinTran) & ","
                        End If

                    Case "TRNSPRTRCODE"
                        ' The transporter argument is never stored directly. Only the code
                        ' returned by GetTransporterCode is written, or 0 when the argument is
                        ' DBNull.
                        If IsDBNull(pTranspoter) Then
                            strValues += GetValueToSave(ldr("colname"), 0, dt_strucFinTran) & ","
                        Else
                            strValues += GetValueToSave(ldr("colname"), GetTransporterCode(pTranspoter, mysqlconn), dt_strucFinTran) & ","
                        End If

                    Case "COMM"
                        ' The Boolean is written as a quoted literal '1' or '0' and does not go
                        ' through GetValueToSave.
                        If pCommiPost Then
                            strValues += "'1',"
                        Else
                            strValues += "'0',"
                        End If

                    Case "TRAN"
                        strValues += GetValueToSave(ldr("colname"), DOSTRANSPORT, dt_strucFinTran) & ","
                    Case "STUDNT_ID"
                        strValues += GetValueToSave(ldr("colname"), STUDNT_ID, dt_strucFinTran) & ","
                    Case "BROKER"
                        strValues += GetValueToSave(ldr("colname"), DOSBROKERCODE, dt_strucFinTran) & ","
                    Case "DOS_AC_CODE"
                        strValues += GetValueToSave(ldr("colname"), DOSCODE, dt_strucFinTran) & ","
                    Case "GCODE"
                        strValues += GetValueToSave(ldr("colname"), DOSGCODE, dt_strucFinTran) & ","
                    Case "ACPAN"
                        If IsDBNull(AcPAN) Then
                            strValues += GetValueToSave(ldr("colname"), " ", dt_strucFinTran) & ","
                        Else
                            strValues += GetValueToSave(ldr("colname"), AcPAN.Trim.ToUpper, dt_strucFinTran) & ","
                        End If
                    Case "ACTAN"
                        If IsDBNull(AcTAN) Then
                            strValues += GetValueToSave(ldr("colname"), " ", dt_strucFinTran) & ","
                        Else
                            strValues += GetValueToSave(ldr("colname"), AcTAN.Trim.ToUpper, dt_strucFinTran) & ","
                        End If

                    ' The GSTIN argument is stored in this column, and its Optional default is an
                    ' empty string.
                    Case "ACEXISENO"
                        strValues += GetValueToSave(ldr("colname"), GSTIN, dt_strucFinTran) & ","
                    Case Else
                        ' Any column without its own case here gets GetDefaultColumnValue, so new
                        ' schema columns still produce a value and keep the column and value
                        ' counts equal.
                        strValues += GetDefaultColumnValue(ldr("colname").ToString, dt_strucFinTran) & ","
                End Select
            Next
            strValues = Mid(strValues, 1, strValues.Length - 1)
            strValues += ")," & vbCr
            strValues = Mid(strValues, 1, strValues.Length - 2) + ";"
            ' The final script runs in this order: start transaction, delete, INSERT, commit.
            ' Without a student id, the script holds only the INSERT and has no transaction text.
            strfinmst = strDel & strfield & vbCr & strValues & If(strDel <> "", " commit;", "")
            ret = _Services.ExecuteQuery(strfinmst, True, mysqlconn)
            ' The rollback is sent only when the script opened a transaction. A plain INSERT has
            ' nothing to roll back.
            If Not ret AndAlso strDel <> "" Then
                _Services.ExecuteQuery("rollback;", True, mysqlconn)
            End If
            Application.DoEvents()
        Catch ex As Exception
            ret = False
            ' Errors from the rollback itself are swallowed, so the original exception message is
            ' still shown and False is still returned.
            If strDel <> "" Then
                Try
                    _Services.ExecuteQuery("rollback;", True, mysqlconn)
                Catch
                End Try
            End If
            XtraMessageBox.Show("[DataSaver - SaveShortAccountMaster]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' The finally block runs on both success and failure, so the wait cursor set at the
            ' start is always reset.
            dt_strucFinTran.Dispose()
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End Try
        Return ret
    End Function

End Class
