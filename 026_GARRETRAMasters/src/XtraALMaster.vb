' Maintains the tax and discount master records in the addless_master table through a single form:
' a checklist of existing entries on one side and an edit panel on the other. The constructor
' opens one MySQL connection that every query on the form reuses, and ShowMeNow must run next to
' fill the combo boxes and the list before the form appears. The button captions double as mode
' flags: btnClose switches between "Close [F9]" and "Cancel [Esc]", btnMarkDel between "Mark
' [Ctrl+D]" and "Delete [Ctrl+D]", and the key, save, load and delete handlers all branch on those
' exact strings. txtDescription.Tag holds the record id being edited (0 for a new entry) and
' cmbAccounts.Tag holds the chosen ledger account id.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports RaldaDor.Services
Imports GARRETRA.Common
Imports GARRETRA.Common.Enumerations

Public Class XtraALMaster

    ''' <summary>
    ''' Opened once in the constructor and shared by every load, save and delete call; CloseMe
    ''' disposes it.
    ''' </summary>
    Private mysqlConn As MySql.Data.MySqlClient.MySqlConnection
    Private garretraCommon As GARRETRA.Common.comfunc
    Private garretraService As RaldaDor.Services.Fetch
    Private ctrlBinding As GARRETRA.Common.ControlBindings

