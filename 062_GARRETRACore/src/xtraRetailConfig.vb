' Edits the retailer sales module's configuration in the config table, using a ConfigReader over
' one MySQL connection that the constructor opens. xShow sets defaults on the controls. If the
' module already has stored configuration, LoadTags overwrites those defaults before the form is
' shown. Saving deletes all of the module's config rows and then writes one value for each tag
' handled in SaveTags. CloseMe releases the reader, helpers and connection, both on closing and
' when the constructor cannot open the connection.
Imports MySql.Data.MySqlClient
Imports GARRETRA


Public Class xtraRetailConfig
    Private _Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Every read and write on this form uses this connection, which stays open from construction
    ''' until CloseMe.
    ''' </summary>
    Private _CONN As MySqlConnection
    Private _DATABASE As String
    Private _READER As ConfigReader
    Private _COMNFUNC As Common.comfunc

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _COMNFUNC = New Common.comfunc
        _READER = New ConfigReader
        ' This Fetch instance supplies the connection string and also runs the delete statement in
        ' SaveTags.
        _Services = New RaldaDor.Services.Fetch("defaultsas")
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        Try
            _CONN.Open()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[New]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' A failed open disposes the form and clears _READER, so a later xShow returns without
            ' showing anything.
            Me.CloseMe()
        End Try
    End Sub

    Public Sub xShow(ByVal parant As System.Windows.Forms.Form)
        ' Guards against a form that the constructor's failure path has already disposed.
        If _READER Is Nothing OrElse Me.IsDisposed Then Exit Sub
        Me.Text = "Configuration [Retailers]"
        '
        CMB_DEV_SALE.SelectedIndex = 1
        CHK_TARE.Enabled = False
        ' Without stored configuration, the defaults set above are what the first save writes.
        If _READER.IsConfigurationExists(Enumerations.SASMODULES.RETAILER_SALES, _CONN, 0) Then
            LoadTags()
        End If

        Me.Show(parant)
    End Sub

    ''' <summary>
    ''' Disposal happens inside Try, and the connection is closed in Finally, so it still closes if
    ''' Dispose throws; the empty Catch discards that error.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _COMNFUNC = Nothing
            _READER = Nothing
            _Services = Nothing
            MyBase.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If Not IsNothing(_CONN) Then
                If _CONN.State <> ConnectionState.Closed Then
                    _CONN.Close()
                End If
            End If
        End Try
    End Sub

    Private Sub xtraConfig_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Sub xtraagConfig_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Ctrl+S without Shift or Alt acts as the OK button, so it saves and closes in the same
        ' way.
        If (e.Control And Not e.Shift) And (Not e.Alt) Then
            If e.KeyCode = Keys.S Then
                btnOK.PerformClick()
            End If
        End If
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns True only when the delete succeeds and no SaveValue call throws; if ExecuteQuery
    ''' returns False, nothing is written and no message is shown.
    ''' </summary>
    Private Function SaveTags() As Boolean
        Dim _RET As Boolean = False
        Dim sSQL As String = ""
        ' Values are written in enum order, and a tag with no Case below loses its row to the
        ' delete without getting a new one.
        Dim _Tags() As Integer = [Enum].GetValues(GetType(Enumerations.ConfigTags))
        Try
            ' With no wildcard in the pattern, LIKE matches only rows whose module text equals the
            ' enum name.
            sSQL = "delete from config where (MODULE like '" & Enumerations.SASMODULES.RETAILER_SALES.ToString & "');"
            If _Services.ExecuteQuery(sSQL, True, _CONN) Then
                For Each _Tag As Integer In _Tags
                    Select Case _Tag
                        Case Enumerations.ConfigTags.DEV_SALE
                            _READER.SaveValue(Enumerations.ConfigTags.DEV_SALE, CMB_DEV_SALE.Text, Enumerations.SASMODULES.RETAILER_SALES, "", _CONN, 0)
                        Case Enumerations.ConfigTags.PACKTARE
                            _READER.SaveValue(Enumerations.ConfigTags.PACKTARE, IIf(CHK_TARE.Checked, "1", "0"), Enumerations.SASMODULES.RETAILER_SALES, "", _CONN, 0)
                        Case Enumerations.ConfigTags.SALE_CASHID
                            ' Val reads leading digits and gives 0 otherwise, so "12A" is saved as
                            ' 12 and "A12" as 0.
                            _READER.SaveValue(Enumerations.ConfigTags.SALE_CASHID, Val(TXT_PARTYID.Text), Enumerations.SASMODULES.RETAILER_SALES, "", _CONN, 0)
                        Case Enumerations.ConfigTags.PRNTRON_UPD
                            _READER.SaveValue(Enumerations.ConfigTags.PRNTRON_UPD, IIf(CHK_PRNT_UPD.Checked, "1", "0"), Enumerations.SASMODULES.RETAILER_SALES, "", _CONN, 0)
                        Case Enumerations.ConfigTags.SALE_RNDOF2_5
                            _READER.SaveValue(Enumerations.ConfigTags.SALE_RNDOF2_5, IIf(CHK_RNDON5.Checked, "1", "0"), Enumerations.SASMODULES.RETAILER_SALES, "", _CONN, 0)
                        Case Enumerations.ConfigTags.UNICODE_SORDR
                            _READER.SaveValue(Enumerations.ConfigTags.UNICODE_SORDR, IIf(CHK_UCODE_SORDR.Checked, "1", "0"), Enumerations.SASMODULES.RETAILER_SALES, "", _CONN, 0)
                        Case Enumerations.ConfigTags.BLK_SALE_UPD
                            _READER.SaveValue(Enumerations.ConfigTags.BLK_SALE_UPD, IIf(CHK_BLK_SALE_UPD.Checked, "1", "0"), Enumerations.SASMODULES.RETAILER_SALES, "", _CONN, 0)
                        Case Enumerations.ConfigTags.BLK_SR_UPD
                            _READER.SaveValue(Enumerations.ConfigTags.BLK_SR_UPD, IIf(CHK_BLK_SR_UPD.Checked, "1", "0"), Enumerations.SASMODULES.RETAILER_SALES, "", _CONN, 0)
                        Case Enumerations.ConfigTags.BLK_STK_SALE
                            _READER.SaveValue(Enumerations.ConfigTags.BLK_STK_SALE, IIf(CHK_BLK_STK_SALE.Checked, "1", "0"), Enumerations.SASMODULES.RETAILER_SALES, "", _CONN, 0)
                    End Select
                Next

                _RET = True
            End If
        Catch ex As Exception
            _RET = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[SaveTags]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK)
        End Try
        Return _RET
    End Function

    ''' <summary>
    ''' Check boxes take the stored "1"/"0" values through implicit conversion to Boolean; if any
    ''' read throws, the controls after it keep their current values.
    ''' </summary>
    Public Sub LoadTags()
        Try
            CMB_DEV_SALE.Text = _READER(Enumerations.ConfigTags.DEV_SALE, _CONN, 0)
            CHK_TARE.Checked = _READER(Enumerations.ConfigTags.PACKTARE, _CONN, 0)
            TXT_PARTYID.Text = _READER(Enumerations.ConfigTags.SALE_CASHID, _CONN, 0)
            CHK_PRNT_UPD.Checked = _READER(Enumerations.ConfigTags.PRNTRON_UPD, _CONN, 0)
            CHK_RNDON5.Checked = _READER(Enumerations.ConfigTags.SALE_RNDOF2_5, _CONN, 0)
            CHK_UCODE_SORDR.Checked = _READER(Enumerations.ConfigTags.UNICODE_SORDR, _CONN, 0)
            CHK_BLK_SALE_UPD.Checked = _READER(Enumerations.ConfigTags.BLK_SALE_UPD, _CONN, 0)
            CHK_BLK_SR_UPD.Checked = _READER(Enumerations.ConfigTags.BLK_SR_UPD, _CONN, 0)
            CHK_BLK_STK_SALE.Checked = _READER(Enumerations.ConfigTags.BLK_STK_SALE, _CONN, 0)
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[LoadTags]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK)
        End Try
    End Sub

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        ' The form stays open when saving fails, so the user can correct the input and try again.
        If SaveTags() Then
            Me.Close()
        End If
    End Sub

    Private Sub CMB_DEV_SALE_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CMB_DEV_SALE.SelectedIndexChanged
        ' Tare is available only for index 2. Leaving index 2 clears a checked box, while
        ' selecting index 2 leaves the box as it was.
        CHK_TARE.Enabled = (CMB_DEV_SALE.SelectedIndex = 2)
        If CHK_TARE.Checked Then
            CHK_TARE.Checked = (CMB_DEV_SALE.SelectedIndex = 2)
        End If
    End Sub

End Class
