' Lets an entry screen create an account without leaving it. ShowMeNow opens a connection for the
' given database, fills the group list from acgroupmaster and shows the box modally. The
' connection stays open only while the box is shown, and the Save handler runs all its queries
' over it. Save checks the name, takes the next id, inserts the row and closes the box, after
' which the caller reads GetAddedAccountInfo.
Imports MySql.Data.MySqlClient

''' <summary>
''' A short box that creates an account from an entry screen: name and group (plus phone and GST
''' number), saved in accountmaster of the company. GetAddedAccountInfo then gives
''' "Name;ID;Broker;Transporter;Destination;TDS%;Days" for the screen to fill in, empty when
''' nothing was saved.
''' </summary>
Public Class AddAccountBasic
    Inherits System.Windows.Forms.Form

    Public Enum CallingFrom
        SALEENTRYBASIC = 1
    End Enum

    ''' <summary>
    ''' Names are typed in capitals, so the duplicate check in Save compares the capitalised text.
    ''' </summary>
    Private ReadOnly txt_Name As New TextBox With {.Width = 260, .CharacterCasing = CharacterCasing.Upper}
    ''' <summary>
    ''' DropDownList allows only the loaded groups, so SelectedValue is always a trnasid read from
    ''' acgroupmaster.
    ''' </summary>
    Private ReadOnly cmb_Group As New ComboBox With {.Width = 260, .DropDownStyle = ComboBoxStyle.DropDownList}
    Private ReadOnly txt_Phone As New TextBox With {.Width = 260}
    Private ReadOnly txt_GST As New TextBox With {.Width = 260, .CharacterCasing = CharacterCasing.Upper}
    Private ReadOnly btn_Save As New Button With {.Text = "&Save"}
    Private ReadOnly btn_Close As New Button With {.Text = "&Close", .DialogResult = DialogResult.Cancel}
    ''' <summary>
    ''' Opened in ShowMeNow and closed when the dialog returns; btn_Save_Click needs it open.
    ''' </summary>
    Private conn As MySqlConnection
    Private _CompanyID As Integer
    Private AddedInfo As String = ""

    Public Sub New()
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MinimizeBox = False : MaximizeBox = False
        Size = New Size(300, 280)
        Dim pnl As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .FlowDirection = FlowDirection.TopDown, .Padding = New Padding(8)}
        pnl.Controls.AddRange(New Control() {New Label With {.Text = "Account Name", .AutoSize = True}, txt_Name,
                                             New Label With {.Text = "Group", .AutoSize = True}, cmb_Group,
                                             New Label With {.Text = "Phone", .AutoSize = True}, txt_Phone,
                                             New Label With {.Text = "GST No.", .AutoSize = True}, txt_GST})
        Dim bottom As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 34, .FlowDirection = FlowDirection.RightToLeft}
        bottom.Controls.AddRange(New Control() {btn_Close, btn_Save})
        Controls.Add(pnl)
        Controls.Add(bottom)
        CancelButton = btn_Close
        AddHandler btn_Save.Click, AddressOf btn_Save_Click
    End Sub

    Public Sub ShowMeNow(ByVal ParentFrm As Form, ByVal DatabaseName As String, ByVal CompanyID As Integer, ByVal AcYear As String, ByVal Title As String,
                         ByVal From As CallingFrom, ByVal UserID As Integer, ByVal Modal As Boolean, ByVal AccountName As String)
        _CompanyID = CompanyID
        Text = Title & " - New Account"
        txt_Name.Text = AccountName
        ' Cleared on each showing, so a cancelled showing returns "" even after an earlier save.
        AddedInfo = ""
        Dim Services As New RaldaDor.Services.Fetch(DatabaseName)
        conn = New MySqlConnection(Services.GetConnectionString)
        conn.Open()
        Try
            Dim groups As New DataTable
            Using adpt As New MySqlDataAdapter("SELECT trnasid, acgpname FROM acgroupmaster ORDER BY acgpname;", conn)
                adpt.Fill(groups)
            End Using
            cmb_Group.DisplayMember = "acgpname"
            cmb_Group.ValueMember = "trnasid"
            ' DisplayMember and ValueMember are set before DataSource so the bound list shows
            ' group names and yields trnasid values.
            cmb_Group.DataSource = groups
            ' ShowDialog blocks until Save or Close; the Finally closes the connection even when
            ' loading the groups or the dialog throws.
            ShowDialog(ParentFrm)
        Finally
            conn.Close()
        End Try
    End Sub

    ''' <summary>Saves the account; a blank name, no group or a name already used is refused.</summary>
    Private Sub btn_Save_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim mName As String = txt_Name.Text.Trim
        ' SelectedValue is Nothing when acgroupmaster returned no rows.
        If mName = "" OrElse cmb_Group.SelectedValue Is Nothing Then
            MessageBox.Show("Account name and group are required.", Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        Using cmd As New MySqlCommand("SELECT COUNT(*) FROM accountmaster WHERE acname=@name AND companyid=@coid;", conn)
            cmd.Parameters.AddWithValue("@name", mName)
            cmd.Parameters.AddWithValue("@coid", _CompanyID)
            ' The duplicate check covers only this company, while the new id is taken over the
            ' whole table.
            If CInt(cmd.ExecuteScalar()) > 0 Then
                MessageBox.Show("An account with this name already exists.", Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            ' The same command is reused; @name and @coid stay attached for the insert. IFNULL
            ' makes the first id 1 on an empty table; a highest trnasid of 41 gives 42.
            cmd.CommandText = "SELECT IFNULL(MAX(trnasid),0)+1 FROM accountmaster;"
            Dim newID As Integer = CInt(cmd.ExecuteScalar())
            cmd.CommandText = "INSERT INTO accountmaster (trnasid, acname, acgrpid, acgpname, acphone, acgsttin, companyid, createdon) VALUES (@id, @name, @grp, @grpname, @phone, @gst, @coid, NOW());"
            cmd.Parameters.AddWithValue("@id", newID)
            cmd.Parameters.AddWithValue("@grp", cmb_Group.SelectedValue)
            cmd.Parameters.AddWithValue("@grpname", cmb_Group.Text)
            cmd.Parameters.AddWithValue("@phone", txt_Phone.Text.Trim)
            cmd.Parameters.AddWithValue("@gst", txt_GST.Text.Trim)
            cmd.ExecuteNonQuery()
            ' Broker, transporter and destination are left empty and TDS% and days are 0, e.g.
            ' "RAM TRADERS;42;;;;0;0".
            AddedInfo = mName & ";" & newID & ";;;;0;0"
        End Using
        ' Setting DialogResult closes the modal box, so control returns to ShowMeNow, which then
        ' closes the connection.
        DialogResult = DialogResult.OK
    End Sub

    Public Function GetAddedAccountInfo() As String
        Return AddedInfo
    End Function

End Class
