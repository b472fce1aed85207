' Lists every account from the AccountMaster table in a selectable grid and prints one account
' document for each selected row. The constructor opens a MySQL connection for Load to fill the
' grid. OK reads the grid's selection and runs a separate PrintSamples object for each value. The
' connection is closed when the form closes.
Imports RaldaDor.Services
Imports Xceed.Grid
Imports MySql.Data.MySqlClient
Imports Xceed.Grid.Editors
Imports System
Imports System.Drawing.Imaging
Imports System.ComponentModel
Imports System.Runtime.InteropServices.Marshal
Imports Xceed.Grid.ExcelLikeHelper
Imports Xceed.Editors
Imports PrintSample
Public Class frmEnvelopPrinting

    Private Services As RaldaDor.Services.Fetch
    Private conn As MySqlConnection
    ''' <summary>
    ''' Kept so that each PrintSamples created in btnOk_Click works against the same database as the
    ''' grid.
    ''' </summary>
    Private _DatabaseName As String = ""
    Private Sub frmEnvelopPrinting_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim sSql As String = ""
        Dim dt As New DataTable
        ' "order by 2" sorts on PartyName. MySQL's concat returns NULL for the whole Address when
        ' any of the three parts is NULL.
        sSql = "select a.trnasid, a.AcName PartyName, concat(a.`AcFlatNo`, ' ', a.`AcStreetRd`, ' ',a.`AcOthers`) Address,   " & _
                "a.`CityName` from  AccountMaster a  order by 2;"
        Using da As New MySqlDataAdapter(sSql, conn)
            da.Fill(dt)
        End Using
        grdListAccounts.LoadCursor(dt, "", False, 0, False, "", "SELECTION", "sFieldText")
    End Sub

    Public Sub New(ByVal databasename As String)

        ' This call is required by the designer.
        InitializeComponent()
        _DatabaseName = databasename
        ' Services must exist before the connection, because it supplies the connection string.
        Services = New RaldaDor.Services.Fetch(databasename)
        conn = New MySqlConnection(Services.GetConnectionString)
        conn.Open()
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim sValue As String = MIVOTOR.Class1.ArrayToStrList(grdListAccounts.GetValue())
        ' The joined string is used only to test for an empty selection; the loop reads GetValue
        ' directly.
        If sValue <> "" Then
            For ict As Integer = 0 To grdListAccounts.GetValue().Count - 1
                Dim cClass As New PrintSamples(_DatabaseName)
                ' Each selected value is cast to Integer, so a value that cannot convert throws
                ' here and stops the remaining prints.
                cClass.nTransid = CType(grdListAccounts.GetValue()(ict), Integer)
                cClass.ShowMe("Windows", "Account Print", "", 0, 1, True)
                ' Each account gets a fresh PrintSamples object, which is disposed before the next
                ' one is created.
                cClass.Dispose()
            Next
        Else
            MessageBox.Show("No data are Selected", "GARRETRA Message", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If


    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub frmEnvelopPrinting_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' The main window shows this form with ShowDialog and never disposes it, so the
        ' connection is closed when the form closes; Load's Fill opens it again on a new showing.
        conn.Close()
    End Sub
End Class
