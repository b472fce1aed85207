' Opens a form listing outstanding entries, either shown for the user to filter or preset to one
' party and previewed straight away. The constructor opens a MySQL connection from the connection
' string fetched for the given database name. Both entry points copy their arguments into the
' form's shared fields and set the title before calling SetCtrls. Every data helper then reads
' through that one open connection.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Validators
Imports System.ComponentModel
Imports GARRETRA.Common
Imports DevExpress.XtraEditors.Controls

Partial Public Class xtraPartyPendlst
    Inherits DevExpress.XtraEditors.XtraForm

    Private _COMN_CTRLS As New ControlBindings
    Private _reportTble As New DataTable
    Private _COMN_FUNC As New comfunc

    Private validator As New verify

    Sub New(ByVal databasename As String)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _Services = New RaldaDor.Services.Fetch(databasename)
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        ' Opened here so that the later helper calls can use _CONN; if the connection fails, the
        ' exception leaves the constructor.
        _CONN.Open()
    End Sub

    Public Sub xShow(ByVal parant As Form, ByVal pCompanyID As Integer, ByVal MenuTag As Integer, ByVal pRepFilePath As String, ByVal pFormatFile As String, ByVal userid As Integer, ByVal CoNature As String, ByVal SetLastUsedFormat As Boolean, ByVal AccountYear As String)

        MdiParent = parant
        _COMPANYID = pCompanyID
        _REPX_PATH = pRepFilePath
        _REPX_FILE = pFormatFile
        _REP_TAG = MenuTag
        _USERID = userid
        _CONATURE = CoNature
        _AccountYear = AccountYear
        ' A blank or whitespace-only format name falls back to the generic "OUTSTANDING LIST"
        ' title.
        If pFormatFile.Trim.Length > 0 Then
            Me.Text = "Outstanding - " & pFormatFile
            txt_rep_title.Text = pFormatFile
        Else
            Me.Text = "Outstanding"
            txt_rep_title.Text = "OUTSTANDING LIST"
        End If

        Me.SetCtrls()

        ' The caption above keeps the passed format name even when this swaps in the last used
        ' file.
        If SetLastUsedFormat Then _REPX_FILE = _COMN_FUNC.GetLastUsedRepxFile(_REP_TAG, _CONN)

        ' Saved control values are keyed by menu tag, upper-cased format name and user id.
        _COMN_FUNC.GetWinRepCtrlData(layoutMainCtrl, _REP_TAG, _REPX_FILE.ToUpper(), _CONN, _USERID)
        Me.Show()
    End Sub
    Public Sub xLoadFromCompaire(ByVal parant As Form, ByVal pCompanyID As Integer, ByVal MenuTag As Integer, ByVal pRepFilePath As String, ByVal pFormatFile As String, ByVal userid As Integer, ByVal CoNature As String, ByVal SetLastUsedFormat As Boolean, ByVal partyid As Integer, ByVal checkoldYear As Boolean, ByVal AccountYear As String)

        Me.MdiParent = parant
        _COMPANYID = pCompanyID
        _REPX_PATH = pRepFilePath
        _REPX_FILE = pFormatFile
        _REP_TAG = MenuTag
        _USERID = userid
        _CONATURE = CoNature
        _AccountYear = AccountYear
        If pFormatFile.Trim.Length > 0 Then
            Me.Text = "Outstanding - " & pFormatFile
            txt_rep_title.Text = pFormatFile
        Else
            Me.Text = "Outstanding"
            txt_rep_title.Text = "OUTSTANDING LIST"
        End If

        Me.SetCtrls()

        ' Moves the start date back to 1 January 2010 so that older entries are included.
        If checkoldYear Then
            txtFromDate.EditValue = DateTime.Parse("01/01/2010")
        End If

        ' Party and accounts must be set before PrintPreview so the preview reflects them.
        cmbchkParty.SetEditValue(partyid)
        SetBookAccounts()
        PrintPreview()
        Me.Show()
    End Sub
    Private Sub SetBookAccounts()
        Dim strsql As String = ""
        Dim tb As New DataTable
        Dim strmenu As String = ""
        Try
            ' Builds a comma-joined ID list, e.g. rows 5 and 9 give "5,9,", which is trimmed to
            ' "5,9". No rows leaves the account selection unchanged, and any error is swallowed.
            strsql = "select AcTrnasID from menumaster where (MenuType between 200 and 299)"
            tb = _COMN_FUNC.GetData(strsql, _CONN, False)
            If tb.Rows.Count > 0 Then
                For Each row As DataRow In tb.Rows
                    strmenu &= row("AcTrnasID") & ","
                Next
                strmenu = Mid(strmenu, 1, strmenu.Length - 1)
                cmbchkAccount.SetEditValue(strmenu)
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
