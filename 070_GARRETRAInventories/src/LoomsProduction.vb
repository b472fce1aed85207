Imports MySql.Data.MySqlClient

''' <summary>
''' Production entry of the looms (Production Looms menu): lists the beams on the looms from the
''' machine master with their beam quantity, production so far and balance, and books a shift's
''' production against the selected beam: the production and the shift total grow, the balance of
''' the beam falls. A beam cannot produce more than its balance.
''' </summary>
Public Class LoomsProduction
    Inherits System.Windows.Forms.Form

    Private ReadOnly Services As RaldaDor.Services.Fetch
    Private ReadOnly conn As MySqlConnection

    Friend WithEvents grd_Looms As New DataGridView
    Friend cmb_Shift As New ComboBox
    Friend txt_Qty As New TextBox
    Friend WithEvents btn_Save As New Button
    Friend WithEvents btn_Close As New Button
    Friend lbl_Msg As New Label

    ''' <summary>
    ''' The machine master is not kept by company or year, so only the database is used; EPTID and
    ''' RefAccountID are passed as 0 by the main window (looms have no template or book).
    ''' </summary>
    Public Sub New(ByVal ParentFrm As Form, ByVal DataBaseName As String, ByVal CompanyID As Integer, ByVal AcYear As String, ByVal UserID As Integer, ByVal EPTID As Integer, ByVal RefAccountID As Integer)
        ' The main window finds an open production window by this name.
        Name = "LoomsProduduction"
        Text = "Looms Production Entry"
        Size = New Size(900, 500)
        KeyPreview = True
        MdiParent = ParentFrm
        Services = New RaldaDor.Services.Fetch(DataBaseName)
        conn = New MySqlConnection(Services.GetConnectionString)
        conn.Open()
        With grd_Looms
            .Dock = DockStyle.Fill
            .ReadOnly = True
            .AllowUserToAddRows = False
            .MultiSelect = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
        End With
        Dim pnl As New Panel With {.Dock = DockStyle.Bottom, .Height = 36}
        Dim l1 As New Label With {.Text = "Shift"}, l2 As New Label With {.Text = "Production"}
        l1.SetBounds(8, 10, 40, 20)
        cmb_Shift.DropDownStyle = ComboBoxStyle.DropDownList
        cmb_Shift.Items.AddRange(New Object() {"DAY", "NIGHT"})
        cmb_Shift.SelectedIndex = 0
        cmb_Shift.SetBounds(50, 6, 80, 22)
        l2.SetBounds(140, 10, 66, 20)
        txt_Qty.SetBounds(208, 6, 90, 22)
        btn_Save.Text = "&Save" : btn_Save.SetBounds(306, 5, 80, 24)
        btn_Close.Text = "&Close" : btn_Close.SetBounds(392, 5, 80, 24)
        lbl_Msg.SetBounds(480, 10, 410, 20) : lbl_Msg.ForeColor = Color.Maroon
        pnl.Controls.AddRange(New Control() {l1, cmb_Shift, l2, txt_Qty, btn_Save, btn_Close, lbl_Msg})
        Controls.Add(grd_Looms)
        Controls.Add(pnl)
    End Sub

    ''' <summary>MachineID selects that beam's row when it is listed; the main window passes zeros for a plain entry.</summary>
    Public Sub ShowMeNow(ByVal MachineID As Integer, ByVal MenuType As Integer, ByVal MenuAcID As Integer, ByVal VoucherNo As Integer)
        LoadLooms()
        For Each r As DataGridViewRow In grd_Looms.Rows
            If Val(r.Cells("trnasid").Value.ToString) = MachineID Then r.Selected = True
        Next
        Show()
    End Sub

    Friend Sub LoadLooms()
        Dim dt As New DataTable
        Using da As New MySqlDataAdapter("SELECT trnasid, machine_no AS `Loom`, beam_no AS `Beam`, design_no AS `Design`, IFNULL(quality, '') AS `Quality`, " &
                "beam_qty AS `Beam Qty`, prod_qty AS `Produced`, beam_qty - prod_qty AS `Balance`, IFNULL(shift_prod, '') AS `Last Shift`, " &
                "total_shift_prod AS `Shift Total` FROM machine_master ORDER BY machine_no, beam_no;", conn)
            da.Fill(dt)
        End Using
        grd_Looms.DataSource = dt
        grd_Looms.Columns("trnasid").Visible = False
    End Sub

    ''' <summary>
    ''' Books pQty of shift pShift on beam pMachineID. Returns "" when saved, else why not: no
    ''' quantity, an unknown beam, or more than the beam's balance (a beam without a quantity has no
    ''' limit).
    ''' </summary>
    Friend Function SaveProduction(ByVal pMachineID As String, ByVal pShift As String, ByVal pQty As Double) As String
        If pQty <= 0 Then Return "Enter the production quantity."
        Dim beam As Double, produced As Double
        Using cmd As New MySqlCommand("SELECT beam_qty, prod_qty FROM machine_master WHERE (trnasid = @id);", conn)
            cmd.Parameters.AddWithValue("@id", pMachineID)
            Using rd As MySqlDataReader = cmd.ExecuteReader
                If Not rd.Read Then Return "Select a loom."
                beam = CDbl(rd("beam_qty")) : produced = CDbl(rd("prod_qty"))
            End Using
        End Using
        If beam > 0 AndAlso pQty > beam - produced Then Return "Production exceeds the balance of the beam (" & (beam - produced).ToString("0.000") & ")."
        ' MySQL assigns left to right, so balance_beam is worked out from the new prod_qty.
        Using cmd As New MySqlCommand("UPDATE machine_master SET prod_qty = prod_qty + @qty, total_shift_prod = total_shift_prod + @qty, " &
                                      "shift_prod = @shift, balance_beam = beam_qty - prod_qty WHERE (trnasid = @id);", conn)
            cmd.Parameters.AddWithValue("@qty", pQty)
            cmd.Parameters.AddWithValue("@shift", pShift)
            cmd.Parameters.AddWithValue("@id", pMachineID)
            cmd.ExecuteNonQuery()
        End Using
        Return ""
    End Function

    Private Sub btn_Save_Click(sender As Object, e As EventArgs) Handles btn_Save.Click
        Dim id As String = If(grd_Looms.CurrentRow Is Nothing, "", grd_Looms.CurrentRow.Cells("trnasid").Value.ToString)
        lbl_Msg.Text = SaveProduction(id, cmb_Shift.Text, Val(txt_Qty.Text))
        If lbl_Msg.Text = "" Then
            LoadLooms()
            For Each r As DataGridViewRow In grd_Looms.Rows
                If r.Cells("trnasid").Value.ToString = id Then grd_Looms.CurrentCell = r.Cells(1)
            Next
            txt_Qty.Clear()
            lbl_Msg.Text = "Production saved."
        End If
        txt_Qty.Focus()
    End Sub

    Private Sub btn_Close_Click(sender As Object, e As EventArgs) Handles btn_Close.Click
        Close()
    End Sub

    Private Sub LoomsProduction_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F9 Then Close()
        If e.KeyCode = Keys.S AndAlso e.Control Then btn_Save.PerformClick()
    End Sub

    Private Sub LoomsProduction_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        conn.Close()
    End Sub

End Class
