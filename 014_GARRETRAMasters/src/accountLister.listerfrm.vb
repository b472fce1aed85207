Imports MySql.Data.MySqlClient

Namespace accountLister

    ''' <summary>
    ''' The account lister that the masters open from an account box (accountLister.listerfrm). The
    ''' in-house accountLister library is not in the checkout; this holds what the TDS limit master
    ''' calls: LoadLister lists the accounts whose name starts with the text typed so far, lets the
    ''' user narrow the list and pick one (Enter or double click; Escape cancels), and returns the
    ''' picked account as a one-row table with TrnasID, account and code, or an empty table.
    ''' </summary>
    Public Class listerfrm
        Inherits System.Windows.Forms.Form

        Public Enum ListerEnum As Integer
            Normal = 0
        End Enum

        Private WithEvents txtSearch As New TextBox
        Private WithEvents grdList As New DataGridView
        Private _Accounts As New DataTable
        Private _Picked As DataTable

        Public Sub New()
            Me.Text = "Accounts"
            Me.StartPosition = FormStartPosition.CenterParent
            Me.Size = New Size(460, 380)
            Me.KeyPreview = True
            txtSearch.Dock = DockStyle.Top
            With grdList
                .Dock = DockStyle.Fill
                .ReadOnly = True
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .RowHeadersVisible = False
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .MultiSelect = False
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            End With
            Me.Controls.Add(grdList)
            Me.Controls.Add(txtSearch)
        End Sub

        ''' <summary>
        ''' Reads the accounts starting with pSearchText and shows the list as a dialog. pDecimals and
        ''' pCompanyID are taken for the callers' sake; accounts are common to all companies.
        ''' </summary>
        Public Function LoadLister(ByVal parent As Form, ByVal pLister As ListerEnum, ByVal pSearchText As String, ByVal pDecimals As String, ByVal pCompanyID As Integer, ByVal pConn As MySqlConnection) As DataTable
            _Accounts = New DataTable
            Using da As New MySqlDataAdapter("SELECT TrnasID, AcName AS account, accode AS code FROM accountmaster ORDER BY AcName;", pConn)
                da.Fill(_Accounts)
            End Using
            _Picked = _Accounts.Clone()
            grdList.DataSource = _Accounts.DefaultView
            If grdList.Columns.Contains("TrnasID") Then grdList.Columns("TrnasID").Visible = False
            txtSearch.Text = If(pSearchText, "").Trim
            txtSearch.SelectionStart = txtSearch.Text.Length
            Filter()
            Me.ShowDialog(parent)
            Return _Picked
        End Function

        ''' <summary>
        ''' Keeps the accounts whose name starts with the search text, case-insensitive.
        ''' </summary>
        Private Sub Filter()
            _Accounts.DefaultView.RowFilter = "account LIKE '" & txtSearch.Text.Replace("'", "''").Replace("[", "[[]").Replace("*", "[*]").Replace("%", "[%]") & "*'"
        End Sub

        Private Sub Pick()
            If grdList.CurrentRow Is Nothing Then Exit Sub
            Dim row As DataRow = CType(grdList.CurrentRow.DataBoundItem, DataRowView).Row
            _Picked.Rows.Clear()
            _Picked.ImportRow(row)
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End Sub

        Private Sub txtSearch_TextChanged(sender As Object, e As EventArgs) Handles txtSearch.TextChanged
            Filter()
        End Sub

        Private Sub listerfrm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
            Select Case e.KeyCode
                Case Keys.Enter
                    e.Handled = True
                    Pick()
                Case Keys.Escape
                    Me.Close()
                Case Keys.Down, Keys.Up
                    ' The arrows move through the list while typing goes on in the search box.
                    If grdList.Rows.Count > 0 AndAlso Not grdList.Focused Then
                        Dim i As Integer = If(grdList.CurrentRow Is Nothing, 0, grdList.CurrentRow.Index + If(e.KeyCode = Keys.Down, 1, -1))
                        i = Math.Max(0, Math.Min(grdList.Rows.Count - 1, i))
                        grdList.CurrentCell = grdList.Rows(i).Cells(grdList.Columns("account").Index)
                        e.Handled = True
                    End If
            End Select
        End Sub

        Private Sub grdList_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles grdList.CellDoubleClick
            If e.RowIndex >= 0 Then Pick()
        End Sub

    End Class

End Namespace
