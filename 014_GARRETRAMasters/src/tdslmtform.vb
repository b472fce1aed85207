' Edits the TDS certificate limit of one account for one company: typing into the account box
' opens an account lister, the chosen account's stored limit is loaded into the fields, and Save
' or Ctrl+Delete writes or removes that row. One MySQL connection, opened in the constructor and
' closed when the form closes, is used by every query and by the lister. showmeNow must run after
' construction, since it supplies the company, user and accounting year that the queries and
' default dates use. grpboxTds_Limit.Tag carries the id of the loaded row (0 for a new entry) and
' TxtAccount_Name.Tag carries the chosen account id.
Imports C1.Win.C1Input
Imports MySql.Data.MySqlClient
Imports RaldaDor

Public Class tdslmtform
    ''' <summary>
    ''' Used by the save, load and lister handlers to report a caught exception with a location
    ''' label instead of letting it propagate.
    ''' </summary>
    Private Sub Exceptions(ByVal ErrMsg As String, ByVal ErrGeneratedIN As String)
        MessageBox.Show("An exception was encountered." + vbCrLf + _
"Please contact the Software Vendor to inform about this exception." + vbCrLf + _
"Sorry for the inconvenience." + vbCrLf + vbCrLf + _
"Exception Description: [ " + ErrGeneratedIN + " ]" + vbCrLf + ErrMsg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub

    Private service As Services.Fetch
    Private conn As MySqlConnection
    ''' <summary>
    ''' Expected to hold two parts separated by "-"; without a "-", Split(...)(1) throws wherever
    ''' the default to-date is built.
    ''' </summary>
    Private AcYear As String = ""
    Private coid As Integer = 0
    Private Userid As Integer

    Sub New(ByVal DatabaseName As String)
        InitializeComponent()
        ' 0 means no stored row is loaded, so a save inserts rather than replaces.
        grpboxTds_Limit.Tag = 0
        msktxtFrom_Date.Text = Now.Date
        service = New Services.Fetch(DatabaseName)
        conn = New MySqlConnection(service.GetConnectionString)
        ' The connection stays open for the whole life of the form and is shared by every later
        ' query.
        conn.Open()
    End Sub

    Sub showmeNow(ByVal ParantFrm As Form, ByVal companyId As Integer, ByVal AcountYear As String, ByVal UserTrID As Integer)
        Me.Text = "TDS Limit"
        coid = companyId
        Userid = UserTrID
        AcYear = AcountYear
        ' The second part of the year follows "31/03", so "2023-2024" gives the text "31/032024".
        msktxtTo_Date.Text = "31/03" + AcountYear.Split("-")(1)
        Me.Show(ParantFrm)
    End Sub

    ''' <summary>
    ''' conn is closed in Finally so it is closed even if disposing throws; any exception from
    ''' disposing is swallowed.
    ''' </summary>
    Private Sub FrmTdsLimit_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            service.Dispose()
            MyBase.Dispose()
        Catch ex As Exception

        Finally
            If conn.State = ConnectionState.Open Then conn.Close()
        End Try

    End Sub
    Private Sub Btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Close.Click
        Me.Close()
    End Sub

    Private Sub FrmTdsLimit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        'close form
        If e.KeyCode = Keys.F9 Then
            Btn_Close.PerformClick()
        End If
        'save
        If e.Control And e.KeyCode = Keys.S Then 'ctrl+s
            Btn_Save.PerformClick()
        End If
        'delete
        If e.Control And e.KeyCode = Keys.Delete Then 'ctrl + delete
            ' Delete is offered only when a stored row is loaded; the confirmation defaults to No,
            ' and the DELETE also matches the company id.
            If Val(grpboxTds_Limit.Tag) > 0 Then
                If MessageBox.Show("Do You Want to Delete this Entry ?." _
                 , My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    service.ExecuteQuery("DELETE FROM tdslimit WHERE TrnasID=" & Val(grpboxTds_Limit.Tag) & " AND CompanyID=" & coid & ";", conn)
                    MessageBox.Show("TDS Certificate Limit has been delete successfully." _
                       , My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Clrcontrol()
                End If
            End If
        End If
    End Sub

    Private Sub msktxtFrom_Date_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles msktxtFrom_Date.Enter, msktxtTo_Date.Enter
        ' Puts the caret at the first position of whichever date box gains focus.
        SendKeys.Send("{HOME}")
    End Sub

    Private Sub Btn_Save_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_Save.Enter, Btn_Close.Enter
        CType(sender, Button).ForeColor = Color.Red
    End Sub
    Private Sub Btn_Save_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_Save.Leave, Btn_Close.Leave
        CType(sender, Button).ForeColor = Color.Black
    End Sub

    ''' <summary>
    ''' Returns the row id written, or 0 on any failure, which Btn_Save_Click treats as not saved.
    ''' An existing row is replaced by deleting it and inserting again under the same id in one
    ''' transaction, so a failed insert rolls the delete back.
    ''' </summary>
    Private Function saveTdsLimit(pTdsLimtId As Integer) As Integer
        Dim MyCommand As MySqlCommand = Nothing
        Dim MyTrans As MySqlTransaction = Nothing
        Try
            MyCommand = conn.CreateCommand
            MyTrans = conn.BeginTransaction
            MyCommand.CommandTimeout = conn.ConnectionTimeout
            MyCommand.Transaction = MyTrans
            If pTdsLimtId > 0 Then
                MyCommand.CommandText = "DELETE FROM tdslimit WHERE TrnasID=" & pTdsLimtId & " AND CompanyID=" & coid & ";"
                MyCommand.ExecuteNonQuery()
            End If
            ' The same command ran the plain DELETE above, so its type is switched only now.
            MyCommand.CommandType = CommandType.StoredProcedure
            MyCommand.CommandText = "Insert_TdsLimit"
            With MyCommand
                ' A new entry takes its id from service.GetMaxNo; a replaced row keeps its old id.
                If pTdsLimtId = 0 Then pTdsLimtId = service.GetMaxNo("tdslimit", "TrnasID", "", conn)
                .Parameters.AddWithValue("pTrnasID", pTdsLimtId)
                .Parameters.AddWithValue("pCompanyID", coid)
                .Parameters.AddWithValue("pUserID", Userid)
                .Parameters.AddWithValue("pAcTrID", Val(TxtAccount_Name.Tag))
                ' Trimmed, upper-cased and cut to at most 60 characters.
                .Parameters.AddWithValue("pCertNo", Mid(TxtCertif_No.Text.Trim().ToUpper, 1, 60))
                .Parameters.AddWithValue("pTdAmount", Val(NumTds_Amount.Text))
                .Parameters.AddWithValue("pTdRate", Val(NumTds_Rate.Text))
                ' Date.Parse throws on empty or unreadable text; the Catch then rolls back and
                ' returns 0. Dates are sent as yyyy-MM-dd strings.
                .Parameters.AddWithValue("pTdFromDate", Format(Date.Parse(msktxtFrom_Date.Text), "yyyy-MM-dd"))
                .Parameters.AddWithValue("pTdToDate", Format(Date.Parse(msktxtTo_Date.Text), "yyyy-MM-dd"))
                .ExecuteNonQuery()
            End With
            MyTrans.Commit()
        Catch ex As Exception
            ' Reset so the caller sees 0 and shows the failure message.
            pTdsLimtId = 0
            If MyTrans IsNot Nothing Then MyTrans.Rollback()
            Exceptions(ex.Message, "saveTdsLimit")
        Finally
            If MyCommand IsNot Nothing Then MyCommand.Dispose()
        End Try
        Return pTdsLimtId
    End Function

    ''' <summary>
    ''' Checks run in order account, amount, rate; the first failure focuses its field and stops.
    ''' Dates are not checked here, so a bad date surfaces as a save failure.
    ''' </summary>
    Private Sub Btn_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Save.Click

        If Val(TxtAccount_Name.Tag) = 0 Then
            MessageBox.Show("Invalid account reference.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            TxtAccount_Name.Focus()
            Exit Sub
        End If

        If Val(NumTds_Amount.Text) <= 0 Then
            MessageBox.Show("Invalid TDS Certificate Amount.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            NumTds_Amount.Focus()
            Exit Sub
        End If

        If Val(NumTds_Rate.Text) <= 0 Then
            MessageBox.Show("Invalid TDS Certificate Rate.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            NumTds_Rate.Focus()
            Exit Sub
        End If

        ' The loaded row id is passed, so 0 inserts and a positive id replaces.
        If saveTdsLimit(Val(grpboxTds_Limit.Tag)) > 0 Then
            MessageBox.Show("TDS Certificate Limit has been saved successfully." _
               , My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Clrcontrol()
        Else
            MessageBox.Show("Could not Save  TDS Certificate Limit." _
                    , My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub


    Private Sub Clrcontrol()
        ' Both tags go back to 0, so the next save is a new entry for a newly chosen account.
        grpboxTds_Limit.Tag = 0
        TxtAccount_Name.Text = ""
        TxtAccount_Name.Tag = 0
        TxtCertif_No.Text = ""
        NumTds_Amount.Text = 0
        NumTds_Rate.Text = 0
        msktxtFrom_Date.Text = ""
        msktxtTo_Date.Text = ""
        'default values
        msktxtFrom_Date.Text = Format(Now.Date, "dd/MM/yyyy")
        msktxtTo_Date.Text = "31/03" + AcYear.Split("-")(1)
        TxtAccount_Name.Focus()
    End Sub

    ''' <summary>
    ''' Fields are reset to defaults first, so an account with no stored row shows an empty new
    ''' entry with Tag 0. If several rows match, the loop leaves the last row's values.
    ''' </summary>
    Private Sub LoadTdsDetails(ByVal Acid As Integer, ByVal compid As Integer)
        Dim sql1 As String
        Dim data As New DataTable
        sql1 = "SELECT * FROM tdslimit WHERE tdslimit.AcTrID=" & Acid & " AND tdslimit.CompanyID =" & compid & ";"
        Try
            grpboxTds_Limit.Tag = 0
            Me.TxtCertif_No.Text = ""
            Me.NumTds_Amount.Text = 0
            Me.NumTds_Rate.Text = 0
            Me.msktxtFrom_Date.Text = Format(Now.Date, "dd/MM/yyyy")
            Me.msktxtTo_Date.Text = "31/03" + AcYear.Split("-")(1)
            Using da As New MySqlDataAdapter(sql1, conn)
                da.Fill(data)
                For Each row As DataRow In data.Rows
                    grpboxTds_Limit.Tag = Val(row("TrnasID"))
                    Me.TxtCertif_No.Text = row("CertNo")
                    Me.NumTds_Amount.Text = row("TdAmount")
                    Me.NumTds_Rate.Text = row("TdRate")
                    Me.msktxtFrom_Date.Text = row("TdFromDate")
                    Me.msktxtTo_Date.Text = row("TdToDate")
                Next
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "LoadTdsDetails")
        Finally
            data.Dispose()
        End Try
    End Sub

    Private Sub FrmTdsLimit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Enter moves focus to the next control; the same handler is repeated for the amount, rate and
    ''' both date boxes.
    ''' </summary>
    Private Sub TxtCertif_No_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCertif_No.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub NumTds_Amount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NumTds_Amount.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub NumTds_Rate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NumTds_Rate.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub msktxtFrom_Date_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles msktxtFrom_Date.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub msktxtTo_Date_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles msktxtTo_Date.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' The lister opens only when the trimmed text is exactly one character, normally the first
    ''' keystroke. Writing the chosen name back at 243 raises this event again, but a name longer
    ''' than one character does not reopen the lister.
    ''' </summary>
    Private Sub TxtAccount_Name_TextChanged(sender As Object, e As EventArgs) Handles TxtAccount_Name.TextChanged
        Dim datatble As New DataTable()
        Dim listfrm As New accountLister.listerfrm()
        Try
            If TxtAccount_Name.Text.Trim.Length = 1 Then
                datatble = listfrm.LoadLister(Me.MdiParent, accountLister.listerfrm.ListerEnum.Normal, TxtAccount_Name.Text, "", coid, conn)
                If datatble.Rows.Count > 0 Then
                    For Each row As DataRow In datatble.Rows
                        ' When the lister returns several rows, the last one's id and name remain.
                        TxtAccount_Name.Tag = Val(row("TrnasID"))
                        TxtAccount_Name.Text = row("account")
                    Next
                    ' A found account loads its stored limit and moves focus on to the certificate
                    ' number.
                    If Val(TxtAccount_Name.Tag) > 0 Then
                        LoadTdsDetails(Val(TxtAccount_Name.Tag), coid)
                        TxtCertif_No.Focus()
                    End If
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "Load Lister")
        Finally
            ' The lister form and its table are disposed after every call, including after a
            ' failure.
            datatble.Dispose()
            listfrm.Dispose()
        End Try
    End Sub
End Class
