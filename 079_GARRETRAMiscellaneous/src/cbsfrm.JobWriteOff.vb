' Lets the user list outward job challans for one menu type and mark each as cleared or not
' cleared, then write those marks back to billmaster. InitializeJobWOff fills cmbMenu and lays out
' flxJob, and choosing a menu item leaves a value in cmbMenu.Tag that GetUnpaidJobs uses as its
' MenuType filter. GetUnpaidJobs can also narrow the list by txtjobParty.Tag, and shows each row's
' takacleared value as a check box. btnjobWoff becomes usable only after a load that returns rows,
' and UpdateJobChallan then writes every row's check back by its hidden TrnasID. The account text
' boxes open an account lister on their first typed character and keep the chosen TrnasID in their
' Tag.
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient
Imports RaldaDor.Services
Imports GARRETRA.Common.CommonUtilities

Partial Public Class cbsfrm
    Inherits System.Windows.Forms.Form

    Private Structure fentry
        Dim srno, types, remarks, rate, onamt, amt, bbal As Integer
        Dim alid, alacid, alacpost As Integer
        Dim alformula As Integer
        Dim alcalwithbill As Integer
        Dim alBehavior As Integer
        Dim aloutput As Integer
        Dim alsourcevalue As Integer
    End Structure

    ''' <summary>
    ''' Column positions in flxJob, filled in by InitializeJobWOff; billid is given the last index,
    ''' 7, and that column is hidden.
    ''' </summary>
    Private Structure jobCol
        Dim srno, sel, dat, chno, party, billid, pcs, mtrs As Integer
    End Structure

#Region "ResetJobWOff"
    ''' <summary>
    ''' Empties and rebuilds the menu list and the grid layout, hides the progress bar and disables
    ''' write-off until a load succeeds.
    ''' </summary>
    Private Sub InitializeJobWOff()
        Dim dtb = New DataTable
        Try
            pbarJob.Visible = False
            ' Tag 0 stays as the menu filter only when no menu items come back, because selecting
            ' an item overwrites it.
            cmbMenu.Tag = 0
            btnjobWoff.Enabled = False

            dtb = Services.GetMenuChildItems("Handwork Outward", Fetch.MenuForEnum.Inventories, conn).Tables(0)

            With cmbMenu
                .Items.Clear()
                .BeginUpdate()
                If dtb.Rows.Count > 0 Then
                    Dim drw As DataRow
                    For Each drw In dtb.Rows
                        .Items.Add(New ItemData2(drw("MenuDesc"), drw("MenuType")))
                    Next

                    ' Setting the index raises SelectedIndexChanged, which copies the first item's
                    ' value into cmbMenu.Tag.
                    .SelectedIndex = 0
                End If
                .EndUpdate()
            End With

            With jobCols
                .srno = 0
                .sel = 1
                .dat = 2
                .chno = 3
                .party = 4
                .pcs = 5
                .mtrs = 6
                .billid = 7
            End With

            With flxJob
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 8
                .Cols.Fixed = 1

                .Cols(jobCols.srno).Caption = "Sr No"
                .Cols(jobCols.sel).Caption = "Paid"
                .Cols(jobCols.dat).Caption = "Date"
                .Cols(jobCols.chno).Caption = "Challan"
                .Cols(jobCols.party).Caption = "Party"
                .Cols(jobCols.pcs).Caption = "PCS"
                .Cols(jobCols.mtrs).Caption = "MTRS."
                .Cols(jobCols.billid).Caption = "id"

                .Cols(jobCols.srno).Width = 45
                .Cols(jobCols.sel).Width = 50
                .Cols(jobCols.dat).Width = 80
                .Cols(jobCols.chno).Width = 70
                ' This width is only a placeholder; the party column is resized below to fill the
                ' space the other columns leave.
                .Cols(jobCols.party).Width = 10
                .Cols(jobCols.pcs).Width = 70
                .Cols(jobCols.mtrs).Width = 70
                .Cols(jobCols.billid).Visible = False

                .Cols(jobCols.sel).DataType = GetType(Boolean)
                .Cols(jobCols.pcs).DataType = GetType(Integer)
                .Cols(jobCols.mtrs).DataType = GetType(Double)
                .Cols(jobCols.pcs).Format = "0"
                .Cols(jobCols.mtrs).Format = "0.00"

                ' Sums the widths of the visible columns except party, so the hidden billid column
                ' is left out; for example 45+50+80+70+70+70 = 385, and a grid 900 wide gives
                ' party 900-385-20 = 495.
                Dim partcol As Integer = 0
                For k As Integer = 0 To .Cols.Count - 1
                    If .Cols(k).Visible Then
                        If k <> jobCols.party Then
                            partcol = partcol + .Cols(k).Width
                        End If
                    End If
                Next
                .Cols(jobCols.party).Width = .Width - partcol - 20

            End With
        Catch ex As Exception
            Exceptions(ex.Message, "InitializeJobWOff")
        Finally
            ' Runs even when the menu query throws, so the table is always disposed.
            dtb.Dispose()
        End Try
    End Sub