#Region "FORM LOAD AND CLOSE"

    ''' <summary>
    ''' The connection string comes from the Fetch service for the given database; if opening fails,
    ''' the error is shown and CloseMe disposes whatever was created.
    ''' </summary>
    Public Sub New(ByVal database As String)
        InitializeComponent()
        garretraCommon = New GARRETRA.Common.comfunc
        ctrlBinding = New GARRETRA.Common.ControlBindings
        garretraService = New RaldaDor.Services.Fetch(database)
        Dim constring As String
        Try
            constring = garretraService.GetConnectionString
            mysqlConn = New MySql.Data.MySqlClient.MySqlConnection(constring)
            mysqlConn.Open()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Connection Open]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CloseMe()
        End Try
    End Sub

    ''' <summary>
    ''' Fills the combo sources first; the list and the reset only run when that succeeds, otherwise
    ''' the form is torn down without being shown.
    ''' </summary>
    Public Sub ShowMeNow(ByVal parent As Form)
        Me.Text = "Tax & Discount Master"
        If LoadSources() Then
            ClearCtrls()
            LoadExistedMasters()
            Me.Show(parent)
        Else
            CloseMe()
        End If
    End Sub

    Private Function LoadSources() As Boolean
        LoadSources = False
        Dim dTable As New DataTable
        Dim sqlQry As String = ""
        Try
            ' The account combo is filled with every account type;
            ' cmbAccounts_SelectedIndexChanged later turns the picked text into an id.
            ctrlBinding.SetAccountComboBox(cmbAccounts, ACCOUNTTYPES.ALL, TextEditStyles.DisableTextEditor, mysqlConn)
            sqlQry = "select * from addless_master order by showorder;"
            dTable = garretraCommon.GetData(sqlQry, mysqlConn, False)
            ' The first five items are fixed source names, followed by each existing master
            ' description in showorder, so an entry can name another master as its source;
            ' GetRealSourceValue maps these texts into the formula.
            With cmbSource
                .Properties.BeginUpdate()
                .Properties.Items.Clear()
                .Properties.Items.Add("ON AMOUNT")
                .Properties.Items.Add("GROSS AMOUNT")
                .Properties.Items.Add("ON PIECES")
                .Properties.Items.Add("ON QUANTITY")
                .Properties.Items.Add("CHALLAN AMT")
                For Each dataRow As DataRow In dTable.Rows
                    .Properties.Items.Add(dataRow("aldescptn"))
                Next
            End With
            LoadSources = True
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[LoadSources]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' EndUpdate sits in Finally so the combo leaves update mode even when the query
            ' throws.
            cmbSource.Properties.EndUpdate()
            If Not IsNothing(dTable) Then dTable.Dispose()
        End Try
    End Function

    Private Sub LoadExistedMasters()
        Dim dTable As New DataTable
        Dim sqlQry As String = ""
        Try
            ' Each list item keeps the record id as its value and the description as its text;
            ' DeleteMasterItems, MarkForDeletion and LoadTaxDiscountMasterItemData all read that
            ' value.
            sqlQry = "select trnasid as id,aldescptn as aldesc from addless_master order by aldescptn;"
            dTable = garretraCommon.GetData(sqlQry, mysqlConn, False)
            chkLstBoxItems.BeginUpdate()
            chkLstBoxItems.Items.Clear()
            For Each dRow As DataRow In dTable.Rows
                chkLstBoxItems.Items.Add(dRow("id"), dRow("aldesc"))
            Next
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[LoadExistedMasters]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            chkLstBoxItems.EndUpdate()
            If Not IsNothing(dTable) Then dTable.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the form to new-entry mode: Tag 0 means the next save inserts, Save stays off until
    ''' a description is typed, and both mode captions go back to their default text.
    ''' </summary>
    Private Sub ClearCtrls()
        Try
            pnlCtrlMain.Enabled = True
            txtDescription.Tag = 0
            ' Clearing the text fires txtDescription_TextChanged, which sets the list selection to
            ' -1.
            txtDescription.Text = ""
            txtRemark.Text = ""
            cmbBehavior.SelectedIndex = 0
            cmbOutput.SelectedIndex = 0
            txtRate.EditValue = 0
            cmbSource.SelectedIndex = 0
            cmbRound.SelectedIndex = 0
            cmbDecimal.SelectedIndex = 0
            chkCalOutputAmt.Checked = False
            chkAccountPost.Checked = False

            lblAccount.Enabled = False
            cmbAccounts.Enabled = False
            cmbAccounts.Text = ""
            cmbAccounts.Tag = 0

            btnSave.Enabled = False
            btnMarkDel.Enabled = True
            btnMarkDel.Text = "Mark [Ctrl+D]"
            btnClose.Text = "Close [F9]"

            ' Style2 is the normal check style; MarkForDeletion switches to Style3 while in delete
            ' mode.
            chkLstBoxItems.CheckStyle = CheckStyles.CheckBox16x16Style2
            chkLstBoxItems.UnCheckAll()
            ' Re-enables list items that MarkForDeletion disabled during an earlier delete
            ' attempt.
            EnableAllTaxMasterEntries()

            txtDescription.Select()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[ClearCtrls]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Called from FormClosing as well as after a failed open or load, so it must tolerate being
    ''' run more than once; the connection is disposed in Finally so it happens even if clearing the
    ''' helpers throws.
    ''' </summary>
    Private Sub CloseMe()
        Try
            garretraCommon = Nothing
            ctrlBinding = Nothing
            garretraService = Nothing
        Catch ex As Exception
        Finally
            If Not IsNothing(mysqlConn) Then
                mysqlConn.Dispose()
            End If
        End Try
    End Sub

    Private Sub XtraALMaster_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        'BUTTON ACTS AS 'CLOSE' OR 'CANCEL' EVENTUALLY
        If btnClose.Text = "Close [F9]" Then
            Me.Close()
        Else
            ClearCtrls()
        End If
    End Sub

#End Region

#Region "FORM EVENTS"

    Private Sub XtraALMaster_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        'CLOSE (F9)
        If e.Shift = False And e.Control = False And e.Alt = False Then
            If e.KeyCode = Keys.F9 Then
                ' F9 clicks the button in either mode, so it closes in normal mode and cancels in
                ' edit or mark mode.
                btnClose.PerformClick()
            End If
        End If

        'ALSO CLOSE (ESCAPE)
        If e.Shift = False And e.Control = False And e.Alt = False Then
            If e.KeyCode = Keys.Escape Then
                'CANCELS ANY EDITING OR DELETING OPERATION, NOT TO CLOSE THE MASTER-SCREEN
                If btnClose.Text = "Cancel [Esc]" Then
                    btnClose.PerformClick()
                End If
            End If
        End If

        'SAVE (CTRL+S)
        If e.Shift = False And e.Control = True And e.Alt = False Then
            If e.KeyCode = Keys.S Then
                btnSave.PerformClick()
            End If
        End If

        'MARK FOR DELE/DELE (CTRL+D)
        If e.Shift = False And e.Control = True And e.Alt = False Then
            If e.KeyCode = Keys.D Then
                btnMarkDel.PerformClick()
            End If
        End If

        'NOW MOVE TO CHECKLISTBOX (CTRL+PGUP)
        If e.Shift = False And e.Control = True And e.Alt = False Then
            If e.KeyCode = Keys.PageUp Then
                'MAY BE ZERO HENCE NO DATA PRESENT
                If chkLstBoxItems.ItemCount > 0 Then chkLstBoxItems.Select()
            End If
        End If
    End Sub

#End Region

#Region "DELETE MASTER ENTRIES"

    ''' <summary>
    ''' Two-step delete: the first press enters mark mode, and a second press deletes the checked
    ''' entries after a confirmation whose default button is No.
    ''' </summary>
    Private Sub btnMarkDel_Click(sender As Object, e As EventArgs) Handles btnMarkDel.Click
        'SHIFT FROM MARK TO DELETE OR VICE VERSA ACCORDINGLY
        If btnMarkDel.Text = "Mark [Ctrl+D]" Then
            ' The caption only changes when entering mark mode succeeded, so a failed query leaves
            ' the button in mark mode.
            If MarkForDeletion() Then
                btnMarkDel.Text = "Delete [Ctrl+D]"
            End If
        Else
            If chkLstBoxItems.CheckedItemsCount > 0 Then
                If XtraMessageBox.Show("Are you sure you want to delete the marked master entries?",
                                       My.Application.Info.Title, MessageBoxButtons.YesNo,
                                       MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                    If DeleteMasterItems() Then
                        ' The list is reloaded before ClearCtrls so the reset works on the items
                        ' that remain.
                        LoadExistedMasters()
                        ClearCtrls()
                    End If
                End If
            Else
                DevExpress.XtraEditors.XtraMessageBox.Show("There are no master entries marked for deletion.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                chkLstBoxItems.Select()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enters mark mode by locking the edit panel, turning Close into Cancel and disabling each
    ''' list item whose id appears in bill_add_less_trans, so entries already used in bill
    ''' transactions cannot be checked for deletion.
    ''' </summary>
    Private Function MarkForDeletion() As Boolean
        MarkForDeletion = False
        Dim dTable As New DataTable
        Dim sqlQry As String = ""
        Try
            pnlCtrlMain.Enabled = False
            btnSave.Enabled = False
            btnClose.Text = "Cancel [Esc]"
            chkLstBoxItems.CheckStyle = CheckStyles.CheckBox16x16Style3
            chkLstBoxItems.Select()

            sqlQry = "select altransid from bill_add_less_trans group by altransid order by altransid;"
            dTable = garretraCommon.GetData(sqlQry, mysqlConn, False)

            For Each dRow As DataRow In dTable.Rows
                ' Every list item is compared against each distinct altransid, so the work grows
                ' with list size times used ids.
                For i As Integer = 0 To chkLstBoxItems.Items.Count - 1
                    If chkLstBoxItems.Items(i).Value = dRow("altransid") Then
                        chkLstBoxItems.Items(i).Enabled = False
                    End If
                Next
            Next

            MarkForDeletion = True
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[MarkForDeletion]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dTable) Then dTable.Dispose()
        End Try
    End Function

    Private Sub EnableAllTaxMasterEntries()
        Try
            For i As Integer = 0 To chkLstBoxItems.Items.Count - 1
                chkLstBoxItems.Items(i).Enabled = True
            Next
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[EnableAllTaxMasterEntries]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#Region "NEW AND EXISTED MASTER ENTRY"

    ''' <summary>
    ''' Once the description is non-blank Save is enabled; it stays enabled until ClearCtrls turns
    ''' it off again, even if the text is later emptied.
    ''' </summary>
    Private Sub txtDescription_TextChanged(sender As Object, e As EventArgs) Handles txtDescription.TextChanged
        'ON EDIT OR TYPING AUTO-FIND THE SAME MASTER ENTRY IN THE CHECKLISTBOX
        If txtDescription.Text.Trim.Length > 0 Then
            btnSave.Enabled = True
            ' FindString selects the first item starting with the typed text, or sets -1 when none
            ' matches.
            chkLstBoxItems.SelectedIndex = chkLstBoxItems.FindString(txtDescription.Text)
        Else
            chkLstBoxItems.SelectedIndex = -1
        End If
    End Sub

    Private Sub chkAccountPost_CheckedChanged(sender As Object, e As EventArgs) Handles chkAccountPost.CheckedChanged
        lblAccount.Enabled = chkAccountPost.Checked
        cmbAccounts.Enabled = chkAccountPost.Checked
    End Sub

    ''' <summary>
    ''' Fills the edit panel from the record whose id is the list's selected value; setting
    ''' txtDescription.Tag to that id makes the next save an update instead of an insert.
    ''' </summary>
    Private Function LoadTaxDiscountMasterItemData() As Boolean
        LoadTaxDiscountMasterItemData = False
        Dim dTable As New DataTable
        Dim sqlQry As String = ""
        Dim masterID As Int32 = chkLstBoxItems.SelectedValue
        Try
            'REMOVE DELETION DIALOG DUE TO SHIFTING MODE, IF IT EXISTS
            btnMarkDel.Enabled = False
            ' The left join keeps entries with no posting account: account then comes back as a
            ' single space and accountid as 0, which ValidateData rejects when posting is
            ' required.
            sqlQry = "select ifnull(concat(accountmaster.acname, ' [',accountmaster.accode, ']'),space(1)) as account,
                ifnull(accountmaster.trnasid,0) as accountid,addless_master.* 
                from addless_master 
                left join accountmaster on (addless_master.actrnasid=accountmaster.trnasid)
                where (addless_master.trnasid=" & masterID & ");"
            dTable = garretraCommon.GetData(sqlQry, mysqlConn, False)
            For Each dRow As DataRow In dTable.Rows
                txtDescription.Tag = dRow("trnasid")
                ' Assigning the description fires TextChanged, which enables Save and reselects
                ' the matching list item.
                txtDescription.Text = dRow("aldescptn")
                txtRemark.Text = dRow("alremark")
                cmbBehavior.Text = dRow("albehavior").ToString.ToUpper
                cmbOutput.Text = dRow("aloutput").ToString.ToUpper
                txtRate.EditValue = dRow("rateamount")
                cmbSource.Text = dRow("alsourceval").ToString.ToUpper
                cmbRound.Text = dRow("rndmode").ToString.ToUpper
                cmbDecimal.Text = dRow("rmddesml")
                ' The flags are stored as 1 or 0; Val turns the column into a number so anything
                ' other than 1 unchecks the box.
                chkCalOutputAmt.Checked = (Val(dRow("alcalwithbillamt")) = 1)
                chkAccountPost.Checked = (Val(dRow("alacposting")) = 1)
                cmbAccounts.Text = dRow("account")
                cmbAccounts.Tag = dRow("accountid")
            Next
            LoadTaxDiscountMasterItemData = True
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[MarkForDeletion]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dTable) Then dTable.Dispose()
        End Try
    End Function

    Private Sub chkLstBoxItems_DoubleClick(sender As Object, e As EventArgs) Handles chkLstBoxItems.DoubleClick
        LoadMasterData()
    End Sub

    ''' <summary>
    ''' Does nothing in delete mode, so double-click or Enter in the list only checks items there;
    ''' after a successful load Close becomes Cancel.
    ''' </summary>
    Private Sub LoadMasterData()
        If btnMarkDel.Text <> "Delete [Ctrl+D]" Then
            If LoadTaxDiscountMasterItemData() = True Then
                btnClose.Text = "Cancel [Esc]"
            End If
        End If
    End Sub

    Private Sub chkLstBoxItems_KeyDown(sender As Object, e As KeyEventArgs) Handles chkLstBoxItems.KeyDown
        If e.Shift = False And e.Control = False And e.Alt = False Then
            If e.KeyCode = Keys.Enter Then
                LoadMasterData()
            End If
        End If
    End Sub

