' Runs SELECT statements typed into a text box against a MySQL connection and shows the rows in a
' read-only grid. One shared control is handed out through instance, and its first read also
' creates the comfunc helper that the execute path uses for the progress panel and the query. The
' caller must assign the connection before the execute button is pressed.
Imports GARRETRA.Common
Imports DevExpress.XtraSplashScreen
Imports MySql.Data.MySqlClient
Imports System.Text.RegularExpressions

Public Class ucSQLEditor

    Private Shared Comn As comfunc
    Private Shared _instance As ucSQLEditor
    ''' <summary>
    ''' Set only from outside through the write-only property; nothing here opens or closes it.
    ''' </summary>
    Private _MysqlConn As MySqlConnection

    Public WriteOnly Property MySqlConnection() As MySqlConnection
        Set(ByVal value As MySqlConnection)
            _MysqlConn = value
        End Set
    End Property
    Public Shared Property instance() As ucSQLEditor
        Get

            ' Built on first read and docked to fill its parent.
            If _instance Is Nothing Then
                _instance = New ucSQLEditor
                _instance.Dock = DockStyle.Fill
                Comn = New comfunc
            End If
            Return _instance
        End Get
        Set(ByVal Value As ucSQLEditor)
            _instance = Value
        End Set
    End Property


    Private Sub BtnExecute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnExecute.Click
        ExecuteQry()
    End Sub

    Private Sub ExecuteQry()
        Dim _sql As String = TXT_SQL.Text
        Dim _dbtable As New DataTable
        Dim _Splash As IOverlaySplashScreenHandle = Nothing
        Try
            ' Paired with EndUpdate in Finally so the grid is released even when the query throws.
            GridCtrl.BeginUpdate()
            _Splash = Comn.ShowProgressPanel(Me)
            Application.DoEvents()
            ' Only text starting with "select" in any case followed by whitespace is run; any other
            ' statement leaves the grid and message unchanged.
            If Regex.IsMatch(_sql, "^\s*select\s", RegexOptions.IgnoreCase) Then
                _dbtable = Comn.GetData(_sql, _MysqlConn, False)
                LblMsg.Text = _dbtable.Rows.Count & " record(s) found"
                ' Clearing columns and the source first makes the grid build columns for the new
                ' result's shape, not an earlier query's.
                GrdView.Columns.Clear()
                GridCtrl.DataSource = Nothing
                GridCtrl.DataSource = _dbtable
            Else

            End If
        Catch ex As Exception
            ' Failures show in the label instead of propagating.
            LblMsg.Text = "Error: " & ex.Message()
        Finally
            GridCtrl.EndUpdate()
            If Not IsNothing(_dbtable) Then
                _dbtable.Dispose()
            End If

            Comn.CloseProgressPanel(_Splash)
        End Try

    End Sub


    Private Sub ucSQLEditor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LblMsg.Text = " "
        GrdView.OptionsView.ColumnAutoWidth = False
        GrdView.OptionsView.ShowGroupPanel = False
        GrdView.OptionsView.ShowAutoFilterRow = True
        GrdView.OptionsBehavior.Editable = False

        GrdView.BestFitColumns()


        TXT_SQL.SelectAll()

        TXT_SQL.Focus()
    End Sub
End Class
