' Sets up the GSTR-2B form. The constructor builds the helper objects and opens a MySQL connection
' from the Fetch service's connection string. Xshow then attaches the form to an MDI parent,
' records the company id and shows the form only if SetCtrls succeeds. Both failure paths go
' through CloseMe, which releases the table, the helpers, the form and the connection. The action
' combo decides whether the apply button can be used.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls

Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports GARRETRA.Validators
Imports RaldaDor.Services

Partial Public Class xtraGSTR2B
    Inherits DevExpress.XtraEditors.XtraForm

    Public Sub New(ByVal databasename As String)
        InitializeComponent()

        Me.dtble_PR = New DataTable
        Me.services = New Fetch(databasename)
        Me.comnFunc = New comfunc
        Me.ctrlBind = New ControlBindings
        Me.dataSaver = New GARRETRA.Common.DataSaver
        Me.validator = New verify

        ' If the open fails, the error is reported and the form is torn down at once, so the
        ' constructor returns an already disposed form.
        Try
            Me.mysqlConn = New MySqlConnection(Me.services.GetConnectionString)
            Me.mysqlConn.Open()

        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Call Me.CloseMe()
        End Try
    End Sub

    Public Sub Xshow(ByVal parant As Form, ByVal companyid As Integer)
        Me.Text = "GSTR-2B"

        Me.MdiParent = parant
        Me.company_id = companyid

        ' Xshow must follow the constructor; when SetCtrls returns False the form is disposed
        ' without ever appearing.
        If Me.SetCtrls() Then
            Me.Show()
        Else
            Call Me.CloseMe()
        End If

    End Sub

    Private Sub BtnActionAply_Click(sender As Object, e As EventArgs) Handles BtnActionAply.Click
        ' Button2 makes No the default, so pressing Enter cancels; the view returns to the first
        ' tab only when UpdateData reports success.
        If XtraMessageBox.Show("Are you sure you want to " & Me.CmbAction.Text & "?", My.Application.Info.Title, MessageBoxButtons.YesNo, _
            MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
            If Me.UpdateData Then
                Me.TabCtrl.SelectedTabPageIndex = 0
            End If
        End If

    End Sub

    Private Sub BtnBack_DataView_Click(sender As Object, e As EventArgs) Handles BtnBack_DataView.Click
        Me.TabCtrl.SelectedTabPage = Me.XtraTPHome
    End Sub

    Private Sub BtnBack_PrintView_Click(sender As Object, e As EventArgs) Handles BtnBack_PrintView.Click
        Me.TabCtrl.SelectedTabPage = Me.XtraTPHome
    End Sub

    Private Sub BtnClose_Click(sender As Object, e As EventArgs) Handles BtnClose.Click
        Me.Close()
    End Sub

    Private Sub BtnEdtExcel_ButtonClick(sender As Object, e As ButtonPressedEventArgs) Handles BtnEdtExcel.ButtonClick
        Me.BtnEdtExcel.Text = Me.ShowOpenFileDialog
    End Sub

    Private Sub CloseMe()
        Try
            If Not IsNothing(Me.dtble_PR) Then Me.dtble_PR.Dispose()
            Me.services = Nothing
            Me.comnFunc = Nothing
            Me.ctrlBind = Nothing
            Me.dataSaver = Nothing
            Me.validator = Nothing

            Me.Dispose(True)

            GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            ' This runs even when teardown threw. State converts to Boolean, and Closed is zero,
            ' so only a connection that is not closed gets disposed.
            If Not IsNothing(Me.mysqlConn) Then
                If Me.mysqlConn.State Then Me.mysqlConn.Dispose()
            End If
        End Try

    End Sub

    Private Sub CmbAction_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbAction.SelectedIndexChanged
        Me.BtnActionAply.Text = "Apply [Ctrl+S]"
        ' Any other action text keeps the button's current enabled state, with the caption reset
        ' to Apply.
        If Me.CmbAction.Text = "No Action" Then
            Me.BtnActionAply.Enabled = False
            Exit Sub

        ElseIf Me.CmbAction.Text = "Export Data to Excel" Then
            Me.BtnActionAply.Enabled = True
            Me.BtnActionAply.Text = "Export [Ctrl+S]"
        End If

    End Sub

End Class
