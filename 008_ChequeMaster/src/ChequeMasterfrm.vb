' Keeps one cheque-book serial range per bank account for a company. The user picks a bank from a
' combo filled by RefreshData and presses Enter to load any stored record through
' LoadChequeMaster. After editing the start and end serials, the user saves. Two values are shared
' across handlers: cmb_BankName.Tag holds the selected bank's ID, and Me.Tag holds the TrnasID of
' the loaded record, or 0 when none is loaded. The button captions act as the mode flag, so
' btn_Save_Click compares btn_Save.Text to choose between the Insert_ChequeMaster and
' Update_ChequeMaster stored procedures, and it refuses to save while ErrPrvdr still holds an
' error for any checked control.
Imports MySql.Data

Public Class ChequeMasterfrm
    ''' <summary>
    ''' Every Catch block in the form routes here, so a failure is shown as a warning naming the
    ''' routine instead of being rethrown, and the calling function then returns its default False.
    ''' </summary>
    Private Sub Exceptions(ByVal ErrMsg As String, ByVal ErrGeneratedIN As String)
        MessageBox.Show("An exception was encountered." & vbNewLine & "Please contact the Software Vendor to inform about this exception." & vbNewLine & "Sorry for the inconvenience." & vbNewLine & vbNewLine & "Exception Description: [ " & ErrGeneratedIN & " ]" & vbNewLine & ErrMsg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub


#Region " Procedures, Functions and Variables for this form "
    ''' <summary>
    ''' Created in ShowMeNow and used for every lookup and for the connection string the
    ''' stored-procedure calls open, so it must exist before any handler runs; it is disposed when
    ''' the form closes.
    ''' </summary>
    Private Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Scopes every bank lookup, duplicate check and insert to one company.
    ''' </summary>
    Private _CompanyID As Integer = 0
    ''' <summary>
    ''' Replaced by the dataset GetAllBanks returns on each RefreshData call.
    ''' </summary>
    Private _BnkDSet As New DataSet

    ''' <summary>
    ''' Entry point to use instead of Show, because Services and _CompanyID must be set before
    ''' RefreshData and the event handlers run. The form is displayed only when at least one bank
    ''' was loaded into the combo; otherwise the user gets an error message and the form is never
    ''' shown.
    ''' </summary>
    Public Sub ShowMeNow(ByVal ParentFrm As Form, ByVal DatabaseName As String, ByVal CompanyID As Integer)
        Services = New RaldaDor.Services.Fetch(DatabaseName)
        _CompanyID = CompanyID
        Me.Text = "Cheque Master"
        If RefreshData() Then
            Me.Show(ParentFrm)
        Else
            MessageBox.Show("There is no Bank Account exist.", My.Application.Info.Title, _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

#End Region

#Region " Main Form Control Events "
    ''' <summary>
    ''' Releases the service object and the bank dataset the form holds for its lifetime.
    ''' </summary>
    Private Sub ChequeMasterfrm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Services.Dispose()
        _BnkDSet.Dispose()
        MyBase.Dispose()
    End Sub

    Private Sub ChequeMasterfrm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Control = True And e.KeyCode = Keys.Q Then
            Me.Close()
        End If
    End Sub

    Private Sub ChequeMasterfrm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' The caption tells the mode. "Close [F9]" means no stored record is being edited, so the form
    ''' closes. Any other caption cancels the edit and returns the form to a blank new entry.
    ''' </summary>
    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        If btn_Close.Text = "Close [F9]" Then
            Me.Close()
        Else
            'New Entry is in progress.
            btn_Close.Text = "Close [F9]"
            btn_Save.Text = "Save [Ctrl+S]"
            ClearCtrls()
        End If
    End Sub

    Private Sub txt_AcNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Chq_Se_to.KeyDown, txt_Chq_Se_From.KeyDown
        KeyPressing(e.KeyCode)
    End Sub
    Private Sub txt_AcNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Not Char.IsDigit(e.KeyChar) And Asc(e.KeyChar) <> Keys.Back Then
            e.Handled = True
        End If
    End Sub
    Private Sub txt_Chq_Se_From_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Chq_Se_From.GotFocus
        txt_Chq_Se_From.SelectAll()
    End Sub
    ''' <summary>
    ''' Swallows every character except digits and Backspace, so Val later reads a plain whole
    ''' number; for example, typing "12a" leaves "12".
    ''' </summary>
    Private Sub txt_Chq_Se_From_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Chq_Se_From.KeyPress
        If Not Char.IsDigit(e.KeyChar) And Asc(e.KeyChar) <> Keys.Back Then
            e.Handled = True
        End If
    End Sub

    Private Sub txt_Chq_Se_to_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Chq_Se_to.GotFocus
        txt_Chq_Se_to.SelectAll()
    End Sub
    Private Sub txt_Chq_Se_to_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Chq_Se_to.KeyPress
        If Not Char.IsDigit(e.KeyChar) And Asc(e.KeyChar) <> Keys.Back Then
            e.Handled = True
        End If
    End Sub

    Private Sub txt_Current_Srl_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Not Char.IsDigit(e.KeyChar) And Asc(e.KeyChar) <> Keys.Back Then
            e.Handled = True
        End If
    End Sub

#Region "Bank List Combo Box control "
    Private Sub cmb_BankName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmb_BankName.KeyDown
        Select Case e.KeyCode
            ' Enter loads the stored range for the chosen bank and switches to update mode. If no
            ' record is found, Me.Tag is reset to 0 so a later save inserts. The TAB then moves
            ' focus on, which runs the combo's Validating handler.
            Case Keys.Enter
                If LoadChequeMaster() Then
                    btn_Save.Text = "Update [Ctrl+S]"
                    btn_Close.Text = "Cancel [F9]"
                Else
                    Me.Tag = 0
                    txtLstUsedChq.Clear()
                    btn_Save.Text = "Save [Ctrl+S]"
                    btn_Close.Text = "Close [F9]"
                End If
                System.Windows.Forms.SendKeys.Send("{TAB}")
            ' F5 reloads the bank list, for example after banks were added elsewhere.
            Case Keys.F5
                RefreshData()
        End Select
    End Sub

    ''' <summary>
    ''' Returns True only when at least one bank row was added. An empty table or an exception
    ''' leaves it False, which ShowMeNow uses to decide whether to show the form.
    ''' </summary>
    Private Function RefreshData() As Boolean
        RefreshData = False
        Dim Drow As DataRow
        Dim Dtbl As New DataTable
        Try
            Me.Cursor = Cursors.WaitCursor
            _BnkDSet.Clear()
            _BnkDSet = Services.GetAllBanks(_CompanyID, Nothing)
            Dtbl = _BnkDSet.Tables(0)
            With cmb_BankName
                .BeginUpdate()
                .Items.Clear()
                For Each Drow In Dtbl.Rows
                    ' Each item pairs the bank name with its ID; SelectedIndexChanged reads that
                    ' ID back into the combo's Tag.
                    .Items.Add(New ItemData2(Drow("BankName"), Drow("ID")))
                    RefreshData = True
                Next
                ' Autocomplete draws on the list items just added, so typed text completes to
                ' known bank names.
                .AutoCompleteSource = AutoCompleteSource.ListItems
                .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                .EndUpdate()
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "RefreshData")
        Finally
            Dtbl.Dispose()
            Drow = Nothing
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Returns False without querying when no bank ID is in the combo's Tag. Otherwise it copies
    ''' the stored serials, last-used cheque and TrnasID into the form. If several rows come back,
    ''' the last one wins. It returns True when any row was found.
    ''' </summary>
    Private Function LoadChequeMaster() As Boolean
        LoadChequeMaster = False
        If Val(cmb_BankName.Tag) = 0 Then
            Exit Function
        End If
        Dim Dset As New DataSet
        Dim Drow As DataRow
        Try
            Me.Cursor = Cursors.WaitCursor

            Dset = Services.GetChequeDetails(cmb_BankName.Tag, _CompanyID, Nothing)

            For Each Drow In Dset.Tables(0).Rows
                Me.Tag = Drow("TrnasID")
                txt_Chq_Se_From.Text = Drow("Chq_Serial_Starts")
                txt_Chq_Se_to.Text = Drow("Chq_Serial_Ends")
                txtLstUsedChq.Text = Drow("Current_Chq_No")
                ' Values read from a stored record clear any earlier error marks on these fields.
                ErrPrvdr.SetError(cmb_BankName, "")
                ErrPrvdr.SetError(txt_Chq_Se_From, "")
                ErrPrvdr.SetError(txt_Chq_Se_to, "")
                LoadChequeMaster = True
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "LoadChequeMaster")
        Finally
            Dset.Dispose()
            Drow = Nothing
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Keeps the combo's Tag in step with the selection so later queries and saves use the bank's
    ''' ID rather than its name.
    ''' </summary>
    Private Sub cmb_BankName_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_BankName.SelectedIndexChanged
        Dim Itemd As ItemData2
        Itemd = cmb_BankName.Items.Item(cmb_BankName.SelectedIndex)
        cmb_BankName.Tag = Itemd.Id
    End Sub
    ''' <summary>
    ''' Case-insensitive exact match of the typed text against each item's display text. For
    ''' example, "city bank" matches an item shown as "City Bank". It stops at the first match.
    ''' </summary>
    Private Function SearchComboItem(ByVal ItemText As String) As Boolean
        SearchComboItem = False
        Try
            For ComboItem As Integer = 0 To cmb_BankName.Items.Count - 1
                If cmb_BankName.Items.Item(ComboItem).ToString.ToUpper = ItemText.ToUpper() Then
                    SearchComboItem = True
                    Exit For
                End If
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "SearchComboItem")
        End Try
    End Function

    ''' <summary>
    ''' Emptying the bank text drops the stored ID and clears the form, so a blank name cannot be
    ''' saved with an old bank ID.
    ''' </summary>
    Private Sub cmb_BankName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_BankName.TextChanged
        If cmb_BankName.Text.Length = 0 Then
            cmb_BankName.Tag = 0
            ClearCtrls()
        End If
    End Sub

    ''' <summary>
    ''' Runs three checks in order, and the first failure sets the message. It marks the error
    ''' instead of cancelling the event, so focus can still leave, and btn_Save_Click reads the mark
    ''' back. The duplicate check passes Val(Me.Tag), which is 0 for a new entry.
    ''' </summary>
    Private Sub cmb_BankName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmb_BankName.Validating
        If cmb_BankName.Text.Trim.Length = 0 Then
            ErrPrvdr.SetError(cmb_BankName, "Invalid Bank reference." & vbNewLine & "Bank should be provided.")
            Return
        ElseIf Not SearchComboItem(cmb_BankName.Text) Then
            ErrPrvdr.SetError(cmb_BankName, "Invalid Bank reference." & vbNewLine & "Referred Bank does not exist.")
            Return
        ElseIf Services.GetDuplicateBankEntry(cmb_BankName.Text, _CompanyID, Val(Me.Tag), Nothing) > 0 Then
            ErrPrvdr.SetError(cmb_BankName, "Ambiguous Bank Name reference detected." & vbNewLine & "A Bank with this Name already exist.")
            Return
        Else
            ErrPrvdr.SetError(cmb_BankName, "")
        End If
    End Sub
    Private Sub txt_Chq_Se_From_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Chq_Se_From.Validating
        ' Flags the starting serial when another bank account of the same company already starts
        ' at that number. For From "1001", bank ID 7 and company 3, the filter is
        ' "Chq_Serial_Starts=1001 AND BankAcID<>7 AND CompanyID=3".
        If Services.EntryExist("chequemaster", "Chq_Serial_Starts=" & Val(txt_Chq_Se_From.Text) & " AND BankAcID<>" & Val(cmb_BankName.Tag) & " AND CompanyID=" & _CompanyID, Nothing, False) Then
            ErrPrvdr.SetError(txt_Chq_Se_From, "Ambiguous Cheque Number Stating Serial reference detected." & vbNewLine & "A Bank with this Cheque Number Stating Serial already exist.")
            Return
        Else
            ErrPrvdr.SetError(txt_Chq_Se_From, "")
        End If

    End Sub
    Private Sub txt_Chq_Se_to_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Chq_Se_to.Validating
        ' Same check for the ending serial, matching only an equal ending number on another bank
        ' account of the company.
        If Services.EntryExist("chequemaster", "Chq_Serial_Ends=" & Val(txt_Chq_Se_to.Text) & " AND BankAcID<>" & Val(cmb_BankName.Tag) & " AND CompanyID=" & _CompanyID, Nothing, False) Then
            ErrPrvdr.SetError(txt_Chq_Se_to, "Ambiguous Cheque Number Ending Serial reference detected." & vbNewLine & "A Bank with this Cheque Number Ending Serial already exist.")
            Return
        Else
            ErrPrvdr.SetError(txt_Chq_Se_to, "")
        End If
    End Sub


