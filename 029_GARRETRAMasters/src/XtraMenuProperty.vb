' Shows the stored properties of one menu point. The constructor opens a MySQL connection through
' the Fetch service for the named database. XShow loads the menu's data into the labels and shows
' the form with the caller's form as owner; if loading fails, it tears the form down instead. The
' FormClosed handler releases the service, the form and the connection. Clicking the EPT name
' hands over to the pad designer and closes this window.
Imports MySql.Data

Public Class XtraMenuProperty
    Private Companyid As Integer
    ''' <summary>
    ''' Taken from the last row LoadDetails reads; it stays zero when no row comes back, and zero
    ''' blocks opening the designer.
    ''' </summary>
    Private ept_id As Integer
    Private Services As RaldaDor.Services.Fetch
    Private conn As MySql.Data.MySqlClient.MySqlConnection
    Private parentfrm As Form
    Public Sub New(ByVal databaseName As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Companyid = 0
        ept_id = 0
        Me.MdiParent = Nothing
        Services = New RaldaDor.Services.Fetch(databaseName)
        conn = New MySql.Data.MySqlClient.MySqlConnection(Services.GetConnectionString)
        ' The connection stays open for the form's whole life and is released only in the
        ' FormClosed handler.
        conn.Open()
    End Sub

    Sub XShow(ByVal mdiParent As System.Windows.Forms.Form, ByVal pmenuType As Integer, ByVal pCompanyid As Integer)
        Companyid = pCompanyid
        parentfrm = mdiParent
        If (LoadDetails(pmenuType) = True) Then
            Me.Show(parentfrm)
        Else
            ' The form was never shown, so FormClosed would never fire; the handler is called
            ' directly to release the service and the connection.
            eptPropfrm_FormClosed(Nothing, Nothing)
        End If
    End Sub

    Private Sub eptPropfrm_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            Services.Dispose()
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            If Not IsNothing(conn) Then
                ' The connection is disposed only when it is not already closed.
                If conn.State <> ConnectionState.Closed Then
                    conn.Dispose()
                End If
            End If

        End Try
    End Sub


    Private Function LoadDetails(ByVal pMenuType As Integer) As Boolean
        Dim exist As Boolean = False
        ept_id = 0
        Try

            Me.Cursor = Cursors.WaitCursor

            ' Every row writes to the same controls, so with several rows the last one wins. With
            ' no rows nothing is filled in and ept_id stays 0, yet exist still becomes True.
            For Each item As DataRow In Services.GetMenuWithEPT(pMenuType, conn).Rows
                Me.Text = item("MenuDesc") & " - Menu Point Properties"
                txt_menu.Text = item("MenuDesc")
                txt_tooltp.Text = item("tultip")
                TxtmenuType.Text = item("MenuType")
                Dim shortentryType As String = item("shortentry").ToString()
                ' Any code other than "0", "1" or "2" leaves lbl_Short as it was.
                Select Case shortentryType
                    Case "0"
                        lbl_Short.Text = "Default"
                    Case "1"
                        lbl_Short.Text = "Short"
                    Case "2"
                        lbl_Short.Text = "Minimal"
                End Select
                ' A menu_for of "T", in either case, marks a transaction menu, for which the
                ' transaction type, taka-wise and auto-out settings are shown as not applicable.
                If item("menu_for").ToString().ToUpper = "T" Then
                    lbl_trType.Text = "Not applicable"
                    lbl_takawise.Text = "Not applicable"
                    If item("RefAcName") = "" Then
                        lbl_ref_ac.Text = "Not referred"
                    Else
                        lbl_ref_ac.Text = item("RefAcName")
                    End If
                    lbl_autoout.Text = "Not applicable"
                Else

                    lbl_trType.Text = item("trans_type")
                    lbl_takawise.Text = IIf((item("taka_wise").ToString() = "1"), "Enabled", "Disabled")
                    If item("RefAcName") = "" Then
                        lbl_ref_ac.Text = "Not referred"
                    Else
                        lbl_ref_ac.Text = item("RefAcName")
                    End If
                    lbl_autoout.Text = IIf((item("out_after_purch").ToString() = "1"), "Enabled", "Disabled")
                End If
                ' For example, menu_for "t" with ParantMenu "Sales" gives "Transaction; Sales".
                lbl_parent.Text = IIf(item("menu_for").ToString().ToUpper() = "T", "Transaction; ", "Inventories; ").ToString() & item("ParantMenu").ToString()

                If item("MenuAcName") = "" Then
                    lbl_ac.Text = "Not referred"
                Else
                    lbl_ac.Text = item("MenuAcName")
                End If
                lbl_ept_name.Text = item("PadName")
                ept_id = item("ept_id")
            Next
            ' Reached only when no row read throws; any exception, such as a missing column, shows
            ' a warning and returns False.
            exist = True
        Catch ex As Exception
            MessageBox.Show(ex.Message & " [LoadDetails]", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            Me.Cursor = Cursors.Default

        End Try
        Return exist
    End Function


    Private Sub BtnClose_Click(sender As Object, e As EventArgs) Handles BtnClose.Click
        Me.Close()
    End Sub


    Private Sub txt_menu_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_menu.KeyPress
        ' Enter, character code 13, moves focus to the next control as Tab would.
        If Asc(e.KeyChar) = 13 Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txt_tooltp_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_tooltp.KeyPress
        If Asc(e.KeyChar) = 13 Then BtnClose.Focus()
    End Sub

    Private Sub lbl_ept_name_Click(sender As Object, e As EventArgs) Handles lbl_ept_name.Click
        If ept_id > 0 Then
            ' The designer is given the database name from the same service, so it works against
            ' the same database.
            Dim eptdesignerfrm As New InputPadDesigner.XtraEPTDesigner(Services.GetConnectedDatabaseName)
            eptdesignerfrm.XShow(parentfrm, Companyid, lbl_ept_name.Text)
            ' Closing this form after opening the designer runs FormClosed, which disposes this
            ' form's own connection.
            Me.Close()
        Else
            DevExpress.XtraEditors.XtraMessageBox.Show("[Invalid EPT.]", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    Private Sub XtraMenuProperty_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Escape closes the window only when no Ctrl, Shift or Alt modifier is held.
        If Not e.Control And Not e.Shift And Not e.Alt Then
            If e.KeyCode = Keys.Escape Then
                BtnClose.PerformClick()
            End If
        End If
    End Sub
End Class
