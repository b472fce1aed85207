Imports MySql.Data.MySqlClient

' MDI_frm_Main opens this window as LotEntry.lotentryfrm, a namespace of its own outside the part's root.
Namespace Global.LotEntry

    ''' <summary>
    ''' Mill LOT number entry: lists the company's mill outward challans (takas of trtype GOUT)
    ''' with their LOT numbers, and saves a typed LOT to the challan, its lines and its takas, the
    ''' way the LOT panel of the taka inward form does.
    ''' </summary>
    Public Class lotentryfrm
        Inherits System.Windows.Forms.Form

        Private ReadOnly Services As RaldaDor.Services.Fetch
        Private ReadOnly conn As MySqlConnection
        Private _CompanyID As Integer
        Friend WithEvents grd_Challans As New DataGridView
        Friend WithEvents btn_Save As New Button
        Friend WithEvents btn_Close As New Button
        Friend lbl_Msg As New Label

        Public Sub New(ByVal DataBaseName As String)
            Name = "lotentryfrm"
            Text = "Mill LOT Number Entry"
            Size = New Size(820, 480)
            KeyPreview = True
            Services = New RaldaDor.Services.Fetch(DataBaseName)
            conn = New MySqlConnection(Services.GetConnectionString)
            conn.Open()
            With grd_Challans
                .Dock = DockStyle.Fill
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .SelectionMode = DataGridViewSelectionMode.CellSelect
            End With
            Dim pnl As New Panel With {.Dock = DockStyle.Bottom, .Height = 36}
            btn_Save.Text = "&Save" : btn_Save.SetBounds(8, 6, 90, 24)
            btn_Close.Text = "&Close" : btn_Close.SetBounds(104, 6, 90, 24)
            lbl_Msg.SetBounds(204, 10, 600, 20) : lbl_Msg.ForeColor = Color.Maroon
            pnl.Controls.AddRange(New Control() {btn_Save, btn_Close, lbl_Msg})
            Controls.Add(grd_Challans)
            Controls.Add(pnl)
        End Sub

        Public Sub ShowMeNow(ByVal ParentFrm As Form, ByVal CompanyID As Integer)
            _CompanyID = CompanyID
            MdiParent = ParentFrm
            LoadChallans()
            Show()
        End Sub

        ''' <summary>
        ''' One row per mill challan (mill outward menus 3201-3299, not the sale challans whose takas
        ''' are GOUT too) of the company; only the LOT column can be typed in.
        ''' </summary>
        Friend Sub LoadChallans()
            Dim dt As New DataTable
            Using da As New MySqlDataAdapter("SELECT b.TrnasID AS challanid, b.AcTrnasID AS millid, b.bill AS Challan, b.billdate AS `Date`, " &
                    "IFNULL(a.AcName, '') AS Mill, SUM(t.dpcs) AS Pcs, SUM(t.dqty) AS Mtrs, b.lotno AS LOT, b.lotno AS oldlot " &
                    "FROM billmaster b INNER JOIN takas t ON (t.billid = b.TrnasID AND t.trtype = 'GOUT') " &
                    "LEFT JOIN accountmaster a ON (a.TrnasID = b.AcTrnasID) WHERE (b.CoID = @coid) AND (b.MenuType BETWEEN 3201 AND 3299) " &
                    "GROUP BY b.TrnasID ORDER BY b.billdate, b.TrnasID;", conn)
                da.SelectCommand.Parameters.AddWithValue("@coid", _CompanyID)
                da.Fill(dt)
            End Using
            grd_Challans.DataSource = dt
            For Each c As DataGridViewColumn In grd_Challans.Columns
                c.ReadOnly = (c.Name <> "LOT")
                c.Visible = Not {"challanid", "millid", "oldlot"}.Contains(c.Name)
            Next
            lbl_Msg.Text = dt.Rows.Count & " mill challan(s)."
        End Sub

        ''' <summary>
        ''' Gives the LOT number pLot to challan pChallanID of mill pMillID. Returns "" when saved or
        ''' unchanged, else why not: an empty LOT, or one that another challan of the mill carries.
        ''' </summary>
        Friend Function SaveLOT(ByVal pChallanID As Integer, ByVal pMillID As Integer, ByVal pLot As String, ByVal pOldLot As String) As String
            pLot = If(pLot, "").Trim
            If pLot.Length = 0 Then Return "Enter the LOT number."
            If pLot.ToUpper = If(pOldLot, "").Trim.ToUpper Then Return ""
            If Services.SearchLOTNo(pMillID, pLot, pChallanID, _CompanyID, conn, True) Then Return "Referred LOT Number " & pLot & ", already exist."
            Using tr As MySqlTransaction = conn.BeginTransaction
                For Each q As String In New String() {"UPDATE billmaster SET lotno=@lot WHERE (TrnasID=@id);",
                                                      "UPDATE btrans SET lotno=@lot WHERE (BILLTRANSID=@id);",
                                                      "UPDATE takas SET lotno=@lot WHERE (billid=@id);"}
                    Using cmd As New MySqlCommand(q, conn, tr)
                        cmd.Parameters.AddWithValue("@lot", pLot)
                        cmd.Parameters.AddWithValue("@id", pChallanID)
                        cmd.ExecuteNonQuery()
                    End Using
                Next
                tr.Commit()
            End Using
            Return ""
        End Function

        Private Sub btn_Save_Click(sender As Object, e As EventArgs) Handles btn_Save.Click
            grd_Challans.EndEdit()
            Dim saved As Integer = 0, failed As String = ""
            For Each r As DataGridViewRow In grd_Challans.Rows
                Dim lot As String = If(r.Cells("LOT").Value, "").ToString, old As String = If(r.Cells("oldlot").Value, "").ToString
                If lot.Trim.ToUpper = old.Trim.ToUpper Then Continue For
                r.ErrorText = SaveLOT(CInt(r.Cells("challanid").Value), CInt(r.Cells("millid").Value), lot, old)
                If r.ErrorText = "" Then
                    r.Cells("oldlot").Value = lot
                    saved += 1
                ElseIf failed = "" Then
                    failed = r.ErrorText
                End If
            Next
            If failed = "" Then LoadChallans()
            lbl_Msg.Text = saved & " LOT number(s) updated. " & failed
        End Sub

        Private Sub btn_Close_Click(sender As Object, e As EventArgs) Handles btn_Close.Click
            Close()
        End Sub

        Private Sub lotentryfrm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
            If e.KeyCode = Keys.F9 Then Close()
            If e.KeyCode = Keys.S AndAlso e.Control Then btn_Save.PerformClick()
        End Sub

        Private Sub lotentryfrm_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
            conn.Close()
        End Sub
    End Class

End Namespace
