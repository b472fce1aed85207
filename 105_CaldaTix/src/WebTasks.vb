' Sends the local license details and the company type to the license web service through a
' WebServices object created for defaultsas, whose MySQL connection is reused for the company
' lookup. Create the object, call UpdateValues, then CloseWebTasks.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
''' <summary>
''' Reports license status and company type through GARRETRA.License.WebServices for the defaultsas
''' database.
''' </summary>
Public Class WebTasks
    Private _CONN As MySqlConnection
    Private _WebServices As GARRETRA.License.WebServices
    Private _COMN As comfunc
    Public Sub New()
        _COMN = New comfunc()
        _WebServices = New GARRETRA.License.WebServices("defaultsas")
        _CONN = _WebServices.GetMysqlConnection()
    End Sub
    ''' <summary>
    ''' Builds one query-string payload from the license values, a reset flag fixed at 0, the
    ''' current day/month/year 12-hour time and the company type, and hands it to UpdateLicenseData.
    ''' </summary>
    Public Sub UpdateValues()
        Dim result As Boolean = False
        Dim UKey As String = _WebServices.GetUKey()
        Dim LK As String = _WebServices.GetSerialKey()
        Dim LADT As String = _WebServices.GetLicenseActivatedDate()
        Dim LEXP As String = _WebServices.GetLicenseExpiryDays().ToString
        Dim RST As String = "0"
        Dim SYNC As String = Now.ToString("dd/MM/yyyy hh:mm:ss tt")
        Dim LTYPE As String = GetCompanyType()
        Dim strData As String = ""

        strData = "UKEY=" & UKey & " &LKEY=" & LK & " &LEXP=" & LEXP & "&LADT=" & LADT & "&LST_SYNC=" & SYNC & "&LRSET=" & RST & "&LTYPE=" & LTYPE
        _WebServices.UpdateLicenseData(strData)
    End Sub
    ''' <summary>
    ''' Reads the nature of the lowest-coid company registered for database garretra20172018.
    ''' Returns an empty string when no row exists, or when the query fails, after a message box.
    ''' </summary>
    Private Function GetCompanyType() As String
        Dim LTYPE As String = ""
        Dim strSQL As String = ""
        Dim dt As New DataTable
        Try
            strSQL = "select companynature from defaultsas.existedcompanyinfo where (databasenme='garretra20172018') " & _
                                    "order by coid limit 1;"
            dt = _COMN.GetData(strSQL, _CONN, False)
            If dt.Rows.Count > 0 Then
                LTYPE = CStr(dt.Rows(0)("companynature"))

            End If

        Catch ex As Exception
            LTYPE = ""
            MessageBox.Show("[GetCompanyType] " & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return LTYPE
    End Function

    ''' <summary>
    ''' Releases the helper objects; any error from closing the web services is ignored.
    ''' </summary>
    Public Sub CloseWebTasks()
        Try
            _COMN = Nothing
            _WebServices.CloseWebServices()
            _WebServices = Nothing
        Catch ex As Exception
        End Try
    End Sub

End Class
