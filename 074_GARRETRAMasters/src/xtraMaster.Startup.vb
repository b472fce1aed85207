' Opens a master-entry form for a new account or a new agent against the named MySQL database. The
' constructor creates the helper objects and opens the shared connection, reporting any failure
' and calling CloseMe. ShowGUI then stores the company, user and year context, titles the form and
' calls SetCtrls. Account entry opens modeless, while agent entry opens modal and returns the
' agent table.
Imports System.ComponentModel
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports GARRETRA.License
Imports RaldaDor
Imports GARRETRA.Options.Interface

Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.Data


Partial Public Class xtraMaster
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Variable and Object"

    Dim BckgrndWkr_GSTIN As New BackgroundWorker
    Dim BckgrndWkr_Track_Return As New BackgroundWorker
    ''' <summary>
    ''' Chooses the mode in ShowGUI: False gives a modeless account form, True gives a modal agent
    ''' dialog that returns data.
    ''' </summary>
    Private _ADD_NEW_AGENT As Boolean = False
    Private _DATA_AUTO_LOADING As Boolean = False
#End Region
#Region "Form Events"


    Public Sub New(ByVal databasename As String)
        InitializeComponent()
        _DBNAME = databasename
        _dTble = New DataTable
        _DTBLE_AGENT_DATA = New DataTable
        _WebService = New WebService
        _Services = New Services.Fetch(databasename)
        _COMN = New comfunc
        _CTRLBIND = New ControlBindings

        Try
            ' _Services must already exist because the connection string comes from the Fetch
            ' service built for this database name.
            _CONN = New MySqlConnection(_Services.GetConnectionString)
            _CONN.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CloseMe()
        End Try

    End Sub

    Public Function ShowGUI(ByVal parant As Form, ByVal coid As Integer, ByVal userid As Integer, ByVal conature As String, ByVal acyear As String, Optional ByVal ADD_NEW_AGENT As Boolean = False) As DataTable
        _ADD_NEW_AGENT = ADD_NEW_AGENT
        _COID = coid
        _USERID = userid
        _CONATURE = conature
        _ACYEAR = acyear
        ' False marks this as a new entry, not an edit of an existing record.
        _EDITMODE = False
        If _ADD_NEW_AGENT = False Then
            Me.Text = "Account - New"
        Else
            Me.Text = "Agent - New"
        End If
        ' If SetCtrls returns False, the form is passed to CloseMe and the caller receives
        ' Nothing.
        If SetCtrls() Then
            If _ADD_NEW_AGENT = False Then
                ' Show returns at once, so account mode always gets Nothing from this function.
                Me.Show(parant)
                _COMN.SetEntryEditorColumnWidth(FLX_ACLST, _flxCol.add)
                TXT_GSTIN.SelectAll()
                TXT_GSTIN.Focus()
            Else
                TXT_ACCOUNT.EnterMoveNextControl = True
                _COMN.SetEntryEditorColumnWidth(FLX_ACLST, _flxCol.add)
                ' Focus only succeeds on a visible control, so it is set once the dialog is shown.
                AddHandler Me.Shown, Sub(s As Object, e As EventArgs)
                                         TXT_GSTIN.SelectAll()
                                         TXT_GSTIN.Focus()
                                     End Sub
                ' ShowDialog blocks until the dialog closes, so the returned table holds whatever
                ' the dialog put into it.
                Me.ShowDialog(parant)
                Return _DTBLE_AGENT_DATA
            End If
        Else
            CloseMe()
        End If
        Return Nothing
    End Function

#End Region
#Region "Grid Event"

#End Region
End Class
