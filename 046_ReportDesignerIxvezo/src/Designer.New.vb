Imports System.Data
Imports System.Drawing.Imaging
Imports System.Data.SqlClient
Imports MIVOTOR
Imports System.Data.OleDb
Imports GARRETRA.Users.Manager
Imports System.Windows.Forms
Imports System.Drawing.Printing

Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports MySql.Data.MySqlClient


Partial Public Class Designer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every error is shown in one OK box titled with the application title. ErrGeneratedIN says
    ''' where the error arose and appears in brackets above ErrMsg.
    ''' </summary>
    Private Sub Exceptions(ByVal ErrMsg As String, ByVal ErrGeneratedIN As String)
        MessageBox.Show("An exception was encountered." & vbCrLf &
                        "Please contact the Software Vendor to inform about this exception." & vbCrLf &
                        "Sorry for the inconvenience." & vbCrLf & vbCrLf &
                        "Exception Description: [ " & ErrGeneratedIN & " ]" & vbCrLf &
                        ErrMsg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Exit Sub
    End Sub

    ''' <summary>
    ''' Opens a MySQL connection while the form is built. Errors are passed on to the caller, so if Fetch
    ''' or Open throws, the exception leaves New and no form is returned.
    ''' </summary>
    Public Sub New(ByVal DatabaseName As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call. 

        _UserID = 0
        _ScreenWidth = 0

        Services = New RaldaDor.Services.Fetch(DatabaseName)
        conn = New MySqlConnection(Services.GetConnectionString)
        ' Open must come before ChangeDatabase, which only works on an open connection.
        conn.Open()
        ' The working schema is the prefix from Services followed by "defaultsas", e.g. prefix
        ' "abc" gives "abcdefaultsas".
        Try
            conn.ChangeDatabase(Services.GetDBPrefix + "defaultsas")
        Catch
            conn.Close()
            Throw
        End Try
        ' Set only after the connection has opened. If Open or ChangeDatabase throws, this line is
        ' never reached.
        _DatabaseName = DatabaseName
    End Sub

    ''' <summary>
    ''' Each form instance gets its own DataTable, created before the constructor body runs.
    ''' </summary>
    Friend dTable As New DataTable
    ''' <summary>
    ''' Holds an empty string until the constructor copies in the name passed to New.
    ''' </summary>
    Dim _DatabaseName As String = ""
End Class