#End Region

    Private Sub cmbMenu_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMenu.SelectedIndexChanged
        Dim itm As ItemData2
        itm = cmbMenu.Items(cmbMenu.SelectedIndex)
        ' Keeps the selected item's b in Tag, which GetUnpaidJobs reads through Val as the
        ' MenuType filter.
        cmbMenu.Tag = itm.b
    End Sub

    Private Sub btnjbLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnjbLoad.Click
        ' False covers both an empty result and an exception, and either case leaves write-off
        ' disabled.
        If GetUnpaidJobs() = False Then
            btnjobWoff.Enabled = False
            MessageBox.Show("Could not load Job Outward Challans or does not exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            btnjobWoff.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Fills flxJob from billmaster for the current company and menu type, and returns True only
    ''' when at least one row came back; the party filter is added only when txtjobParty.Tag is
    ''' above 0.
    ''' </summary>
    Private Function GetUnpaidJobs() As Boolean
        Dim retval As Boolean = False
        Dim str As String = ""
        Dim dt = New DataTable
        Dim ri As Integer = 0
        Dim partytrnasid As String = ""
        Try
            With flxJob
                ' Clearing the rows first means an empty or failed load leaves only the header.
                .Rows.Count = 1
                If Val(txtjobParty.Tag) > 0 Then
                    str = "SELECT billmaster.`takacleared`,ifnull(accountmaster.AcName,'PARTY NOT FOUND') as party, billmaster.TrnasID,billmaster.Challn,billmaster.BillDate,billmaster.tot_pcs,billmaster.tot_qty " &
                        "FROM billmaster LEFT OUTER JOIN accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID) " &
                        "WHERE (billmaster.CoID =" & COMPANYID & ") AND (billmaster.AcTrnasID=" & Val(txtjobParty.Tag) & ") AND (billmaster.MenuType = " & Val(cmbMenu.Tag) & ") order by BillDate,Challn;"

                Else
                    str = "SELECT billmaster.`takacleared`,ifnull(accountmaster.AcName,'PARTY NOT FOUND') as party,billmaster.TrnasID,billmaster.Challn,billmaster.BillDate,billmaster.tot_pcs,billmaster.tot_qty " &
                    "FROM billmaster LEFT OUTER JOIN accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID) " &
                    "WHERE (billmaster.CoID =" & COMPANYID & ") AND (billmaster.MenuType = " & Val(cmbMenu.Tag) & ") order by BillDate,Challn;"

                End If

                dt = Services.ExecuteQuery(str, conn).Tables(0)
                If dt.Rows.Count > 0 Then
                    .Redraw = False
                    ' Adds one header row plus one row per record; ri starts at 0 and is
                    ' incremented first, so the first record lands in row 1.
                    .Rows.Count = dt.Rows.Count + 1
                    For Each rw As DataRow In dt.Rows
                        ri = ri + 1
                        ' Zero-padded to three digits, so the third row shows 003.
                        .Item(ri, jobCols.srno) = ri.ToString("000")

                        ' takacleared 0 gives an unchecked box in black, and any other value gives
                        ' a checked box in red; the colour spans columns sel through mtrs.
                        If Val(rw("takacleared")) = 0 Then
                            .SetCellCheck(ri, jobCols.sel, CheckEnum.Unchecked)
                            .GetCellRange(ri, jobCols.sel, ri, jobCols.mtrs).StyleNew.ForeColor = Color.Black
                        Else
                            .SetCellCheck(ri, jobCols.sel, CheckEnum.Checked)
                            .GetCellRange(ri, jobCols.sel, ri, jobCols.mtrs).StyleNew.ForeColor = Color.Red
                        End If
                        ' The date is parsed and shown as day/month/year, and a value that cannot
                        ' be parsed sends control to the Catch.
                        .Item(ri, jobCols.dat) = Date.Parse(rw("BillDate")).ToString("dd/MM/yyyy")
                        .Item(ri, jobCols.chno) = rw("Challn")
                        .Item(ri, jobCols.party) = rw("party")
                        .Item(ri, jobCols.pcs) = rw("tot_pcs")
                        .Item(ri, jobCols.mtrs) = rw("tot_qty")
                        ' This hidden id is the key UpdateJobChallan uses for its update.
                        .Item(ri, jobCols.billid) = rw("TrnasID")
                    Next
                    .Redraw = True
                    retval = True
                End If
            End With
        Catch ex As Exception
            retval = False
            Exceptions(ex.Message, "GetUnpaidJobs")
        Finally
            ' Redraw is restored here as well, because an exception inside the loop skips the
            ' assignment above.
            flxJob.Redraw = True
            dt.Dispose()
        End Try
        Return retval
    End Function

    Private Sub chkJobSel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkJobSel.CheckedChanged
        Try
            With flxJob
                ' Starts at 1 so the header row is never given a check box.
                For i As Integer = 1 To .Rows.Count - 1
                    If chkJobSel.Checked Then
                        .SetCellCheck(i, jobCols.sel, CheckEnum.Checked)

                    Else
                        .SetCellCheck(i, jobCols.sel, CheckEnum.Unchecked)
                    End If
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "Select All")
        End Try
    End Sub

    Private Sub btnjobWoff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnjobWoff.Click
        Dim dr As DialogResult
        ' The No button is the default, so pressing Enter does not update anything.
        dr = MessageBox.Show("Are you sure you want to update the status?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        If dr = Windows.Forms.DialogResult.Yes Then
            If UpdateJobChallan() = True Then
                MessageBox.Show("Job Challan status has been updated.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Writes the state of every row, changed or not, as one update statement per row; an exception
    ''' partway stops the loop with earlier rows already written and returns False.
    ''' </summary>
    Private Function UpdateJobChallan() As Boolean
        Dim retVal As Boolean = False
        Dim str As String = ""
        Dim BillId As Integer = 0
        Try
            pbarJob.Visible = True
            Application.DoEvents()
            With flxJob
                ' The maximum equals the number of data rows, so the bar is full after the last
                ' row.
                pbarJob.Maximum = .Rows.Count - 1
                pbarJob.Value = 0

                For ri As Integer = 1 To .Rows.Count - 1
                    ' Reads the displayed text of the hidden id cell, and Val turns empty text
                    ' into 0.
                    BillId = CInt(Val(.GetDataDisplay(ri, jobCols.billid)))

                    If .GetCellCheck(ri, jobCols.sel) = CheckEnum.Checked Then
                        str = "update billmaster set takacleared='1' where (TrnasID=" & BillId & ");"
                    Else
                        str = "update billmaster set takacleared='0' where (TrnasID=" & BillId & ");"
                    End If

                    If str.Trim.Length > 0 Then
                        Services.ExecuteQuery(str, True, conn)
                    End If

                    pbarJob.Value += 1
                    ' Lets the form repaint the progress bar between updates.
                    Application.DoEvents()
                Next
            End With
            retVal = True
        Catch ex As Exception
            Exceptions(ex.Message, "UpdateJobChallan")
        Finally
            pbarJob.Visible = False
        End Try
        Return retVal
    End Function

    Private Sub txtjobParty_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtjobParty.TextChanged
        Try
            ' The lookup opens only when the text is exactly one character long; any other text
            ' clears the Tag, so a typed name without a lookup removes the party filter.
            If txtjobParty.Text.Trim.Length = 1 Then
                With New accountLister.listerfrm
                    For Each drw As DataRow In .LoadLister(Me.MdiParent, 0, txtjobParty.Text, COMPANY_DECIMAL, COMPANYID, conn, 0, "", 0, "", 0, Nothing, False, "", False, True, False).Rows
                        ' Setting Text raises this handler again and a longer name resets Tag to
                        ' 0, which is why Tag is assigned after Text.
                        txtjobParty.Text = drw("Account")
                        txtjobParty.Tag = drw("TrnasID")
                        ' Only the first returned account is used, and Tab moves focus to the next
                        ' control.
                        SendKeys.Send("{TAB}")
                        Exit For
                    Next
                End With
            Else
                txtjobParty.Tag = 0
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "Load Lister")
        End Try
    End Sub

    Private Sub TXT_BROKER_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_BROKER.KeyPress
        ' Enter behaves like Tab.
        If Asc(e.KeyChar) = Keys.Enter Then SendKeys.Send("{TAB}")
    End Sub


    Private Sub TXT_BROKER_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_BROKER.TextChanged
        Try
            If TXT_BROKER.Text.Trim.Length = 1 Then
                With New accountLister.listerfrm
                    For Each drw As DataRow In .LoadLister(Me.MdiParent, 0, TXT_BROKER.Text, COMPANY_DECIMAL, COMPANYID, conn, 0, "", 0, "", 0, Nothing, False, "", True, True, False).Rows
                        TXT_BROKER.Text = drw("Account")
                        TXT_BROKER.Tag = drw("TrnasID")
                        ' Unlike the other lookups, this one moves focus straight to CMB_HASTE.
                        CMB_HASTE.Focus()
                        Exit For
                    Next
                End With
            Else
                TXT_BROKER.Tag = 0
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "Load Lister - Broker")
        End Try
    End Sub

    Private Sub CMB_HASTE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CMB_HASTE.KeyDown
        ' Enter is turned into Tab only when no Alt, Ctrl or Shift key is held.
        If Not e.Alt And Not e.Control And Not e.Shift Then
            Select Case e.KeyCode
                Case System.Windows.Forms.Keys.Enter
                    SendKeys.Send("{TAB}")
            End Select
        End If
    End Sub

    Private Sub TXT_BOOK_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_BOOK.KeyPress
        ' Enter moves to txt_party only after something has been typed in TXT_BOOK.
        If TXT_BOOK.Text.Trim.Length > 0 Then
            If Asc(e.KeyChar) = System.Windows.Forms.Keys.Enter Then txt_party.Focus()
        End If
    End Sub


    Private Sub TXT_BOOK_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_BOOK.TextChanged
        Try
            If TXT_BOOK.Text.Trim.Length = 1 Then
                With New accountLister.listerfrm
                    For Each drw As DataRow In .LoadLister(Me.MdiParent, 0, TXT_BOOK.Text, COMPANY_DECIMAL, COMPANYID, conn, 0, "", 0, "", 0, Nothing, False, "", False, True, False).Rows
                        TXT_BOOK.Text = drw("Account")
                        TXT_BOOK.Tag = drw("TrnasID")
                        SendKeys.Send("{TAB}")
                        Exit For
                    Next
                End With
            Else
                TXT_BOOK.Tag = 0
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "Load Lister")
        End Try
    End Sub


    Private Sub TXT_DCNOTE_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TXT_DCNOTE.Validating
        ' Runs Balance each time TXT_DCNOTE is validated, before focus leaves it.
        Balance()
    End Sub
End Class