#End Region

    ''' <summary>
    ''' Re-runs the three validators directly so the error marks are current even if the user never
    ''' left a field; they do not read the event args, so Nothing is passed. The first field still
    ''' in error gets focus and a message.
    ''' </summary>
    Private Sub btn_Save_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Save.Click
        cmb_BankName_Validating(cmb_BankName, Nothing)
        txt_Chq_Se_From_Validating(txt_Chq_Se_From, Nothing)
        txt_Chq_Se_to_Validating(txt_Chq_Se_to, Nothing)
        If ErrPrvdr.GetError(cmb_BankName) <> "" Then
            MessageBox.Show("Invalid Bank Name reference.", My.Application.Info.Title & " - Entry Errors", MessageBoxButtons.OK, MessageBoxIcon.Error)
            cmb_BankName.Focus()
            Return
        ElseIf ErrPrvdr.GetError(txt_Chq_Se_From) <> "" Then
            MessageBox.Show("Invalid Cheque Number reference.", My.Application.Info.Title & " - Entry Errors", MessageBoxButtons.OK, MessageBoxIcon.Error)
            txt_Chq_Se_From.Focus()
            Return
        ElseIf ErrPrvdr.GetError(txt_Chq_Se_to) <> "" Then
            MessageBox.Show("Invalid Cheque Number reference.", My.Application.Info.Title & " - Entry Errors", MessageBoxButtons.OK, MessageBoxIcon.Error)
            txt_Chq_Se_to.Focus()
            Return
        ElseIf Val(txt_Chq_Se_From.Text) > Val(txt_Chq_Se_to.Text) Then
            MessageBox.Show("Invalid Cheque Staring Serial Number. Check Ending Number.", My.Application.Info.Title & " - Entry Errors", MessageBoxButtons.OK, MessageBoxIcon.Error)
            txt_Chq_Se_From.Focus()
            Return
        ElseIf Val(txt_Chq_Se_to.Text) < Val(txt_Chq_Se_From.Text) Then
            MessageBox.Show("Invalid Cheque Ending Serial Number. Check Starting Number.", My.Application.Info.Title & " - Entry Errors", MessageBoxButtons.OK, MessageBoxIcon.Error)
            txt_Chq_Se_to.Focus()
            Return
        Else
            ' Disabled while the database call runs so a second click cannot submit twice, and
            ' re-enabled whether or not the save succeeded.
            btn_Save.Enabled = False
            ' The caption set on Enter in the combo decides whether to insert or update.
            If btn_Save.Text = "Save [Ctrl+S]" Then
                If SaveChequeMaster() Then
                    MessageBox.Show("Cheque Master has been Saved successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ClearCtrls()
                End If
            Else
                If UpdateChequeMaster() Then
                    MessageBox.Show("Cheque Master has been Updated successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ClearCtrls()
                End If
            End If
            btn_Save.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Opens its own connection from the service's connection string and calls the insert
    ''' procedure. Val turns a blank field into 0, so a new entry with no last-used cheque stores 0.
    ''' The account number is always sent empty. It returns True only when ExecuteNonQuery completes
    ''' without an exception.
    ''' </summary>
    Private Function SaveChequeMaster() As Boolean
        SaveChequeMaster = False
        Try
            Me.Cursor = Cursors.WaitCursor
            Using MyCn As New MySqlClient.MySqlConnection(Services.GetConnectionString)
                MyCn.Open()
                Using InsertCn As New MySqlClient.MySqlCommand("Insert_ChequeMaster", MyCn)
                    InsertCn.CommandType = CommandType.StoredProcedure
                    ' The new TrnasID comes from GetMaxNo over the chequemaster table's TrnasID
                    ' column, read before the insert.
                    InsertCn.Parameters.AddWithValue("pTrnasID", Services.GetMaxNo("chequemaster", "TrnasID", "", Nothing))
                    InsertCn.Parameters.AddWithValue("pBankAcID", cmb_BankName.Tag)
                    InsertCn.Parameters.AddWithValue("pAccountNo", "")
                    InsertCn.Parameters.AddWithValue("pChq_Serial_Starts", Val(txt_Chq_Se_From.Text))
                    InsertCn.Parameters.AddWithValue("pChq_Serial_Ends", Val(txt_Chq_Se_to.Text))
                    InsertCn.Parameters.AddWithValue("pCurrent_Chq_No", Val(txtLstUsedChq.Text))
                    InsertCn.Parameters.AddWithValue("pCompanyID", _CompanyID)
                    InsertCn.ExecuteNonQuery()
                    SaveChequeMaster = True
                End Using
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "SaveChequeMaster")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Updates the record whose TrnasID LoadChequeMaster stored in Me.Tag, sending the same fields
    ''' as the insert except the company, which is not passed here.
    ''' </summary>
    Private Function UpdateChequeMaster() As Boolean
        UpdateChequeMaster = False
        Try
            Me.Cursor = Cursors.WaitCursor
            Using MyCn As New MySqlClient.MySqlConnection(Services.GetConnectionString)
                MyCn.Open()
                Using UpdateCn As New MySqlClient.MySqlCommand("Update_ChequeMaster", MyCn)
                    UpdateCn.CommandType = CommandType.StoredProcedure
                    UpdateCn.Parameters.AddWithValue("pBankAcID", cmb_BankName.Tag)
                    UpdateCn.Parameters.AddWithValue("pAccountNo", "")
                    UpdateCn.Parameters.AddWithValue("pChq_Serial_Starts", Val(txt_Chq_Se_From.Text))
                    UpdateCn.Parameters.AddWithValue("pChq_Serial_Ends", Val(txt_Chq_Se_to.Text))
                    UpdateCn.Parameters.AddWithValue("pCurrent_Chq_No", Val(txtLstUsedChq.Text))
                    UpdateCn.Parameters.AddWithValue("pTrnasID", Me.Tag)
                    UpdateCn.ExecuteNonQuery()
                    UpdateChequeMaster = True
                End Using
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "UpdateChequeMaster")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function
    ''' <summary>
    ''' Returns the form to a blank new-entry state: fields and error marks cleared, captions set
    ''' back to Save/Close, Me.Tag set to 0, and focus on the bank combo ready for the next
    ''' selection.
    ''' </summary>
    Private Sub ClearCtrls()
        Try
            cmb_BankName.Text = ""
            txt_Chq_Se_to.Clear()
            txt_Chq_Se_From.Clear()
            txtLstUsedChq.Clear()
            cmb_BankName.Focus()
            btn_Save.Text = "Save [Ctrl+S]"
            btn_Close.Text = "Close [F9]"
            ErrPrvdr.Clear()
            Me.Tag = 0
        Catch ex As Exception
            Exceptions(ex.Message, "ClearCtrls")
        End Try
    End Sub

#End Region
End Class
