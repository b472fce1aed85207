''' <summary>
''' Merges one account into another by repointing every stored reference from the source account's
''' ID to the target's ID across many tables, optionally deleting the source from accountmaster
''' afterwards. The constructor must run first because it opens the single MySQL connection that the
''' lister lookups, the validation data and every update then share; LoadMe then stores the company
''' and shows the form modally. Typing the first character in either account box opens a lister that
''' fills the box's text, Tag (the account ID) and code. The merge button validates, asks for
''' confirmation and runs MergeAccounts; closing the form disposes Services and closes the
''' connection.
''' </summary>
Public Class mrgacfrm
    ''' <summary>
    ''' Company scope passed to both account listers; it stays 0 until LoadMe sets it.
    ''' </summary>
    Dim icompanyid As Integer = 0
    ''' <summary>
    ''' One connection shared by the listers and every Services call; opened in the constructor and
    ''' closed in FormClosing.
    ''' </summary>
    Dim mysqlconn As MySql.Data.MySqlClient.MySqlConnection
    ''' <summary>
    ''' Built from the database name; supplies the connection string, the group lookup, the
    ''' existence check and query execution, and is disposed when the form closes.
    ''' </summary>
    Dim Services As RaldaDor.Services.Fetch
#Region "Exceptions"
    ''' <summary>
    ''' Every Catch in the form reports here, so errors show a warning box naming the routine tag
    ''' and are not rethrown.
    ''' </summary>
    Private Sub Exceptions(ByVal ErrMsg As String, ByVal ErrGeneratedIN As String)
        MessageBox.Show("An exception was encountered." & vbCrLf & _
                        "Please contact the Software Vendor to inform about this exception." & vbCrLf & _
                        "Sorry for the inconvenience." & vbCrLf & vbCrLf & _
                        "Exception Description: [ " & ErrGeneratedIN & " ]" & vbCrLf & _
                        ErrMsg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub
#End Region
#Region "Form Operationals and Routines"
    ''' <summary>
    ''' Any exception from the disposal calls is swallowed, but the Finally still runs, so the
    ''' connection is closed whenever its State is not 0 (ConnectionState.Closed).
    ''' </summary>
    Private Sub mrgacfrm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Services.Dispose()
            Me.Dispose(True)
            System.GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If mysqlconn.State <> 0 Then mysqlconn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Shortcuts go through PerformClick, so F9 and Ctrl+M follow exactly the same path as clicking
    ''' Cancel or Merge.
    ''' </summary>
    Private Sub mrgacfrm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F9 Then btn_cancel.PerformClick()
        If (e.Control) And (e.KeyCode = Keys.M) Then btn_merge_AC.PerformClick()
    End Sub
    Private Sub mrgacfrm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
    ''' <summary>
    ''' Red fore colour marks the button that currently has focus; ChangeBtnColorOnLeave restores
    ''' black when focus moves on.
    ''' </summary>
    Private Sub ChangeBtnColorOnEnter(ByVal btn As System.Windows.Forms.Button)
        Try
            btn.ForeColor = Color.Red
        Catch ex As Exception
            Exceptions(ex.Message, "ChangeBtnColorOnEnter")
        Finally
        End Try
    End Sub
    Private Sub ChangeBtnColorOnLeave(ByVal btn As System.Windows.Forms.Button)
        Try
            btn.ForeColor = Color.Black
        Catch ex As Exception
            Exceptions(ex.Message, "ChangeBtnColorOnLeave")
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' The connection is opened here and held open for the form's whole life, so a connection
    ''' failure throws from the constructor before LoadMe can be called.
    ''' </summary>
    Public Sub New(ByVal databasename As String)
        InitializeComponent()
        Services = New RaldaDor.Services.Fetch(databasename)
        mysqlconn = New MySql.Data.MySqlClient.MySqlConnection(Services.GetConnectionString)
        mysqlconn.Open()
    End Sub
    ''' <summary>
    ''' Progress bar and status label stay hidden until a merge starts; ShowDialog blocks the caller
    ''' until the form closes.
    ''' </summary>
    Public Sub LoadMe(ByVal parant As Form, ByVal companyid As Integer)
        Me.Text = "Merge Account"
        icompanyid = companyid
        pbr.Visible = False : lbl_msg.Visible = False : TC.SelectTab(0)
        Me.ShowDialog(parant)
    End Sub
#End Region
#Region "Control events"

    ''' <summary>
    ''' Shared by both buttons, so sender is always one of them and can be passed where a Button is
    ''' expected.
    ''' </summary>
    Private Sub btn_merge_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_cancel.Enter, btn_merge_AC.Enter
        ChangeBtnColorOnEnter(sender)
    End Sub
    Private Sub btn_merge_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_cancel.Leave, btn_merge_AC.Leave
        ChangeBtnColorOnLeave(sender)
    End Sub
    ''' <summary>
    ''' The lister opens only when the trimmed text is exactly one character, i.e. on the first
    ''' keystroke; that character seeds the lister's search.
    ''' </summary>
    Private Sub txt_source_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_source.TextChanged
        Try
            If txt_source.Text.Trim.Length = 1 Then
                Dim ldr = New accountLister.listerfrm
                ' The target's ID goes in as the last argument; Val gives 0 while no target has
                ' been picked yet.
                For Each ro As DataRow In ldr.LoadLister(Me.MdiParent, accountLister.listerfrm.ListerEnum.NORMAL, txt_source.Text, "", icompanyid, mysqlconn, 0, Val(txt_dest.Tag)).Rows
                    ' Assigning Text raises TextChanged again, which reopens the lister only if
                    ' the chosen name trims to a single character.
                    txt_source.Text = ro.Item("Account")
                    ' The Tag holds the picked account's ID from the TrnasID column; validation
                    ' and the merge read IDs only from the Tags.
                    txt_source.Tag = ro.Item("TrnasID")
                    txt_source_code.Text = ro.Item("ACCode")
                    ' Tab moves focus off the box once a row has been taken, so the next field is
                    ' ready for input.
                    System.Windows.Forms.SendKeys.Send("{TAB}")
                Next
                ldr.Dispose()
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "Load Lister")
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Mirror of the source handler: it fills the target box and passes the source's ID as the
    ''' lister's last argument.
    ''' </summary>
    Private Sub txt_dest_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_dest.TextChanged
        Try
            If txt_dest.Text.Trim.Length = 1 Then
                Dim ldr = New accountLister.listerfrm
                For Each ro As DataRow In ldr.LoadLister(Me.MdiParent, accountLister.listerfrm.ListerEnum.NORMAL, txt_dest.Text, "", icompanyid, mysqlconn, 0, Val(txt_source.Tag)).Rows
                    txt_dest.Text = ro.Item("Account")
                    txt_dest.Tag = ro.Item("TrnasID")
                    txt_dest_code.Text = ro.Item("ACCode")
                    System.Windows.Forms.SendKeys.Send("{TAB}")
                Next
                ldr.Dispose()
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "Load Lister")
        Finally
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Each account needs a non-zero Tag ID and non-blank text; on failure focus moves to the box
    ''' at fault. On an exception the function returns the Boolean default, False.
    ''' </summary>
    Private Function ValidateAccountEntries() As Boolean
        Try
            If Val(txt_source.Tag) = 0 Or txt_source.Text.Trim.Length = 0 Then
                MessageBox.Show("Invalid Source Account reference.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txt_source.Focus() : Return False
            End If
            If Val(txt_dest.Tag) = 0 Or txt_dest.Text.Trim.Length = 0 Then
                MessageBox.Show("Invalid Target Account reference.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txt_dest.Focus() : Return False
            End If
            ' Picking the same account on both sides is rejected, e.g. both Tags 42 gives 42 = 42
            ' and returns False.
            If Val(txt_source.Tag) = Val(txt_dest.Tag) Then
                MessageBox.Show("Source and Target Account references are same.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If

            Return True
        Catch ex As Exception
            Exceptions(ex.Message, "ValidateEntries")
        Finally
        End Try
    End Function
    ''' <summary>
    ''' The confirmation text mentions removing the source only when chkbx_del_aft is checked; No is
    ''' the default button.
    ''' </summary>
    Private Sub btn_merge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_merge_AC.Click
        Dim validmsg As String = ""
        If chkbx_del_aft.Checked = True Then
            validmsg = "Merge Accounts will be merged all entries, including master entries from Source Account to Target Account." & _
                        vbCrLf & vbCrLf & "Source Account will be removed from master after merge process." & _
                        vbCrLf & vbCrLf & "Are you sure you want to merge these two accounts."
        Else
            validmsg = "Merge Accounts will be merged all entries, including master entries from Source Account to Target Account." & _
                        vbCrLf & vbCrLf & "Are you sure you want to merge these two accounts."
        End If

        If ValidateAccountEntries() Then
            If MessageBox.Show(validmsg, My.Application.Info.Title & " - Confirm Merge Accounts", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                ' After a confirmed attempt the form closes whether or not the merge succeeded;
                ' only success shows the message.
                If MergeAccounts() = True Then
                    MessageBox.Show("Account has been merged successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.Close()
                Else
                    Me.Close()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs the updates in a fixed order, each committed on its own, and returns True only if every
    ''' step succeeds. A step that returns False exits with False while the earlier committed steps
    ''' stay applied.
    ''' </summary>
    Private Function MergeAccounts() As Boolean
        MergeAccounts = False
        Dim SourceAccountID As Integer = Val(txt_source.Tag)
        Dim DestinationAccountID As Integer = Val(txt_dest.Tag)
        ' The target's party group is looked up once and written to every GCODE-style column, so
        ' moved rows carry the target's group instead of the source's.
        Dim GrpID As Integer = Services.GetAccountPartyGroupID(DestinationAccountID, mysqlconn)
        Dim Qry As String = ""
        Try
            Me.Cursor = Cursors.WaitCursor
            ' A menu link only triggers this notice; the merge continues and the menumaster steps
            ' below repoint it.
            If Services.EntryExist("menumaster", "AcTrnasID=" & SourceAccountID, mysqlconn, False) > 0 Then MessageBox.Show("Source account having a connection with a Menu. It also will be merged.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' Maximum must equal the number of pbr.Value += 1 steps below: 21 (2 GARRETRA, 2 add/less,
            ' 4 bill/menu, 4 journal and party, 5 payment/receipt, 3 agency and receipt add/less,
            ' 1 broker). The delete step does not advance the bar. Adding a step without raising
            ' this makes Value exceed Maximum and throw.
            pbr.Value = 0 : lbl_msg.Visible = True : pbr.Visible = True : pbr.Maximum = 21
            '=========================================================================================
            lbl_msg.Text = "GARRETRA Core accounts.." : Application.DoEvents()
            ' Each statement ends with its own commit, so progress so far persists even if a later
            ' step fails.
            Qry = "UPDATE GARRETRA SET AcTrnasID=" & DestinationAccountID & ",GCODE=" & GrpID & " WHERE AcTrnasID=" & SourceAccountID & "; commit;"
            If Services.ExecuteQuery(Qry, True, mysqlconn) = False Then Exit Function
            ' DoEvents lets the label and progress bar repaint while the whole merge runs
            ' synchronously on the UI thread.
            pbr.Value += 1 : Application.DoEvents()

            lbl_msg.Text = "GARRETRA Reference accounts.." : Application.DoEvents()
            ' Reference-side columns get the same treatment as the core ones, including their
            ' group column RefGCODE.
            Qry = "UPDATE GARRETRA SET RefAcTrnasID=" & DestinationAccountID & ",RefGCODE=" & GrpID & " WHERE RefAcTrnasID=" & SourceAccountID & "; commit;"
            If Services.ExecuteQuery(Qry, True, mysqlconn) = False Then Exit Function
            pbr.Value += 1 : Application.DoEvents()
            '=========================================================================================
            lbl_msg.Text = "Add/Less Masters.." : Application.DoEvents()
            Qry = "UPDATE addless_master SET AcTrnasID=" & DestinationAccountID & " WHERE AcTrnasID=" & SourceAccountID & "; commit;"
            If Services.ExecuteQuery(Qry, True, mysqlconn) = False Then Exit Function
            pbr.Value += 1 : Application.DoEvents()

            lbl_msg.Text = "Bill Add/Less Transactions.." : Application.DoEvents()
            Qry = "UPDATE bill_add_less_trans SET ACTransID=" & DestinationAccountID & " WHERE ACTransID=" & SourceAccountID & "; commit;"
            If Services.ExecuteQuery(Qry, True, mysqlconn) = False Then Exit Function
            pbr.Value += 1 : Application.DoEvents()
            '=========================================================================================
            lbl_msg.Text = "Bill Master Core accounts.." : Application.DoEvents()
            ' billmaster is repointed twice: the core account with its group code, then the
            ' menu-account column without one.
            Qry = "UPDATE billmaster SET AcTrnasID=" & DestinationAccountID & ",GCODE=" & GrpID & " WHERE AcTrnasID=" & SourceAccountID & "; commit;"
            If Services.ExecuteQuery(Qry, True, mysqlconn) = False Then Exit Function
            pbr.Value += 1 : Application.DoEvents()

            lbl_msg.Text = "Bill Master reference accounts.." : Application.DoEvents()
            Qry = "UPDATE billmaster SET mnuAcTransID=" & DestinationAccountID & " WHERE mnuAcTransID=" & SourceAccountID & "; commit;"
            If Services.ExecuteQuery(Qry, True, mysqlconn) = False Then Exit Function
            pbr.Value += 1 : Application.DoEvents()

            lbl_msg.Text = "Menu Master Core accounts.." : Application.DoEvents()
            Qry = "UPDATE menumaster SET AcTrnasID=" & DestinationAccountID & " WHERE AcTrnasID=" & SourceAccountID & "; commit;"
            If Services.ExecuteQuery(Qry, True, mysqlconn) = False Then Exit Function
            pbr.Value += 1 : Application.DoEvents()

            lbl_msg.Text = "Menu Master reference accounts.." : Application.DoEvents()
            Qry = "UPDATE menumaster SET ref_account=" & DestinationAccountID & " WHERE ref_account=" & SourceAccountID & "; commit;"
            If Services.ExecuteQuery(Qry, True, mysqlconn) = False Then Exit Function
            pbr.Value += 1 : Application.DoEvents()
            '=========================================================================================
            lbl_msg.Text = "Journal Core accounts.." : Application.DoEvents()
            ' Journal rows have no group column, so only the account IDs change: first MainAcID,
            ' then PartyAcID.
            Qry = "UPDATE journaltrn_trans SET MainAcID=" & DestinationAccountID & " WHERE MainAcID=" & SourceAccountID & "; commit;"
            If Services.ExecuteQuery(Qry, True, mysqlconn) = False Then Exit Function
            pbr.Value += 1 : Application.DoEvents()

            lbl_msg.Text = "Journal reference accounts.." : Application.DoEvents()
            Qry = "UPDATE journaltrn_trans SET PartyAcID=" & DestinationAccountID & " WHERE PartyAcID=" & SourceAccountID & "; commit;"
            If Services.ExecuteQuery(Qry, True, mysqlconn) = False Then Exit Function
            pbr.Value += 1 : Application.DoEvents()

            lbl_msg.Text = "Party-wise Grey Weight transactions.." : Application.DoEvents()
            Qry = "UPDATE party_gwht SET acid=" & DestinationAccountID & " WHERE acid=" & SourceAccountID & "; commit;"
            If Services.ExecuteQuery(Qry, True, mysqlconn) = False Then Exit Function
            pbr.Value += 1 : Application.DoEvents()

            lbl_msg.Text = "Party-wise Item/Quality transactions.." : Application.DoEvents()
            Qry = "UPDATE party_item_trans SET AcID=" & DestinationAccountID & " WHERE AcID=" & SourceAccountID & "; commit;"
            If Services.ExecuteQuery(Qry, True, mysqlconn) = False Then Exit Function
            pbr.Value += 1 : Application.DoEvents()
            '=========================================================================================
            lbl_msg.Text = "Payment/Receipt Core accounts.." : Application.DoEvents()
            ' Core payment/receipt rows take the target's group code; the mnuAcTransID step after
            ' it changes only the ID.
            Qry = "UPDATE recdtrn SET AcTransID=" & DestinationAccountID & ",GCODE=" & GrpID & " WHERE AcTransID=" & SourceAccountID & "; commit;"
            If Services.ExecuteQuery(Qry, True, mysqlconn) = False Then Exit Function
            pbr.Value += 1 : Application.DoEvents()

            lbl_msg.Text = "Payment/Receipt reference accounts.." : Application.DoEvents()
            Qry = "UPDATE recdtrn SET mnuAcTransID=" & DestinationAccountID & " WHERE mnuAcTransID=" & SourceAccountID & "; commit;"
            If Services.ExecuteQuery(Qry, True, mysqlconn) = False Then Exit Function
            pbr.Value += 1 : Application.DoEvents()

            lbl_msg.Text = "Payment/Receipt Core accounts [Agency].." : Application.DoEvents()
            Qry = "UPDATE recdtrn_ag SET AcTransID=" & DestinationAccountID & ",GCODE=" & GrpID & " WHERE AcTransID=" & SourceAccountID & "; commit;"
            If Services.ExecuteQuery(Qry, True, mysqlconn) = False Then Exit Function
            pbr.Value += 1 : Application.DoEvents()

            lbl_msg.Text = "Payment/Receipt reference accounts [Agency].." : Application.DoEvents()
            Qry = "UPDATE recdtrn_ag SET mnuAcTransID=" & DestinationAccountID & " WHERE mnuAcTransID=" & SourceAccountID & "; commit;"
            If Services.ExecuteQuery(Qry, True, mysqlconn) = False Then Exit Function
            pbr.Value += 1 : Application.DoEvents()

            lbl_msg.Text = "Payment/Receipt Add/Less transactions [Agency].." : Application.DoEvents()
            Qry = "UPDATE recdtrn_trans_ag SET ALAccID=" & DestinationAccountID & " WHERE ALAccID=" & SourceAccountID & "; commit;"
            If Services.ExecuteQuery(Qry, True, mysqlconn) = False Then Exit Function
            pbr.Value += 1 : Application.DoEvents()
            '=========================================================================================
            lbl_msg.Text = "GARRETRA Core accounts [Agency].." : Application.DoEvents()
            ' Agency GARRETRA rows are handled like the main GARRETRA steps, core columns first
            ' and then reference columns.
            Qry = "update garretra_agency set actrnasid=" & DestinationAccountID & ",gcode=" & GrpID & " where actrnasid=" & SourceAccountID & "; commit;"
            If Services.ExecuteQuery(Qry, True, mysqlconn) = False Then Exit Function
            pbr.Value += 1 : Application.DoEvents()

            lbl_msg.Text = "GARRETRA Reference accounts [Agency].." : Application.DoEvents()
            Qry = "UPDATE garretra_agency SET RefAcTrnasID=" & DestinationAccountID & ",RefGCODE=" & GrpID & " WHERE RefAcTrnasID=" & SourceAccountID & "; commit;"
            If Services.ExecuteQuery(Qry, True, mysqlconn) = False Then Exit Function
            pbr.Value += 1 : Application.DoEvents()

            lbl_msg.Text = "Payment/Receipt Add/Less transactions.." : Application.DoEvents()
            Qry = "UPDATE recdtrn_trans SET ALAccID=" & DestinationAccountID & " WHERE ALAccID=" & SourceAccountID & "; commit;"
            If Services.ExecuteQuery(Qry, True, mysqlconn) = False Then Exit Function
            pbr.Value += 1 : Application.DoEvents()
            '=========================================================================================
            lbl_msg.Text = "GARRETRA Broker transactions.." : Application.DoEvents()
            ' The broker step covers two tables but advances the bar once; the first statement has
            ' no commit of its own and relies on the commit that ends the next query on the same
            ' connection.
            Qry = "update garretra set bcd=" & DestinationAccountID & " where bcd=" & SourceAccountID & ";"
            If Services.ExecuteQuery(Qry, True, mysqlconn) = False Then Exit Function
            Qry = "update accountmaster set AcBrokerCode=" & DestinationAccountID & " where AcBrokerCode=" & SourceAccountID & "; commit;"
            If Services.ExecuteQuery(Qry, True, mysqlconn) = False Then Exit Function
            pbr.Value += 1 : Application.DoEvents()

            ' The delete runs only after every reassignment has succeeded, so the tables above no
            ' longer reference the source ID when it is removed; it does not advance the progress
            ' bar.
            If chkbx_del_aft.Checked = True Then
                Qry = "delete from accountmaster where trnasid=" & SourceAccountID & "; commit;"
                If Services.ExecuteQuery(Qry, True, mysqlconn) = False Then Exit Function
            End If
            Return True
        Catch ex As Exception
            ' An exception mid-merge is reported and the function returns False, leaving the steps
            ' already committed in place.
            MergeAccounts = False : Exceptions(ex.Message, "MergeAccounts")
        Finally
            ' Runs on every exit, including each Exit Function, so the wait cursor is always
            ' cleared.
            Me.Cursor = Cursors.Default
        End Try
    End Function
    ''' <summary>
    ''' Runs one statement through Services on the shared connection; an exception is reported and
    ''' the function returns False.
    ''' </summary>
    Private Function UpdateData(ByVal Qry As String) As Boolean
        Dim res As Boolean = False
        Try
            res = Services.ExecuteQuery(Qry, True, mysqlconn)
        Catch ex As Exception
            Exceptions(ex.Message, "UpdateData")
        End Try
        Return res
    End Function
    ''' <summary>
    ''' Enter advances focus with a Tab, the same keyboard flow used for the check box.
    ''' </summary>
    Private Sub cmb_opt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If (e.KeyCode = Keys.Enter) Then
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub chkbx_del_aft_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles chkbx_del_aft.KeyPress
        ' Character code 13 is the Enter key, which moves focus on instead of toggling the check
        ' box.
        If (Microsoft.VisualBasic.Asc(e.KeyChar) = 13) Then
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' Reselecting a tab restores the title and puts the cursor back in the source box, where the
    ''' merge workflow starts.
    ''' </summary>
    Private Sub TC_Selected(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlEventArgs) Handles TC.Selected
        Me.Text = "Merge Account"
        txt_source.Select() : txt_source.Focus()
    End Sub
End Class
