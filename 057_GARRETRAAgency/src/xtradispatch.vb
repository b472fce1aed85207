' Shows a modal dialog for a bill's dispatch details and returns what the user entered as a
' one-row DataTable. xShow sets the connection, the due-day multiplier and the form position, then
' fills the controls (SetValues) and enables them from configuration tags (SetCtrls) before
' showing the dialog. The table built in SetValues is shared with SaveItems, which appends the
' single row when OK succeeds. Closing through btnClose sets the table to Nothing, so callers can
' tell cancel from save by a Nothing result.
Imports RaldaDor.Services
Imports GARRETRA.Common.Enumerations
Imports GARRETRA.Core

Public Class xtradispatch

    ''' <summary>
    ''' Result table: created with its columns in SetValues, given one row by SaveItems, or set to
    ''' Nothing by btnClose. If the dialog closes any other way, the caller gets the columns with no
    ''' rows.
    ''' </summary>
    Private _dTble As DataTable
    Private _dispsaved As Integer
    Private _CONFIG As New ConfigReader
    Private _CONN As MySql.Data.MySqlClient.MySqlConnection
    Private _BILLDT As Date
    ''' <summary>
    ''' Days per DHARA unit, read from the Due_days tag; it multiplies DHARA when the total days are
    ''' worked out.
    ''' </summary>
    Private _TOTDAYS As Integer
    Private _Services As Fetch
    ''' <summary>
    ''' _CONN, _Services and _TOTDAYS must be set before SetValues and SetCtrls, because both read
    ''' them. ShowDialog blocks until the form closes, so the returned table already reflects OK or
    ''' Close.
    ''' </summary>
    Public Function xShow(ByVal parant As Form, ByVal transport As String, ByVal remark As String, ByVal ptop As Integer, ByVal terms As String, ByVal transpTble As DataTable, ByVal item As String, ByVal desti As String, ByVal lrdate As Date, ByVal dispsaved As Integer, ByVal lrno As String, _
                           ByVal cases As String, ByVal dhara As String, ByVal sdays As Integer, ByVal billdt As Date, ByVal signrecd As String, ByVal pCONN As MySql.Data.MySqlClient.MySqlConnection) As DataTable
        _CONN = pCONN
        _Services = New Fetch(_CONN.Database)
        DetailsGroup.Text = "Dispatch and other details"
        _BILLDT = billdt
        ' Val turns a missing or non-numeric tag into 0, and then total days reduce to SDAYS
        ' alone.
        _TOTDAYS = Val(_CONFIG.GetTagValue(ConfigTags.Due_days, _CONN, 0))
        ' Centres the dialog horizontally on the parent; the vertical position comes straight from
        ' ptop.
        Me.Left = (parant.Width - Me.Width) / 2
        _dispsaved = dispsaved
        Me.Top = ptop
        SetValues(transport, remark, terms, transpTble, item, desti, lrdate, lrno, cases, dhara, sdays, signrecd)
        SetCtrls()
        Me.ShowDialog(parant)
        Return _dTble
    End Function
    Private Sub SetValues(ByVal transport As String, ByVal remark As String, ByVal terms As String, ByVal transpTble As DataTable, ByVal item As String, ByVal desti As String, ByVal lrdate As Date, ByVal lrno As String, _
                          ByVal cases As String, ByVal dhara As String, ByVal sdays As Integer, ByVal signrecd As String)
        Try
            ' A fresh table on each call means the caller never receives rows from an earlier
            ' show.
            _dTble = New DataTable
            _dTble.Columns.Add("LRNO", GetType(String)).DefaultValue = ""
            _dTble.Columns.Add("LRDT", GetType(Date)).DefaultValue = lrdate
            _dTble.Columns.Add("TRANSPO", GetType(String)).DefaultValue = ""
            _dTble.Columns.Add("CASES", GetType(String)).DefaultValue = ""
            _dTble.Columns.Add("ITEM", GetType(String)).DefaultValue = ""
            _dTble.Columns.Add("DESTI", GetType(String)).DefaultValue = ""
            _dTble.Columns.Add("TERMS", GetType(String)).DefaultValue = ""
            _dTble.Columns.Add("REMARK", GetType(String)).DefaultValue = ""
            _dTble.Columns.Add("DHARA", GetType(String)).DefaultValue = ""
            ' SDAYS is a String column, so the numeric default 0 is stored as text.
            _dTble.Columns.Add("SDAYS", GetType(String)).DefaultValue = 0
            _dTble.Columns.Add("DUEDATE", GetType(String)).DefaultValue = ""
            _dTble.Columns.Add("SIGNRECD", GetType(String)).DefaultValue = "0"

            LrDateBox.Text = lrdate.ToString("dd/MM/yyyy")
            With cmbTransp.Properties
                .Items.Clear()
                .BeginUpdate()
                ' Fills the transporter list from the TrnsName column of the supplied table; a
                ' table without that column throws and lands in the Catch below.
                For Each row As DataRow In transpTble.Rows
                    .Items.Add(row.Item("TrnsName"))
                Next
                .EndUpdate()
            End With
            cmbTransp.Text = transport
            txtTerms.Text = terms
            cmbItems.Text = item
            txtRemarks.Text = remark
            txtDest.Text = desti
            LrNoEdit.Text = lrno
            LrDateBox.Text = Date.Parse(lrdate).ToString("dd/MM/yyyy")
            txtCases.Text = cases
            TXT_DHARA.Text = dhara
            TXT_SDAYS.Text = Val(sdays)
            ' VB's + converts the string operand to a number, so this adds numerically. For
            ' example DHARA "2", _TOTDAYS 30 and sdays 5 give 2*30+5 = 65.
            TXT_TDAYS.Text = ((Val(dhara) * _TOTDAYS) + Val(sdays).ToString("0"))
            CHK_SIGN_RECD.Checked = (Val(signrecd) = 1)
        Catch ex As Exception
            XtraMessageBox.Show("[SetValues]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    Private Sub SetCtrls()
        Try
            ' Each tag value is converted to Boolean, so 0 disables the editor and any non-zero
            ' value enables it; the matching label follows its editor.
            LrNoEdit.Enabled = _CONFIG.GetTagValue(ConfigTags.EnterTPTXictNo, _CONN, 0)
            LabelControl1.Enabled = LrNoEdit.Enabled
            LrDateBox.Enabled = _CONFIG.GetTagValue(ConfigTags.EnterTPDtaeDate, _CONN, 0)
            LabelControl2.Enabled = LrDateBox.Enabled
            cmbTransp.Enabled = _CONFIG.GetTagValue(ConfigTags.EnterTPTrnsNam, _CONN, 0)
            LabelControl3.Enabled = cmbTransp.Enabled
            txtCases.Enabled = _CONFIG.GetTagValue(ConfigTags.EnterTPCases, _CONN, 0)
            LabelControl4.Enabled = txtCases.Enabled
            cmbItems.Enabled = _CONFIG.GetTagValue(ConfigTags.IN_ITEMS, _CONN, 0)
            LabelControl5.Enabled = cmbItems.Enabled
            txtDest.Enabled = _CONFIG.GetTagValue(ConfigTags.EnterTPDistination, _CONN, 0)
            LabelControl6.Enabled = txtDest.Enabled
            txtTerms.Enabled = _CONFIG.GetTagValue(ConfigTags.EnterTPTerms, _CONN, 0)
            LabelControl7.Enabled = txtTerms.Enabled
            txtRemarks.Enabled = _CONFIG.GetTagValue(ConfigTags.EnterTPRemarks, _CONN, 0)
            CHK_SIGN_RECD.Enabled = _CONFIG.GetTagValue(ConfigTags.SIGN_RECD, _CONN, 0)
            ' LabelControl8 follows txtRemarks, not the sign-received check box.
            LabelControl8.Enabled = txtRemarks.Enabled

            ' A single tag turns all six DHARA, SDAYS and total-days controls on or off together.
            If _CONFIG.GetTagValue(ConfigTags.Due_date_days, _CONN, 0) = 1 Then
                LabelControl9.Enabled = True
                TXT_DHARA.Enabled = True
                LabelControl11.Enabled = True
                TXT_SDAYS.Enabled = True
                LabelControl12.Enabled = True
                TXT_TDAYS.Enabled = True
            Else
                LabelControl9.Enabled = False
                TXT_DHARA.Enabled = False
                LabelControl11.Enabled = False
                TXT_SDAYS.Enabled = False
                LabelControl12.Enabled = False
                TXT_TDAYS.Enabled = False
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[SetCtrls]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Nothing is the cancel signal returned by xShow.
        _dTble = Nothing
        Me.Close()
    End Sub
    Private Sub LrDateBox_Enter(sender As Object, e As EventArgs) Handles LrDateBox.Enter
        ' Moves the caret to the start of the date text when the box is entered.
        SendKeys.Send("{HOME}")
    End Sub
    Private Sub LrDateBox_KeyPress(sender As Object, e As KeyPressEventArgs) Handles LrDateBox.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' The date is checked before anything else, so an invalid date blocks saving whatever the
        ' LR number holds.
        If IsDate(LrDateBox.Text) Then
            If LrNoEdit.Text.Trim.Length > 0 Then
                If SaveItems() Then Me.Close()
            Else
                If LrNoEdit.Enabled Then
                    If LrNoEdit.Text.Trim.Length = 0 Then
                        ' An empty LR number only asks for confirmation when the LR field is
                        ' enabled. When it is disabled, the form saves without asking. Answering
                        ' No returns focus to the LR field and keeps the dialog open.
                        Select Case XtraMessageBox.Show("You are about to save without LR Number." & vbCrLf & "Are you sure you want to save?", My.Application.Info.Title & " - Confirm Cancel", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                            Case DialogResult.Yes
                                If SaveItems() Then Me.Close()
                            Case DialogResult.No
                                LrNoEdit.Focus()
                            Case DialogResult.Cancel
                                Me.Close()
                        End Select
                    Else
                        If SaveItems() Then Me.Close()
                    End If
                Else
                    If SaveItems() Then Me.Close()
                End If
            End If
        Else : XtraMessageBox.Show("LR Date not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            LrDateBox.Focus()
        End If

    End Sub
    ''' <summary>
    ''' Returns True only after the row is added; on any conversion failure it shows the error and
    ''' the dialog stays open.
    ''' </summary>
    Private Function SaveItems() As Boolean
        SaveItems = False
        Dim lastRow As DataRow
        Try
            lastRow = _dTble.NewRow
            lastRow.Item("LRNO") = LrNoEdit.Text.Trim.ToUpper
            ' The date is written as dd/MM/yyyy text into a Date column, so the DataTable converts
            ' it back to a Date.
            lastRow.Item("LRDT") = Date.Parse(LrDateBox.Text).ToString("dd/MM/yyyy")
            lastRow.Item("TRANSPO") = cmbTransp.Text.Trim.ToUpper
            lastRow.Item("CASES") = txtCases.Text.Trim.ToUpper
            lastRow.Item("ITEM") = cmbItems.Text.Trim.ToUpper
            lastRow.Item("DESTI") = txtDest.Text.Trim.ToUpper
            lastRow.Item("TERMS") = txtTerms.Text.Trim.ToUpper
            lastRow.Item("REMARK") = txtRemarks.Text.Trim.ToUpper
            lastRow.Item("DHARA") = TXT_DHARA.Text
            lastRow.Item("SDAYS") = Val(TXT_SDAYS.Text)
            ' Due date is the bill date plus total days, e.g. bill date plus 65 days when total
            ' days is 65. Non-numeric text counts as 0 days, giving the bill date itself.
            lastRow.Item("DUEDATE") = DateAdd(DateInterval.Day, Val(TXT_TDAYS.Text), _BILLDT)
            lastRow.Item("SIGNRECD") = IIf(CHK_SIGN_RECD.Checked, "1", "0")

            _dTble.Rows.Add(lastRow)
            SaveItems = True
        Catch ex As Exception
            SaveItems = False
            XtraMessageBox.Show("[SaveItems]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            lastRow = Nothing
        End Try
    End Function
    Private Sub xtradispatch_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        _CONFIG = Nothing
        _Services = Nothing
    End Sub
    Private Sub xtradispatch_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Ctrl+S alone acts as OK; with Shift or Alt also held, it does nothing.
        If e.Control = True And e.Shift = 0 And e.Alt = 0 Then
            If e.KeyCode = Keys.S Then
                btnOK.PerformClick()
            End If
        End If
        ' Esc alone acts as Close, which returns Nothing.
        If e.Control = 0 And e.Shift = 0 And e.Alt = 0 Then
            If e.KeyCode = Keys.Escape Then
                btnClose.PerformClick()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Selects the whole entry so typing replaces the old value.
    ''' </summary>
    Private Sub TXT_DHARA_Enter(sender As Object, e As EventArgs) Handles TXT_SDAYS.Enter, TXT_DHARA.Enter
        CType(sender, DevExpress.XtraEditors.TextEdit).SelectAll()
    End Sub
    Private Sub TXT_DHARA_Leave(sender As Object, e As EventArgs) Handles TXT_SDAYS.Leave, TXT_DHARA.Leave
        ' Recomputes total days whenever DHARA or SDAYS loses focus, using the same formula as
        ' SetValues, so edits to either are reflected before saving.
        TXT_TDAYS.Text = ((Val(TXT_DHARA.Text) * _TOTDAYS) + Val(TXT_SDAYS.Text).ToString("0"))
    End Sub
    Private Sub txtTerms_EditValueChanged(sender As Object, e As EventArgs) Handles txtTerms.EditValueChanged
    End Sub
    Private Sub txtTerms_Enter(sender As Object, e As EventArgs) Handles txtTerms.Enter
        ' Adds one space on each entry; SaveItems trims the text, so the extra spaces never reach
        ' the result.
        txtTerms.Text += " "
        txtTerms.SelectAll()
        txtTerms.SelectionStart = txtTerms.Text.Length + 2

    End Sub

    Private Sub cmbTransp_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cmbTransp.KeyPress
        ' Enter moves to the next control only when the typed transporter is accepted; otherwise
        ' focus stays on the combo.
        If Asc(e.KeyChar) = Keys.Enter Then
            If SelectTransporter() Then
                SendKeys.Send("{TAB}")
            Else
                cmbTransp.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns True when the name is already in transportermaster, or when the user agrees to use a
    ''' new name. This method only asks and adds no master record. It returns False when the user
    ''' declines or when the lookup throws.
    ''' </summary>
    Private Function SelectTransporter() As Boolean
        SelectTransporter = False
        Dim item As String = cmbTransp.Text.Trim
        Dim count As Long = 0
        Dim qry As String = ""
        Try
            ' The name is escaped before it goes into the filter text, so a quote in the name
            ' cannot break the condition.
            count = _Services.EntryExist("transportermaster", "TrnsName='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(item) & "'", _CONN, False)
            If count = 0 Then
                If XtraMessageBox.Show("Transporter doesn't exist. Do you want to add as new?", My.Application.Info.Title & " - New Master Item", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    SelectTransporter = True
                Else
                    SelectTransporter = False
                End If
            Else
                SelectTransporter = True
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[SelectTransporter]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Function

    Private Sub TXT_TDAYS_EditValueChanged(sender As Object, e As EventArgs) Handles TXT_TDAYS.EditValueChanged

    End Sub
End Class
