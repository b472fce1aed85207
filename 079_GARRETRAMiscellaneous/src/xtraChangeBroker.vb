' Lets the user tick parties that have bills in a checkable grid, pick an optional existing broker
' and a required new broker, and write the new broker code onto those parties' bills. The
' constructor opens one MySQL connection, held in _CONN, and every query, update and broker lister
' on the form reuses it. xShow stores the company, builds the grid with SetGrd, fills it with
' LoadParties and then shows the form modally. BTN_CHANGE_Click checks the selections, asks for
' confirmation and runs ChangeBroker. ChangeBroker selects each ticked party's matching billmaster
' rows, updates garretra and billmaster one bill at a time, and can also update the party's
' accountmaster record. Every way of closing the form goes through CloseMe, which disposes the
' form and closes the connection.
Imports GARRETRA.Common.Enumerations
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient

Public Class xtraChangeBroker

#Region "Variable Declaration"
    ''' <summary>
    ''' Supplies the connection string, query execution and grid styling. CloseMe sets it to
    ''' Nothing.
    ''' </summary>
    Private _Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Opened once in the constructor and shared by every query and every acLister instance. Only
    ''' CloseMe closes it.
    ''' </summary>
    Private _CONN As MySqlConnection

    ''' <summary>
    ''' Set by xShow. It filters the party load, the broker lookups and the bill selection, except
    ''' where CHK_ALL_COMPANIES lifts the filter.
    ''' </summary>
    Private _COMPANYID As Integer

    ''' <summary>
    ''' Maps each column role to an FLX column index, so the rest of the form uses names instead of
    ''' numbers. The values are assigned in SetGrd, so _fcol holds all zeros until SetGrd runs.
    ''' </summary>
    Private Structure fcol
        Dim sel As Integer
        Dim party As Integer
        Dim broker As Integer
        Dim address As Integer
        Dim grp As Integer
        Dim id As Integer
    End Structure
    Private _fcol As fcol
#End Region

#Region "Constructor"
    ''' <summary>
    ''' If the connection fails to open, the error is shown and CloseMe disposes the form. xShow
    ''' then sees IsDisposed and returns without showing anything.
    ''' </summary>
    Public Sub New(ByVal database As String)
        InitializeComponent()

        _Services = New RaldaDor.Services.Fetch(database)
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        Try
            _CONN.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Call CloseMe()
        End Try
    End Sub
#End Region

