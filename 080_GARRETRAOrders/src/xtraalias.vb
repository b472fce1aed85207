' Shows a modal dialog for editing a party and its description, and returns what was entered as a
' DataTable. xShow adds the two columns, prefills the text boxes, then blocks in ShowDialog until
' a button closes the form. Save adds one trimmed row; Cancel sets the table to Nothing, so the
' caller gets Nothing. Escape and Ctrl+S trigger those same buttons.
Option Explicit On
Public Class xtraalias
    Private dTBle As New DataTable
    Public Sub New()
        InitializeComponent()
    End Sub
    Public Function xShow(ByVal parant As Form, ByVal ptop As Integer, ByVal party As String, ByVal desc As String) As DataTable
        Me.Text = "Party Info"
        SetdtCols(party, desc)
        Me.Top = ptop
        Me.Left = 70
        ' ShowDialog returns only after the form closes, so the table returned next already
        ' reflects Save or Cancel; closing any other way returns the table with columns but no
        ' rows.
        Me.ShowDialog(parant)
        Return dTBle
    End Function

    Private Sub SetdtCols(ByVal party As String, ByVal padd As String)
        Dim rw As DataRow
        Try
            ' The table starts with no columns, so they must exist before btnSave_Click fills a
            ' row.
            dTBle.Columns.Add("party", GetType(String)).DefaultValue = ""
            dTBle.Columns.Add("desc", GetType(String)).DefaultValue = ""
            Me.TXT_PARTY.Text = party
            Me.TXT_DESC.Text = padd
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetdtCols]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            rw = Nothing
        End Try
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim rw As DataRow
        Try
            rw = dTBle.NewRow
            rw("party") = Me.TXT_PARTY.Text.Trim
            rw("desc") = Me.TXT_DESC.Text.Trim
            dTBle.Rows.Add(rw)
            Me.Close()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Save]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            rw = Nothing
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        dTBle = Nothing
        Me.Close()
    End Sub
    Private Sub xtraalias_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Escape counts only when no modifier key is held.
        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.Escape Then
                btnCancel.PerformClick()
            End If
        End If
        If e.Control = True And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.S Then
                btnSave.PerformClick()
            End If
        End If
    End Sub
End Class
