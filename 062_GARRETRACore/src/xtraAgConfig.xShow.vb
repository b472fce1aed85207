' Agency configuration form that keeps its own MySQL connection from the moment it is built until
' it closes. The constructor opens the connection, xShow prepares the controls, fills the pad
' combo and shows the form modelessly over its owner, and closing runs CloseMe to release
' everything. Queries that need the agency database switch to it and always switch back to
' defaultsas afterwards.
Imports System.ComponentModel
Imports GARRETRA.Common
Imports RaldaDor.Core
Imports MySql.Data.MySqlClient
Imports RaldaDor.Models
Imports DevExpress.XtraEditors
Partial Public Class xtraAgConfig
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' The connection opens here and stays open for the form's whole lifetime, so every later query
    ''' reuses it.
    ''' </summary>
    Sub New(ByVal databasename As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _DATABASE = databasename
        _COMNFUNC = New comfunc
        _READER = New ConfigReader
        _Services = New RaldaDor.Services.Fetch("defaultsas")
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        Try
            _CONN.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' On failure the form disposes itself, which is why xShow returns at once when
            ' IsDisposed is set.
            CloseMe()
        End Try
    End Sub
    Sub xShow(ByVal parant As Form, ByVal UserID As Integer)
        If Me.IsDisposed Then Exit Sub
        _PARANTFRM = parant
        Me.Text = "Configuration [Agency]"
        ' These controls start disabled and stay that way until CHK_DET_PUCH is checked.
        Me.CMB_EPT.Enabled = False
        Me.CHK_ENBL_PURCH_ORDER.Enabled = False
        CHK_ENBL_PURCH_ORDER.Checked = False
        Me.TXT_DHARA_DAYS.Enabled = False
        Me.RB_PAY_SMS.Enabled = False
        CMB_PAYSLP_TYPE.SelectedIndex = 0
        LoadAgencyEPTs()
        ' LoadTags runs only when a configuration row exists for module NONE and id 0; otherwise
        ' the defaults set above remain.
        If _READER.IsConfigurationExists(Enumerations.SASMODULES.NONE, _CONN, 0) Then
            LoadTags()
        End If
        ' Auditors do not see the LCTRL_LDAYS layout item.
        If _COMNFUNC.IsUserIsAuditor(UserID, _CONN) Then
            Me.LCTRL_LDAYS.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        End If
        Me.Show(_PARANTFRM)
    End Sub
    ''' <summary>
    ''' Runs both from a failed constructor and from FormClosing. Disposal errors are swallowed, but
    ''' Finally still closes an open connection.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _COMNFUNC = Nothing
            _READER = Nothing
            _Services = Nothing
            Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If Not IsNothing(_CONN) Then
                If Not _CONN.State = ConnectionState.Closed Then
                    _CONN.Close()
                End If
            End If

        End Try

    End Sub
    Private Sub LoadAgencyEPTs()
        ' Lists the pads whose names start with AG, sorted by name.
        Dim _CMDTXT As String = "select TrnasID,PadName from inputdesign_master where (PadName like 'AG%') order by PadName;"
        Dim _DT As New DataTable
        Try
            ' Queries the database given to the constructor. Finally restores defaultsas even when
            ' the query fails, so later calls on the shared connection see the default database.
            _CONN.ChangeDatabase(_DATABASE)
            _DT = _Services.ExecuteQuery(_CMDTXT, _CONN).Tables(0)
            With CMB_EPT
                .Properties.BeginUpdate()
                .Properties.Items.Clear()
                ' A blank entry with id 0 comes first, and SelectedIndex 0 makes it the default
                ' choice.
                .Properties.Items.Add(New ItemData2("", 0))
                For Each _ROW As DataRow In _DT.Rows
                    .Properties.Items.Add(New ItemData2(_ROW.Item("PadName"), _ROW.Item("TrnasID")))
                Next
                .Properties.EndUpdate()
                .SelectedIndex = 0
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[LoadAgencyEPTs]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK)
        Finally
            _CONN.ChangeDatabase("defaultsas")
        End Try
    End Sub
    Private Sub xtraConfig_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub
    Private Sub xtraagConfig_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Ctrl+S runs the OK handler only when neither Shift nor Alt is held.
        If e.Control And (Not e.Shift) And (Not e.Alt) Then
            If e.KeyCode = Keys.S Then btnOK.PerformClick()
        End If
    End Sub

    Private Sub CHK_DET_PUCH_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_DET_PUCH.CheckedChanged
        If CHK_DET_PUCH.Checked = True Then
            CMB_EPT.Enabled = True
            CHK_ENBL_PURCH_ORDER.Enabled = True
        Else
            CMB_EPT.Enabled = False
            ' Clearing the purchase-order box before disabling it stops it from staying checked
            ' while it is locked.
            CHK_ENBL_PURCH_ORDER.Checked = False
            CHK_ENBL_PURCH_ORDER.Enabled = False
        End If
    End Sub

    Private Sub CMB_EPT_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_EPT.SelectedIndexChanged
        With CType(CMB_EPT.Properties.Items(CMB_EPT.SelectedIndex), ItemData2)
            ' Tag keeps the chosen pad's TrnasID, which SaveTags stores.
            CMB_EPT.Tag = .Text
        End With
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Close raises FormClosing, which runs CloseMe.
        Me.Close()
    End Sub

End Class
