' Builds a scanner window entirely in code, keeping scanned takas in an in-memory DataTable that a
' read-only grid shows directly. The constructor opens one MySQL connection, which stays open for
' the form's life and is closed in FormClosed. Pressing Enter in the scan box passes its text to
' ScanTaka. ScanTaka first checks the table for a duplicate, then queries the database, adds a row
' and refreshes the totals line through ShowTotals. Clear empties the table and resets the message
' and totals.
Imports MySql.Data.MySqlClient

' MDI_frm_Main opens this window by its bare name, with none of the inventory namespaces imported.
Namespace Global

    ''' <summary>
    ''' Mill inward scanner: each scanned taka code (the uid of a taka sent to a mill, trtype GOUT)
    ''' is looked up and listed with its challan, mill and LOT, the metres sent and what is still
    ''' pending after the inwards already entered against it (as the taka inward form counts them).
    ''' Codes that are unknown or already in the list are reported and not listed.
    ''' </summary>
    Public Class frmScanner
        Inherits System.Windows.Forms.Form

        Private ReadOnly Services As RaldaDor.Services.Fetch
        Private ReadOnly conn As MySqlConnection
        Private ReadOnly Scanned As DataTable
        Friend WithEvents txt_Scan As New TextBox
        Friend WithEvents grd_Takas As New DataGridView
        Friend WithEvents btn_Clear As New Button
        Friend WithEvents btn_Close As New Button
        Friend lbl_Msg As New Label
        Friend lbl_Total As New Label

        Public Sub New(ByVal DataBaseName As String)
            Name = "frmScanner"
            Text = "Mill Inward Scanner"
            Size = New Size(860, 500)
            StartPosition = FormStartPosition.CenterScreen
            Services = New RaldaDor.Services.Fetch(DataBaseName)
            conn = New MySqlConnection(Services.GetConnectionString)
            ' The connection opens here, so a failed open throws out of New and no form is
            ' created.
            conn.Open()
            Scanned = New DataTable
            For Each c As String In New String() {"Taka Code", "Challan", "Date", "Mill", "LOT", "Taka No", "Pcs", "Mtrs", "Received", "Pending"}
                ' Pcs, Mtrs, Received and Pending are typed Double so that ShowTotals can sum
                ' them. Every other column, Date included, holds text.
                Scanned.Columns.Add(c, If({"Pcs", "Mtrs", "Received", "Pending"}.Contains(c), GetType(Double), GetType(String)))
            Next
            Dim top As New Panel With {.Dock = DockStyle.Top, .Height = 34}
            Dim lbl As New Label With {.Text = "Scan taka:", .AutoSize = True}
            lbl.SetBounds(8, 10, 70, 20)
            txt_Scan.SetBounds(84, 6, 220, 22)
            lbl_Msg.SetBounds(316, 10, 530, 20) : lbl_Msg.ForeColor = Color.Maroon
            top.Controls.AddRange(New Control() {lbl, txt_Scan, lbl_Msg})
            Dim bottom As New Panel With {.Dock = DockStyle.Bottom, .Height = 36}
            btn_Clear.Text = "C&lear" : btn_Clear.SetBounds(8, 6, 90, 24)
            btn_Close.Text = "&Close" : btn_Close.SetBounds(104, 6, 90, 24)
            lbl_Total.SetBounds(204, 10, 640, 20)
            bottom.Controls.AddRange(New Control() {btn_Clear, btn_Close, lbl_Total})
            With grd_Takas
                .Dock = DockStyle.Fill
                .ReadOnly = True
                .AllowUserToAddRows = False
                .DataSource = Scanned
            End With
            ' The Fill grid is added before the docked panels, so the panels claim the top and
            ' bottom edges and the grid gets only the space left between them.
            Controls.Add(grd_Takas)
            Controls.Add(top)
            Controls.Add(bottom)
            ' Esc now acts as a click on Close.
            CancelButton = btn_Close
            ShowTotals()
        End Sub

        ''' <summary>Lists the taka scanned as pCode; False (with the reason shown) when it is blank, already listed or no mill taka.</summary>
        Friend Function ScanTaka(ByVal pCode As String) As Boolean
            pCode = If(pCode, "").Trim
            If pCode.Length = 0 Then Return False
            ' Duplicates are caught in memory before any query runs. Single quotes are doubled so
            ' that a code containing one cannot break the DataTable filter expression.
            If Scanned.Select("[Taka Code] = '" & pCode.Replace("'", "''") & "'").Length > 0 Then
                lbl_Msg.Text = "Taka " & pCode & " is already scanned."
                Return False
            End If
            Dim dt As New DataTable
            ' The subquery sums cqty over every takas row whose contakarow points at this GOUT
            ' row's takarow, leaving out rows on the same bill. IFNULL turns "no inwards yet" into
            ' 0. LIMIT 1 keeps only the first row if a uid matches several.
            Using da As New MySqlDataAdapter("SELECT o.uid, b.bill, b.billdate, IFNULL(a.AcName, '') AS mill, o.lotno, o.takano, o.dpcs, o.dqty, " &
                    "IFNULL((SELECT SUM(i.cqty) FROM takas i WHERE i.contakarow = o.takarow AND i.billid <> o.billid), 0) AS recd " &
                    "FROM takas o INNER JOIN billmaster b ON (b.TrnasID = o.billid) LEFT JOIN accountmaster a ON (a.TrnasID = b.AcTrnasID) " &
                    "WHERE (o.trtype = 'GOUT') AND (o.uid = @uid) LIMIT 1;", conn)
                da.SelectCommand.Parameters.AddWithValue("@uid", pCode)
                da.Fill(dt)
            End Using
            If dt.Rows.Count = 0 Then
                lbl_Msg.Text = "Taka " & pCode & " was not sent to any mill."
                Return False
            End If
            Dim r As DataRow = dt.Rows(0)
            ' Val of ToString reads a null or empty field as 0. For example, dqty 120 and recd
            ' 45.5 give a pending of 74.5.
            Dim pending As Double = Val(r("dqty").ToString) - Val(r("recd").ToString)
            Scanned.Rows.Add(pCode, r("bill"), If(IsDBNull(r("billdate")), "", CDate(r("billdate")).ToString("dd/MM/yyyy")), r("mill"), r("lotno"),
                             r("takano").ToString, Val(r("dpcs").ToString), Val(r("dqty").ToString), Val(r("recd").ToString), pending)
            ' A fully received taka is still listed. Only a warning is shown, and the message is
            ' cleared when something is still pending.
            lbl_Msg.Text = If(pending <= 0, "Taka " & pCode & " is already received in full.", "")
            ShowTotals()
            Return True
        End Function

        Private Sub ShowTotals()
            Dim mtrs As Double = 0, pending As Double = 0
            For Each r As DataRow In Scanned.Rows
                ' CDbl cannot meet a null here, because ScanTaka fills all four columns with
                ' numbers on every row it adds.
                mtrs += CDbl(r("Mtrs")) : pending += CDbl(r("Pending"))
            Next
            lbl_Total.Text = "Takas: " & Scanned.Rows.Count & "   Mtrs: " & mtrs.ToString("0.00") & "   Pending: " & pending.ToString("0.00")
        End Sub

        Private Sub txt_Scan_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Scan.KeyDown
            ' A scanner ends each code with Enter.
            If e.KeyCode = Keys.Enter Then
                ' Suppressing the key stops the Enter press from going on to the text box.
                e.SuppressKeyPress = True
                ScanTaka(txt_Scan.Text)
                ' The box is cleared even after a rejected scan, so the next code starts empty
                ' while the reason stays in lbl_Msg.
                txt_Scan.Clear()
            End If
        End Sub

        Private Sub btn_Clear_Click(sender As Object, e As EventArgs) Handles btn_Clear.Click
            ' Clear removes only the rows. The columns and the grid binding stay in place.
            Scanned.Clear()
            lbl_Msg.Text = ""
            ShowTotals()
            txt_Scan.Focus()
        End Sub

        Private Sub btn_Close_Click(sender As Object, e As EventArgs) Handles btn_Close.Click
            Close()
        End Sub

        Private Sub frmScanner_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
            ' This closes the connection that was opened in the constructor.
            conn.Close()
        End Sub
    End Class

End Namespace
