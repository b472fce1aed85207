' A modal picker lists the distinct item group names from the itemmaster table in a one-column
' grid and returns the one the user confirms. The constructor opens a MySQL connection using the
' connection string from the Fetch service. The caller then calls LoadMe, which lays out the grid,
' fills it through LoadGroups and shows the dialog only when at least one group was loaded. While
' the dialog is open, typing in the search box highlights the first matching row, and the arrow
' keys move the grid selection. Change stores the selected name and Cancel stores an empty string;
' after ShowDialog returns, the caller reads the result from GetAccountGrupName.
Imports MySql.Data

Public Class frmGroups
	''' <summary>
	''' The caller reads this after ShowDialog returns; it stays empty on cancel, on a declined
	''' confirmation, or when the dialog was never shown.
	''' </summary>
	Private OUT_ITEM_GROUP As String = ""
	Private Services As RaldaDor.Services.Fetch
	Private CONN As MySqlClient.MySqlConnection
	''' <summary>
	''' The connection opened here stays open while the dialog is up and is closed in FormClosing, or in LoadMe when the dialog is not shown.
	''' </summary>
	Public Sub New(ByVal databaseName As String)
		InitializeComponent()

		Services = New RaldaDor.Services.Fetch(databaseName)
		CONN = New MySql.Data.MySqlClient.MySqlConnection(Services.GetConnectionString)
		CONN.Open()
	End Sub
	''' <summary>
	''' Holds the grid column index of the group name so that every column lookup goes through one
	''' place; only column 0 is used.
	''' </summary>
	Private Structure grdcol
		Dim grpname As Integer
	End Structure
	Dim grdcols As New grdcol

	Public Sub LoadMe(ByVal parant As Form, ByVal currentGrp As String)
		Text = "Select Item Group to Change"
		With grdcols
			.grpname = 0

		End With
		With flx_grps
			.Rows.Count = 1
			.Rows.Fixed = 1
			.Cols.Count = 1
			.Cols.Fixed = 0
			.Cols(grdcols.grpname).Caption = "Group Name"
			' Sums the widths of the visible columns other than the name column; with a single
			' column the sum stays 0, so a 300-pixel grid gets a 280-pixel name column.
			Dim tmp As Integer
			For c As Integer = 0 To .Cols.Count - 1
				If .Cols(c).Visible Then
					If c <> grdcols.grpname Then
						tmp += .Cols(c).Width
					End If
				End If
			Next
			.Cols(grdcols.grpname).Width = flx_grps.Width - tmp - 20
			.Cols(grdcols.grpname).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter


		End With

		' Filling the grid first means an empty result or a failed query never shows an empty
		' dialog; the connection is closed here because FormClosing does not run in that case.
		If LoadGroups() Then
			txt_search.Text = currentGrp
			Me.ShowDialog(parant)
		Else
			CONN.Close()
		End If
	End Sub
	Public Property GetAccountGrupName As String
		Get
			Return OUT_ITEM_GROUP
		End Get
		Set(value As String)
			OUT_ITEM_GROUP = value
		End Set
	End Property
	Private Function LoadGroups() As Boolean
		Dim success As Boolean = False
		Dim stm1 As String = "SELECT DISTINCT GPNAME FROM itemmaster order by GPNAME;"
		Dim dt As New DataTable
		Dim myrow As Integer 	'Counter for populating rows
		Try
			Me.Cursor = Cursors.WaitCursor


			Using da As New MySqlClient.MySqlDataAdapter(stm1, CONN)

				da.Fill(dt)
			End Using

			With flx_grps
				If dt.Rows.Count > 0 Then
					' Row 0 is the fixed header, so 5 groups give 6 rows, with names in rows 1 to
					' 5.
					.Rows.Count = dt.Rows.Count + 1
					.Redraw = False
					Dim row As DataRow
					For Each row In dt.Rows
						myrow = myrow + 1
						.Item(myrow, grdcols.grpname) = row.Item("GPNAME")
					Next
					.Redraw = True
					success = True
				End If
			End With
		Catch ex As Exception
			MessageBox.Show(ex.Message, My.Application.Info.Title & " - LoadGroups", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
		Finally
			dt.Dispose()
			Me.Cursor = Cursors.Default
		End Try
		' The result stays False when the query throws or returns no rows, and in that case the
		' grid keeps only its header row.
		Return success
	End Function
	Private Sub frmGroups_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
		' Errors from Dispose are swallowed so that the Finally block still closes the connection,
		' and the state check closes it only if it is still open.
		Try
			Services.Dispose()
		Catch ex As Exception
		Finally
			If CONN.State <> ConnectionState.Closed Then
				CONN.Close()
			End If
		End Try
	End Sub
	Private Sub frmGroups_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown


		' Ctrl+H acts as Change and F9 acts as Cancel.
		If e.Control And e.KeyCode = Keys.H Then
			btn_change.PerformClick()
		End If
		If e.KeyCode = Keys.F9 Then
			btn_cancel.PerformClick()
		End If
	End Sub


	Private Sub frmGroups_Load(sender As Object, e As EventArgs) Handles Me.Load


	End Sub

	Private Sub btn_cancel_Click(sender As Object, e As EventArgs) Handles btn_cancel.Click
		OUT_ITEM_GROUP = ""
		Me.Close()
	End Sub

	Private Sub txt_search_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_search.KeyDown
		Select Case e.KeyCode
			Case Keys.Up
				' Marking the key handled keeps it from moving the text caret, and the bounds keep
				' the selection between row 1 and the last row, never on the header.
				e.Handled = True
				If flx_grps.Row > 1 Then
					flx_grps.Row = flx_grps.Row - 1
				End If
			Case Keys.Down
				e.Handled = True
				If flx_grps.Row < flx_grps.Rows.Count - 1 Then
					flx_grps.Row = flx_grps.Row + 1
				End If
		End Select
	End Sub
	Private Sub txt_search_TextChanged(sender As Object, e As System.EventArgs) Handles txt_search.TextChanged
		Dim myrow As Integer = 0
		Try
			With flx_grps
				For l As Integer = 1 To .Rows.Count - 1
					' Every data row is reset to black first, so only the current match stays red.
					.GetCellRange(l, grdcols.grpname).StyleNew.ForeColor = Color.Black
				Next
				' Searches the name column from row 1, case-insensitively, without requiring a
				' full match and without wrapping; only a result above 0 is a data row, so
				' anything else leaves the selection where it was.
				myrow = .FindRow(txt_search.Text, 1, grdcols.grpname, False, False, False)
				If myrow > 0 Then
					.Row = myrow
					.TopRow = myrow
					.GetCellRange(myrow, grdcols.grpname).StyleNew.ForeColor = Color.Red
				End If
			End With
		Catch ex As Exception
			MessageBox.Show(ex.Message, My.Application.Info.Title & " - Search", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
		End Try
	End Sub
	Private Sub btn_change_Click(sender As Object, e As EventArgs) Handles btn_change.Click
		If flx_grps.Row > 0 Then
			' A row whose cell shows a light sky blue back colour is treated as a header row and
			' is refused.
			If flx_grps.GetCellRange(flx_grps.Row, grdcols.grpname).StyleDisplay.BackColor = System.Drawing.Color.LightSkyBlue Then
				MessageBox.Show("Header row cann't be selected.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
				flx_grps.Focus()
			Else
				If MessageBox.Show("Are you sure you want to change the group?", My.Application.Info.Title & " - Confirm Group Change", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
					OUT_ITEM_GROUP = flx_grps.GetDataDisplay(flx_grps.Row, grdcols.grpname)
					Me.Close()
				Else
					' Declining the confirmation cancels the whole dialog rather than returning to
					' the list.
					btn_cancel.PerformClick()
				End If
			End If
		Else
			MessageBox.Show("There is no Item Group selected.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			flx_grps.Select()
		End If
	End Sub
	Private Sub btn_change_Enter(sender As Object, e As EventArgs) Handles btn_cancel.Enter, btn_change.Enter
		DirectCast(sender, Button).ForeColor = Color.Red
	End Sub
	Private Sub btn_change_Leave(sender As Object, e As EventArgs) Handles btn_cancel.Leave, btn_change.Leave
		DirectCast(sender, Button).ForeColor = Color.Black
	End Sub
	Private Sub txt_ac_code_Enter(sender As Object, e As EventArgs)
		sender.selectall()
	End Sub

	Private Sub txt_ac_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
		If Asc(e.KeyChar) = 13 Then
			SendKeys.Send("{TAB}")
		End If
	End Sub

	Private Sub flx_grps_KeyPress(sender As Object, e As KeyPressEventArgs) Handles flx_grps.KeyPress
		' Pressing Enter in the grid acts as the Change button, including its confirmation prompt.
		If Asc(e.KeyChar) = 13 Then
			btn_change.PerformClick()
		End If
	End Sub
End Class