#Region "Procedures"
    ''' <summary>
    ''' SetGrd must run before LoadParties, because LoadParties writes cells through the _fcol
    ''' indices that SetGrd assigns.
    ''' </summary>
    Public Sub xShow(ByVal parant As Form, ByVal companyid As Integer)
        If Me.IsDisposed Then Exit Sub
        Me.Text = ("Change Broker from Bills")
        _COMPANYID = companyid
        BTN_CHANGE.Enabled = False

        PBAR.EditValue = 0

        Call SetGrd()
        Call LoadParties()

        ' Blocks until the form closes.
        Me.ShowDialog(parant)
    End Sub

    ''' <summary>
    ''' Lays out six columns with one fixed header row and no fixed columns. The address column
    ''' takes whatever width is left over.
    ''' </summary>
    Private Sub SetGrd()
        Dim dblWidth As Integer = 0

        Try
            LBL_MSG.Text = ""

            With _fcol
                .sel = 0
                .party = 1
                .broker = 2
                .address = 3
                .grp = 4
                .id = 5
            End With

            With FLX
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 6
                .Cols.Fixed = 0

                .Cols(_fcol.sel).Caption = ""
                .Cols(_fcol.party).Caption = "PARTY"
                .Cols(_fcol.broker).Caption = "BROKER"
                .Cols(_fcol.address).Caption = "ADDRESS"
                .Cols(_fcol.grp).Caption = "GROUP"
                .Cols(_fcol.id).Caption = "ID"

                .Cols(_fcol.sel).Width = 40
                .Cols(_fcol.party).Width = 250
                .Cols(_fcol.broker).Width = 150
                ' A placeholder. The real width is computed after the loop below.
                .Cols(_fcol.address).Width = 0
                .Cols(_fcol.grp).Width = 120
                .Cols(_fcol.id).Width = 10
                .Cols(_fcol.id).Visible = False

                ' The loop starts at 1, so it skips sel, and id is hidden, so the sum is party +
                ' broker + group = 250 + 150 + 120 = 520. With a form width of 1000, address gets
                ' 1000 - 520 - 60 = 420.
                For i As Integer = 1 To .Cols.Count - 1
                    If .Cols(i).Visible = True Then
                        If i <> _fcol.address Then dblWidth += .Cols(i).Width
                    End If
                Next

                .Cols(_fcol.address).Width = Me.Width - dblWidth - 20 - 40

                ' The header cell in sel gets a checkbox in state 2 (unchecked in C1FlexGrid's
                ' check states). FLX_AfterEdit treats toggling it as select all or clear all.
                .SetCellCheck(0, _fcol.sel, 2)
            End With

            Call _Services.SetFlexGridAppearance(Me)

        Catch ex As Exception
            XtraMessageBox.Show("[SetGrd]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Called from the constructor when the connection fails, and from FormClosing. The Finally
    ''' block closes the connection even if Dispose throws. State is read as a Boolean: Closed is 0,
    ''' so any other state counts as true.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _Services = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If Not IsNothing(_CONN) Then If _CONN.State Then _CONN.Close()
        End Try
    End Sub
    ''' <summary>
    ''' BTN_CLOSE, F9, a No after a successful change, and the window's own close all end up here.
    ''' </summary>
    Private Sub xtraChangeBroker_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Call CloseMe()
    End Sub

    ''' <summary>
    ''' Rebuilds the grid with one unchecked row per party account that has at least one bill,
    ''' replacing any rows already there.
    ''' </summary>
    Private Sub LoadParties()
        Dim mSQLQuery As String = ""
        Dim dtTemp As New DataTable
        Dim intRow As Integer = 0

        Try
            BTN_CHANGE.Enabled = False
            Me.Refresh()

            PBAR.EditValue = 0

            ' Bills are joined to their party account, and the broker account is left-joined, so a
            ' bill with no matching broker shows a single space. Grouping by party id yields one
            ' row per party, so the broker column shows the value from just one of that party's
            ' bills. The company filter is dropped when CHK_ALL_COMPANIES is ticked.
            mSQLQuery = "select accountmaster.acname as party," & _
                        "ifnull(brk.acname,space(1)) as Broker," & _
                        "trim(concat(accountmaster.acstreetrd,' ',accountmaster.cityname)) as addr," & _
                        "accountmaster.AcGpName," & _
                        "accountmaster.trnasid as id " & _
                        "from billmaster inner join accountmaster on (billmaster.actrnasid = accountmaster.trnasid) " & _
                        "left join accountmaster brk on (billmaster.BrokerCode = brk.trnasid)  " & _
                        IIf(CHK_ALL_COMPANIES.Checked, "", "where (billmaster.coid=" & _COMPANYID & ") ") & _
                        "group by accountmaster.trnasid order by accountmaster.acname;"
            dtTemp = _Services.ExecuteQuery(mSQLQuery, _CONN).Tables(0)

            PBAR.Properties.Maximum = dtTemp.Rows.Count
            LBL_MSG.Text = dtTemp.Rows.Count.ToString & " item(s) found"

            With FLX
                ' Data rows start at index 1, under the header. With zero results only the header
                ' remains.
                .Rows.Count = dtTemp.Rows.Count + 1

                .BeginUpdate()
                For Each r As DataRow In dtTemp.Rows
                    intRow += 1

                    ' Every loaded row starts unchecked, so a reload clears all earlier ticks.
                    .SetCellCheck(intRow, _fcol.sel, 2)
                    ' The upper-case names still match the lower-case query aliases, because
                    ' DataRow column lookup falls back to a case-insensitive match.
                    .Item(intRow, _fcol.party) = r("PARTY")
                    .Item(intRow, _fcol.broker) = r("BROKER")
                    .Item(intRow, _fcol.address) = r("ADDR")
                    .Item(intRow, _fcol.grp) = r("AcGpName")
                    .Item(intRow, _fcol.id) = r("ID")
                    PBAR.EditValue += 1
                    ' Lets the progress bar repaint while the loop runs.
                    Application.DoEvents()
                Next
                .EndUpdate()
            End With

        Catch ex As Exception
            XtraMessageBox.Show("[LoadParties]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs whether the load succeeded or failed, so the bar always returns to zero.
            dtTemp.Dispose()
            PBAR.EditValue = 0
            System.Windows.Forms.Application.DoEvents()
        End Try
    End Sub

    ''' <summary>
    ''' Returns True at the first data row whose sel cell is in state 1, which means checked. Header
    ''' row 0 is never counted, and an empty grid gives False.
    ''' </summary>
    Private Function IsItemSelected() As Boolean
        Dim bRVal As Boolean = False

        Try
            With FLX
                For inti As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(inti, _fcol.sel) = 1 Then
                        bRVal = True
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[IsItemSelected]", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return bRVal
    End Function

    ''' <summary>
    ''' Handles key presses in the existing-broker box. Its Tag holds the chosen broker account id,
    ''' and 0 means none, which ChangeBroker reads as "any current broker". The key is upper-cased
    ''' first, so lower-case letters also land in the 65..90 case. Keys no case matches are typed
    ''' normally.
    ''' </summary>
    Private Sub TXT_PARTY_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_EXISTED_BROK.KeyPress
        Select Case Asc(e.KeyChar.ToString.ToUpper)
            Case 46 'dot .
                TXT_EXISTED_BROK.Text = ""
                TXT_EXISTED_BROK.Tag = 0
                Exit Sub

            ' The typed letter seeds an acLister lookup for BROKER accounts of the current
            ' company. When a non-Nothing table comes back, its first row supplies the name and
            ' the id. Focus moves on with TAB only once the Tag holds an id.
            Case 65 To 90 'letters
                e.Handled = True

                Dim oAclister As New GARRETRA.Listers.acLister(_CONN)
                With oAclister
                    Dim dtTemp As DataTable = .xShow(MdiParent, e.KeyChar, ACCOUNTTYPES.BROKER, 0, _COMPANYID)
                    If Not IsNothing(dtTemp) Then
                        TXT_EXISTED_BROK.Text = dtTemp.Rows(0).Item("PARTY")
                        TXT_EXISTED_BROK.Tag = dtTemp.Rows(0).Item("P_ID")
                    End If
                    .Dispose()
                End With
                If Val(TXT_EXISTED_BROK.Tag) > 0 Then
                    SendKeys.Send("{TAB}")
                End If
            ' Searches with the box's current text instead of a single letter.
            Case 32 'space bar
                e.Handled = True

                Dim oAclister As New GARRETRA.Listers.acLister(_CONN)
                With oAclister
                    Dim dtTemp As DataTable = .xShow(MdiParent, TXT_EXISTED_BROK.Text, ACCOUNTTYPES.BROKER, 0, _COMPANYID)
                    If Not IsNothing(dtTemp) Then
                        TXT_EXISTED_BROK.Text = dtTemp.Rows(0).Item("PARTY")
                        TXT_EXISTED_BROK.Tag = dtTemp.Rows(0).Item("P_ID")
                    End If
                    .Dispose()
                End With
                If Val(TXT_EXISTED_BROK.Tag) > 0 Then
                    SendKeys.Send("{TAB}")
                End If

            ' Opens the lister only while no broker is chosen. Once one is chosen, Enter simply
            ' tabs on.
            Case 13 'Enter
                If Val(TXT_EXISTED_BROK.Tag) = 0 Then
                    e.Handled = True

                    Dim oAclister As New GARRETRA.Listers.acLister(_CONN)
                    With oAclister
                        Dim dtTemp As DataTable = .xShow(MdiParent, TXT_EXISTED_BROK.Text, ACCOUNTTYPES.BROKER, 0, _COMPANYID)
                        If Not IsNothing(dtTemp) Then
                            TXT_EXISTED_BROK.Text = dtTemp.Rows(0).Item("PARTY")
                            TXT_EXISTED_BROK.Tag = dtTemp.Rows(0).Item("P_ID")
                        End If
                        .Dispose()
                    End With
                End If
                If Val(TXT_EXISTED_BROK.Tag) > 0 Then
                    SendKeys.Send("{TAB}")
                End If

        End Select
    End Sub

    ''' <summary>
    ''' Works the same way as the existing-broker box. This box's Tag is the id that ChangeBroker
    ''' writes onto bills, and the Leave handler uses it to enable BTN_CHANGE.
    ''' </summary>
    Private Sub TXT_BROKER_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_NEW_BROK.KeyPress
        Select Case Asc(e.KeyChar.ToString.ToUpper)
            Case 46 'dot .
                TXT_NEW_BROK.Text = ""
                TXT_NEW_BROK.Tag = 0
                Exit Sub

            Case 65 To 90 'letters
                e.Handled = True

                Dim oAclister As New GARRETRA.Listers.acLister(_CONN)
                With oAclister
                    Dim dtTemp As DataTable = .xShow(MdiParent, e.KeyChar, ACCOUNTTYPES.BROKER, 0, _COMPANYID)
                    If Not IsNothing(dtTemp) Then
                        TXT_NEW_BROK.Text = dtTemp.Rows(0).Item("PARTY")
                        TXT_NEW_BROK.Tag = dtTemp.Rows(0).Item("P_ID")
                    End If
                    .Dispose()
                End With
                If Val(TXT_NEW_BROK.Tag) > 0 Then
                    SendKeys.Send("{TAB}")
                End If
            Case 32 'space bar
                e.Handled = True

                Dim oAclister As New GARRETRA.Listers.acLister(_CONN)
                With oAclister
                    Dim dtTemp As DataTable = .xShow(MdiParent, TXT_NEW_BROK.Text, ACCOUNTTYPES.BROKER, 0, _COMPANYID)
                    If Not IsNothing(dtTemp) Then
                        TXT_NEW_BROK.Text = dtTemp.Rows(0).Item("PARTY")
                        TXT_NEW_BROK.Tag = dtTemp.Rows(0).Item("P_ID")
                    End If
                    .Dispose()
                End With
                If Val(TXT_NEW_BROK.Tag) > 0 Then
                    SendKeys.Send("{TAB}")
                End If

            Case 13 'Enter
                If Val(TXT_NEW_BROK.Tag) = 0 Then
                    e.Handled = True

                    Dim oAclister As New GARRETRA.Listers.acLister(_CONN)
                    With oAclister

                        Dim dtTemp As DataTable = .xShow(MdiParent, TXT_NEW_BROK.Text, ACCOUNTTYPES.BROKER, 0, _COMPANYID)
                        If Not IsNothing(dtTemp) Then
                            TXT_NEW_BROK.Text = dtTemp.Rows(0).Item("PARTY")
                            TXT_NEW_BROK.Tag = dtTemp.Rows(0).Item("P_ID")
                        End If
                        .Dispose()
                    End With
                End If
                If Val(TXT_NEW_BROK.Tag) > 0 Then
                    SendKeys.Send("{TAB}")
                End If

        End Select
    End Sub

    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Both boxes share this handler, but only the new broker's Tag decides whether BTN_CHANGE is
    ''' enabled. The existing broker is optional.
    ''' </summary>
    Private Sub TXT_BROKER_Leave(sender As Object, e As EventArgs) Handles TXT_NEW_BROK.Leave, TXT_EXISTED_BROK.Leave
        If Val(TXT_NEW_BROK.Tag) = 0 Then
            BTN_CHANGE.Enabled = False
        Else
            BTN_CHANGE.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' For each checked row, bRVal is set to False and becomes True only after that party's updates
    ''' finish. The result therefore reflects the last party processed: False if no row is checked,
    ''' if an exception is raised, or if any update fails. For example, with three ticked parties
    ''' and a failed billmaster update on the second, the call returns False, the first party's
    ''' changes stay committed and the third party is untouched.
    ''' </summary>
    Private Function ChangeBroker() As Boolean
        Dim bRVal As Boolean = False
        Dim msqlQuery As String = ""
        Dim dtTemp As New DataTable
        Dim strPayment As String = ""
        Dim strOldYear As String = ""
        Dim billID As Integer = 0
        ' Val of an empty or 0 Tag gives 0. BTN_CHANGE_Click calls this only when the Tag is
        ' greater than 0.
        Dim brkID As Integer = CInt(Val(Me.TXT_NEW_BROK.Tag))

        Try

            PBAR.EditValue = 0

            PNL_MAIN.Enabled = False
            BTN_CHANGE.Enabled = False
            Me.Refresh()

            PBAR.Focus()

            Me.Cursor = Cursors.WaitCursor

            With FLX
                PBAR.Properties.Maximum = .Rows.Count

                For i As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(i, _fcol.sel) = 1 Then
                        bRVal = False
                        ' This is the party's account id, read from the hidden id column. It is
                        ' matched against AcTrnasID here and against TrnasID in the accountmaster
                        ' update.
                        billID = Val(.GetDataDisplay(i, _fcol.id))

                        ' When CHK_ALL_COMPANIES is unticked, bills are limited to the form's
                        ' company. When CHK_OLD_BILLS is unticked, bills are limited to three
                        ' MenuType ranges.
                        If CHK_ALL_COMPANIES.Checked = False Then strPayment = " and (CoID=" & _COMPANYID & ") "
                        If CHK_OLD_BILLS.Checked = False Then strOldYear = " and ((MenuType between 201 and 299) or (MenuType between 101 and 199) or (MenuType between 1101 and 1199)) "


                        ' When ticked, all of the party's bills are included. When unticked, only
                        ' bills with RecPayAmount=0 are included.
                        If CHK_PAID_BILL.Checked = True Then
                            msqlQuery = "select TrnasID,MenuType,CoID from billmaster where (AcTrnasID=" & billID & ") " & strPayment & strOldYear & " order by TrnasID;"
                        Else
                            msqlQuery = "select TrnasID,MenuType,CoID from billmaster where (AcTrnasID=" & billID & ") and (RecPayAmount=0) " & strPayment & strOldYear & " order by TrnasID;"
                        End If

                        dtTemp = _Services.ExecuteQuery(msqlQuery, _CONN).Tables(0)
                        ' With no existing broker chosen, every selected bill gets the new broker.
                        ' Otherwise, the branch below adds a match on the current broker code, so
                        ' bills carrying any other broker are left as they are.
                        If Val(TXT_EXISTED_BROK.Tag) = 0 Then

                            For Each tempRow As DataRow In dtTemp.Rows

                                ' The garretra row (bcd, BillID, CompanyID) is updated before
                                ' the billmaster row (BrokerCode, TrnasID, CoID). Both use the
                                ' same bill id, MenuType and company, and each statement
                                ' commits on its own.
                                msqlQuery = "update garretra set bcd=" & brkID & " where (BillID=" & tempRow("TrnasID") & ") " & _
                                            "and (MenuType=" & tempRow("MenuType") & ") and (CompanyID=" & tempRow("CoID") & "); commit;"

                                ' This ExecuteQuery overload returns False on failure. Exit Try
                                ' jumps to Finally with bRVal False, and updates already committed
                                ' stay in place.
                                If _Services.ExecuteQuery(msqlQuery, True, _CONN) = False Then Exit Try


                                msqlQuery = "update billmaster set BrokerCode=" & brkID & " where (TrnasID=" & tempRow("TrnasID") & ") " & _
                                            "and (MenuType=" & tempRow("MenuType") & ") and (CoID=" & tempRow("CoID") & "); commit;"

                                If _Services.ExecuteQuery(msqlQuery, True, _CONN) = False Then Exit Try

                            Next

                        Else
                            ' Both statements also require the current code to equal the existing
                            ' broker's id, so a bill may match neither update and still count as
                            ' done.
                            For Each tempRow As DataRow In dtTemp.Rows
                                msqlQuery = "update garretra set bcd=" & brkID & " where (bcd=" & Val(Me.TXT_EXISTED_BROK.Tag) & ") " & _
                                                      "and (BillID=" & tempRow("TrnasID") & ") " & _
                                                       "and (MenuType=" & tempRow("MenuType") & ") and (CompanyID=" & tempRow("CoID") & "); commit;"
                                If _Services.ExecuteQuery(msqlQuery, True, _CONN) = False Then Exit Try
                                msqlQuery = "update billmaster set BrokerCode=" & brkID & " where (BrokerCode=" & Val(Me.TXT_EXISTED_BROK.Tag) & ") " & _
                                          "and (TrnasID=" & tempRow("TrnasID") & ") " & _
                                           "and (MenuType=" & tempRow("MenuType") & ") and (CoID=" & tempRow("CoID") & "); commit;"
                                If _Services.ExecuteQuery(msqlQuery, True, _CONN) = False Then Exit Try
                            Next
                        End If
                        ' Set whether or not any bill was actually changed for this party.
                        bRVal = True
                        If CHK_ACMST_UPDATE.Checked = True Then
                            ' The party's own record takes the new broker even when the
                            ' existing-broker filter matched none of its bills. A failed
                            ' update ends the run.
                            msqlQuery = "update accountmaster set AcBrokerCode=" & brkID & " where (TrnasID=" & billID & "); commit;"
                            If _Services.ExecuteQuery(msqlQuery, True, _CONN) = False Then bRVal = False : Exit Try
                        End If
                    End If
                    ' Advances once per grid row, checked or not.
                    PBAR.EditValue += 1
                    Application.DoEvents()
                Next
            End With


        Catch ex As Exception
            bRVal = False
            XtraMessageBox.Show("[ChangeBroker]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs on success, failure or exception, so the panel and the button never stay
            ' disabled.
            PNL_MAIN.Enabled = True
            BTN_CHANGE.Enabled = True

            PBAR.EditValue = 0
            Me.Refresh()

            dtTemp.Dispose()
            Me.Cursor = Cursors.Default
        End Try

        Return bRVal
    End Function

    ''' <summary>
    ''' Requires, in this order, at least one ticked row, a new broker id greater than 0, and a
    ''' confirmation whose default answer is No.
    ''' </summary>
    Private Sub BTN_CHANGE_Click(sender As Object, e As EventArgs) Handles BTN_CHANGE.Click

        If Not IsItemSelected() Then
            XtraMessageBox.Show("Invalid Party selection.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        If Val(TXT_NEW_BROK.Tag) > 0 Then
            Dim strmsg As String = "Are you sure you want to change broker in bills?"
            If XtraMessageBox.Show(strmsg, My.Application.Info.Title & " - Confirm Change Broker", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                If ChangeBroker() Then
                    ' Yes clears both broker boxes and the account-update tick, reloads the
                    ' parties (which clears every tick) and returns focus to the search box. No
                    ' closes the form.
                    If XtraMessageBox.Show("Broker has been changed in bills. Do you have more changes?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                        BTN_CHANGE.Enabled = False

                        TXT_EXISTED_BROK.Text = ""
                        TXT_EXISTED_BROK.Tag = 0

                        TXT_NEW_BROK.Text = ""
                        TXT_NEW_BROK.Tag = 0

                        CHK_ACMST_UPDATE.Checked = False

                        Call LoadParties()

                        TXT_SEARCH.Focus()
                        TXT_SEARCH.Select()
                    Else
                        BTN_CLOSE.PerformClick()
                    End If
                End If
            Else
                BTN_CLOSE.Focus()
            End If
        Else
            XtraMessageBox.Show("Invalid Broker selection.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' F8 runs the change and F9 closes the form, and each works only when no modifier key is held.
    ''' </summary>
    Private Sub xtraChangeBroker_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.F8 Then BTN_CHANGE.PerformClick()
        End If
        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.F9 Then BTN_CLOSE.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Toggling the header cell of sel checks or clears every row. After any edit, BTN_CHANGE is
    ''' enabled only if some row is ticked. The new broker is not checked here, so BTN_CHANGE_Click
    ''' checks it again.
    ''' </summary>
    Private Sub FLX_AfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX.AfterEdit
        With FLX
            Select Case e.Col
                Case _fcol.sel
                    If e.Row = 0 Then
                        If .GetCellCheck(0, e.Col) = 1 Then
                            SelectColAll(True)
                        Else
                            SelectColAll(False)
                        End If
                    End If
                Case Else

            End Select
        End With
        BTN_CHANGE.Enabled = IsItemSelected()
    End Sub
    ''' <summary>
    ''' Sets state 1 (checked) or state 2 (unchecked) on every data row, leaving the header alone.
    ''' </summary>
    Private Sub SelectColAll(pSelectAll As Boolean)
        Try
            With FLX
                For i As Integer = 1 To .Rows.Count - 1
                    If pSelectAll Then
                        .SetCellCheck(i, _fcol.sel, 1)
                    Else
                        .SetCellCheck(i, _fcol.sel, 2)
                    End If
                Next
            End With
            BTN_CHANGE.Enabled = IsItemSelected()
        Catch ex As Exception
            XtraMessageBox.Show("[SelectColAll]", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Only the sel column can be edited. An edit attempted on any other column is cancelled and
    ''' the cursor moves back to sel.
    ''' </summary>
    Private Sub FLX_BeforeEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX.BeforeEdit
        If e.Col <> _fcol.sel Then
            e.Cancel = True
            FLX.Col = _fcol.sel
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Changing the scope reloads the list, which also clears every tick.
    ''' </summary>
    Private Sub CHK_ALL_COMPANIES_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_ALL_COMPANIES.CheckedChanged
        LoadParties()
    End Sub

    ''' <summary>
    ''' Lets the search box drive the grid. Up and Down move the current row within rows 1 to the
    ''' last row, and Enter toggles the current row's tick, then clears the search text.
    ''' </summary>
    Private Sub TXT_SEARCH_KeyDown(sender As Object, e As KeyEventArgs) Handles TXT_SEARCH.KeyDown
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Down Then
            If FLX.Row <> FLX.Rows.Count - 1 Then FLX.Row += 1
        ElseIf e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Up Then
            If FLX.Row <> 1 Then FLX.Row -= 1
        ElseIf e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Enter Then
            If FLX.Row < 1 Then Exit Sub
            If FLX.GetCellCheck(FLX.Row, _fcol.sel) = 1 Then
                FLX.SetCellCheck(FLX.Row, _fcol.sel, 2)
            Else
                FLX.SetCellCheck(FLX.Row, _fcol.sel, 1)
            End If

            TXT_SEARCH.Text = ""
            BTN_CHANGE.Enabled = IsItemSelected()

        End If
    End Sub

    ''' <summary>
    ''' Searches the party column starting at the current row, case-insensitively, without needing a
    ''' full match, and wraps to the top. A match moves the current row there, and no match leaves
    ''' it where it is.
    ''' </summary>
    Private Sub TXT_SEARCH_TextChanged(sender As Object, e As EventArgs) Handles TXT_SEARCH.TextChanged
        Dim intRow As Integer = 0

        Try
            If FLX.Rows.Count <= 1 Then Exit Sub

            With FLX
                intRow = .FindRow(TXT_SEARCH.Text, .Row, _fcol.party, False, False, True)
                If intRow > 0 Then .Row = intRow
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[Search]", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

End Class