#End Region

#Region "MASTER ENTRY TO DATABASE"

    Private Sub cmbBehavior_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbBehavior.SelectedIndexChanged
        LoadBehaviorDescription()
    End Sub

    ''' <summary>
    ''' Shows a readable description of the behavior code; any code not listed here shows "System
    ''' Parameters".
    ''' </summary>
    Private Sub LoadBehaviorDescription()
        Select Case cmbBehavior.Text.ToUpper
            Case "ADD"
                txtBehaviorDec.Text = "Add Amount"
            Case "LESS"
                txtBehaviorDec.Text = "Less Amount"
            Case "TDS"
                txtBehaviorDec.Text = "Tax Deducted at Source"
            Case "RGB"
                txtBehaviorDec.Text = "RG Balance for Agencies"
            Case "RGP"
                txtBehaviorDec.Text = "RG Paid for Agencies"
            Case "VAT"
                txtBehaviorDec.Text = "Value Added Tax (now only for UAE customers)"
            Case "CST"
                txtBehaviorDec.Text = "Central Sales Tax (obsolete)"
            Case "EXCESS"
                txtBehaviorDec.Text = "Excess Amount for Agencies"
            Case "EXCISE"
                txtBehaviorDec.Text = "Excise Duty (obsolete)"
            Case "HEDUC"
                txtBehaviorDec.Text = "Higher Education Cess (obsolete)"
            Case "EDUC"
                txtBehaviorDec.Text = "Education Cess (obsolete)"
            Case "STAX"
                txtBehaviorDec.Text = "Sales Tax (obsolete)"
            Case "INTEREST"
                txtBehaviorDec.Text = "Interest"
            Case "ADVANCE"
                txtBehaviorDec.Text = "Advance Payment"
            Case "IGST"
                txtBehaviorDec.Text = "Integrated Goods and Services Tax"
            Case "SGST"
                txtBehaviorDec.Text = "State Goods and Services Tax"
            Case "CGST"
                txtBehaviorDec.Text = "Central Goods and Services Tax"
            Case "GCESS"
                txtBehaviorDec.Text = "Cess for Goods and Services Tax"
            Case "KFCES"
                txtBehaviorDec.Text = "Kerala Flood Cess (obsolete)"
            Case "BROK"
                txtBehaviorDec.Text = "Brokerage Amount"
            Case "TCS"
                txtBehaviorDec.Text = "Tax Collected at Source"
            Case "BOXLESS"
                txtBehaviorDec.Text = "Box Less Amount"
            Case "RG-EXCESS"
                txtBehaviorDec.Text = "RG Excess for Agencies"
            Case Else
                txtBehaviorDec.Text = "System Parameters"
        End Select
    End Sub

    ''' <summary>
    ''' Blocks duplicate descriptions and a missing ledger account before SaveMasterData runs;
    ''' returns False after showing the message and focusing the field to correct.
    ''' </summary>
    Private Function ValidateData() As Boolean
        ValidateData = False
        Try
            ' Backslashes and quotes are escaped because the description goes straight into the
            ' SQL text; trnasid<>Tag excludes the record being edited, and for a new entry Tag is
            ' 0. A non-Nothing result counts as a duplicate.
            If Not IsNothing(garretraCommon.IsEntryExist("addless_master", "trnasid", "aldescptn='" & txtDescription.Text.Replace("\", "\\").Replace("'", "''") & "' and " &
                                               "trnasid<>" & txtDescription.Tag, mysqlConn)) Then
                DevExpress.XtraEditors.XtraMessageBox.Show("Duplicate master entry.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtDescription.Select()
                txtDescription.SelectAll()
                Exit Function

                'IF TDS/GST THEN MUST HAVE A LEDGER ACCOUNT POSTING; NOT OPTIONAL
            ElseIf cmbBehavior.Text.ToUpper = "TDS" Or
                cmbBehavior.Text.ToUpper.Contains("GST") Or chkAccountPost.Checked = True Then
                ' TDS and behaviors containing "GST" (IGST, SGST, CGST) need a ledger account even
                ' with posting unchecked; an account id of 0 or less fails, and focus goes to the
                ' checkbox when posting is off.
                If cmbAccounts.Tag <= 0 Then
                    DevExpress.XtraEditors.XtraMessageBox.Show("Ledger account not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    If chkAccountPost.Checked = True Then
                        cmbAccounts.Select()
                    Else
                        chkAccountPost.Select()
                    End If
                    Exit Function
                End If
            End If
            ValidateData = True
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[ValidateData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Tag 0 inserts a new row and any other Tag updates that row; both paths bind the same values
    ''' through parameters and rebuild alformula with GenerateFormula from the current combo texts.
    ''' </summary>
    Private Function SaveMasterData() As Boolean
        SaveMasterData = False
        Dim sqlQry As String = ""
        Dim masterID As Integer = 0
        Try
            If txtDescription.Tag = 0 Then
                'SAVE NEW MASTER ENTRY
                sqlQry = "insert into addless_master 
                    (trnasid,aldescptn,rateamount,aloutput,albehavior,
                    actrnasid,alremark,alacposting,alcalwithbillamt,alformula,alsourceval,rndmode,rmddesml) 
                    values 
                    (@trnasid,@aldescptn,@rateamount,@aloutput,@albehavior,
                    @actrnasid,@alremark,@alacposting,@alcalwithbillamt,@alformula,@alsourceval,@rndmode,@rmddesml);"
                ' The insert supplies trnasid itself, taking it from GetMaxNo before the command
                ' runs.
                masterID = garretraCommon.GetMaxNo("addless_master", "trnasid", mysqlConn, "")
                Using sqlCommand As New MySql.Data.MySqlClient.MySqlCommand(sqlQry, mysqlConn)
                    sqlCommand.Parameters.AddWithValue("@trnasid", masterID)
                    sqlCommand.Parameters.AddWithValue("@aldescptn", txtDescription.Text.Trim)
                    sqlCommand.Parameters.AddWithValue("@rateamount", txtRate.EditValue)
                    sqlCommand.Parameters.AddWithValue("@aloutput", cmbOutput.Text)
                    sqlCommand.Parameters.AddWithValue("@albehavior", cmbBehavior.Text)
                    ' With posting unchecked the account id is stored as 0 whatever the combo
                    ' shows, and the two flags are written as "1" or "0".
                    sqlCommand.Parameters.AddWithValue("@actrnasid", IIf(chkAccountPost.Checked, cmbAccounts.Tag, 0))
                    sqlCommand.Parameters.AddWithValue("@alremark", txtRemark.Text.Trim)
                    sqlCommand.Parameters.AddWithValue("@alacposting", IIf(chkAccountPost.Checked, "1", "0"))
                    sqlCommand.Parameters.AddWithValue("@alcalwithbillamt", IIf(chkCalOutputAmt.Checked, "1", "0"))
                    sqlCommand.Parameters.AddWithValue("@alformula", GenerateFormula)
                    sqlCommand.Parameters.AddWithValue("@alsourceval", cmbSource.Text)
                    sqlCommand.Parameters.AddWithValue("@rndmode", cmbRound.Text)
                    sqlCommand.Parameters.AddWithValue("@rmddesml", cmbDecimal.Text)
                    sqlCommand.ExecuteNonQuery()
                End Using
            Else
                'UPDATE EXISTED MASTER ENTRY
                masterID = txtDescription.Tag
                sqlQry = "update addless_master set 
                    aldescptn=@aldescptn,rateamount=@rateamount,aloutput=@aloutput,albehavior=@albehavior,
                    actrnasid=@actrnasid,alremark=@alremark,alacposting=@alacposting,alcalwithbillamt=@alcalwithbillamt,
                    alformula=@alformula,alsourceval=@alsourceval,rndmode=@rndmode,rmddesml=@rmddesml 
                    where (trnasid=@trnasid);"
                Using sqlCommand As New MySql.Data.MySqlClient.MySqlCommand(sqlQry, mysqlConn)
                    sqlCommand.Parameters.AddWithValue("@trnasid", masterID)
                    sqlCommand.Parameters.AddWithValue("@aldescptn", txtDescription.Text.Trim)
                    sqlCommand.Parameters.AddWithValue("@rateamount", txtRate.EditValue)
                    sqlCommand.Parameters.AddWithValue("@aloutput", cmbOutput.Text)
                    sqlCommand.Parameters.AddWithValue("@albehavior", cmbBehavior.Text)
                    sqlCommand.Parameters.AddWithValue("@actrnasid", IIf(chkAccountPost.Checked, cmbAccounts.Tag, 0))
                    sqlCommand.Parameters.AddWithValue("@alremark", txtRemark.Text.Trim)
                    sqlCommand.Parameters.AddWithValue("@alacposting", IIf(chkAccountPost.Checked, "1", "0"))
                    sqlCommand.Parameters.AddWithValue("@alcalwithbillamt", IIf(chkCalOutputAmt.Checked, "1", "0"))
                    sqlCommand.Parameters.AddWithValue("@alformula", GenerateFormula)
                    sqlCommand.Parameters.AddWithValue("@alsourceval", cmbSource.Text)
                    sqlCommand.Parameters.AddWithValue("@rndmode", cmbRound.Text)
                    sqlCommand.Parameters.AddWithValue("@rmddesml", cmbDecimal.Text)
                    sqlCommand.ExecuteNonQuery()
                End Using
            End If
            SaveMasterData = True
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SaveMasterData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Validation runs before the save; only a successful save reloads the list and resets the
    ''' panel.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        If ValidateData() = True Then
            If SaveMasterData() = True Then
                LoadExistedMasters()
                XtraMessageBox.Show("The Tax & Discount Master saved successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ClearCtrls()
            End If
        End If
    End Sub

    Private Sub cmbAccounts_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbAccounts.SelectedIndexChanged
        ' Resolves the displayed account text to its id; ValidateData relies on this Tag being
        ' above 0.
        cmbAccounts.Tag = garretraCommon.GetAccountIDWithCode(cmbAccounts.Text, mysqlConn)
    End Sub

#End Region

#Region "GENERATE TAX OR DISCOUNT FORMULA AND SOURCE VALUE"

    ''' <summary>
    ''' Builds the semicolon-separated formula stored in alformula from the output, behavior and
    ''' source combos. Example: DEFAULT with ADD on "ON AMOUNT" gives "onamount;+;rateamount", and
    ''' PERCENTAGE on "GROSS AMOUNT" gives "amount;*;rateamount;/;100".
    ''' </summary>
    Private Function GenerateFormula() As String
        Dim formula As String = ""
        Try
            Select Case cmbOutput.Text.Trim.ToUpper
                Case "DEFAULT"
                    ' Behaviors outside these three groups, such as TDS, TCS or GCESS, leave the
                    ' DEFAULT formula empty.
                    Select Case cmbBehavior.Text.Trim.ToUpper
                        Case "ADD", "VAT", "EXCISE", "CST", "EXCESS", "HEDUC", "EDUC", "STAX",
                            "INTEREST", "IGST", "SGST", "CGST"
                            formula = GetRealSourceValue(cmbSource.Text) & ";" &
                                "+" & ";" & "rateamount"
                        Case "LESS", "RGP", "RGB", "BROK", "RG-EXCESS"
                            formula = GetRealSourceValue(cmbSource.Text) & ";" &
                                "-" & ";" & "rateamount"
                        Case "BOXLESS"
                            formula = GetRealSourceValue(cmbSource.Text) & ";" &
                                "*" & ";" & "rateamount"
                    End Select
                Case "PERCENTAGE"
                    formula = GetRealSourceValue(cmbSource.Text) & ";" &
                                "*" & ";" & "rateamount" &
                                ";" & "/" & ";" & "100"
                Case Else
                    formula = ""
            End Select
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GenerateFormula]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return formula
    End Function

    ''' <summary>
    ''' Maps a source caption to the name used inside the formula, e.g. "ON AMOUNT" to "onamount"
    ''' and "GROSS AMOUNT" to "amount"; any text not matched, including master descriptions added by
    ''' LoadSources, is returned trimmed and uppercased.
    ''' </summary>
    Private Function GetRealSourceValue(ByVal sourcevaluestring As String) As String
        Dim realstring As String = ""
        Try
            Select Case sourcevaluestring.Trim.ToUpper
                Case "ON AMOUNT"
                    realstring = "onamount"
                Case "GROSS AMOUNT"
                    realstring = "amount"
                Case "PIECES"
                    realstring = "pieces"
                Case "CUT"
                    realstring = "cut"
                Case "QUANTITY"
                    realstring = "cut"
                Case Else
                    realstring = sourcevaluestring.Trim.ToUpper
            End Select
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetRealSourceValue]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return realstring
    End Function

    ''' <summary>
    ''' Deletes every checked entry with one IN query built from the item ids; the caller only gets
    ''' here when at least one item is checked.
    ''' </summary>
    Private Function DeleteMasterItems() As Boolean
        DeleteMasterItems = False
        Dim sqlQry As String = ""
        Dim masteridstr As String = ""
        Try
            For i As Integer = 0 To chkLstBoxItems.Items.Count - 1
                If chkLstBoxItems.Items(i).CheckState = CheckState.Checked Then
                    masteridstr = masteridstr & chkLstBoxItems.Items(i).Value & ","
                End If
            Next
            ' Drops the trailing comma, e.g. checked ids 3 and 7 give "3,7," which becomes "3,7".
            masteridstr = Mid(masteridstr, 1, masteridstr.Length - 1)
            sqlQry = "delete from addless_master where (trnasid in (" & masteridstr & "));"
            garretraCommon.ExecuteQry(sqlQry, mysqlConn)
            DeleteMasterItems = True
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[DeleteMasterItems]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

#End Region

End Class
