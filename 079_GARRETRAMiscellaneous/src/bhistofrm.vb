' A modal viewer that shows one bill's header, party, transport, amounts and paid status, read
' from MySQL, either for a bill id preset through SetBillID or for a party and bill the user picks
' by typing. The constructor opens one MySqlConnection, which the lister pop-ups and the history
' query share and which the FormClosed handler closes. LoadMe reads BILL_ID, so SetBillID has to
' be set before it. LoadMe then builds the decimal format for the company, clears the labels and
' shows the dialog. GetHistory fetches a single grouped row, and SetGeneralDetails copies it into
' the labels and works out the balance.
Imports MySql.Data.MySqlClient
Public Class bhistofrm

    Private services As RaldaDor.Services.Fetch

    Private conn As MySqlConnection
    ''' <summary>
    ''' Company id stored by LoadMe; it is passed to both listers so that only this company's
    ''' parties and bills are offered.
    ''' </summary>
    Private icompany As Integer = 0
    ''' <summary>
    ''' Stays "0.00" until LoadMe rebuilds it from the company's decimal count; ClearCtrlValues and
    ''' SetGeneralDetails format every amount with it.
    ''' </summary>
    Private COMPANY_DESIMALS_FORMAT As String = "0.00"
    ''' <summary>
    ''' Zero means no bill is preset, and LoadMe then opens an empty form.
    ''' </summary>
    Private BILL_ID As Integer = 0
    ''' <summary>
    ''' Shared error reporter; the second argument names the routine that failed, so the user can
    ''' report where the error happened.
    ''' </summary>
    Private Sub Exceptions(ByVal ErrMsg As String, ByVal ErrGeneratedIN As String)
        MessageBox.Show("An exception was encountered." & vbCrLf & "Please contact the Software Vendor to inform about this exception." & vbCrLf & "Sorry for the inconvenience." & vbCrLf & vbCrLf & "Exception Description: [" & " " & ErrGeneratedIN & " ]" & vbCrLf & ErrMsg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub
    ''' <summary>
    ''' The connection is opened here, so a bad database name or an unreachable server throws from
    ''' the constructor before the form is shown.
    ''' </summary>
    Public Sub New(ByVal databasename As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        services = New RaldaDor.Services.Fetch(databasename)
        conn = New MySqlConnection(services.GetConnectionString)
        conn.Open()
    End Sub

    ''' <summary>
    ''' Only LoadMe reads this value, so setting it after LoadMe has no effect on what is displayed.
    ''' </summary>
    Public Property SetBillID() As Integer
        Get
            Return BILL_ID
        End Get
        Set(ByVal value As Integer)
            BILL_ID = value
        End Set
    End Property

    Public Sub LoadMe(ByVal parant As Form, ByVal pcompanyid As Integer)
        icompany = pcompanyid
        Me.Text = "Bill History Viewer"

        probar.Visible = False

        ' The string gets one zero after the point per decimal the company uses; for example, 3
        ' decimals gives Space(3), which becomes "000" and so "0.000".
        COMPANY_DESIMALS_FORMAT = "0." & Replace(Space(services.GetCoDesimalsUsed(pcompanyid, conn)), " ", "0")

        ' Runs after the format is built so the zeroed amount labels already show the company's
        ' number of decimals.
        ClearCtrlValues()

        If BILL_ID = 0 Then
            'just load form
            Me.ShowDialog(parant)
        Else
            'display bill history
            GetHistory(BILL_ID)

            ' Puts the OK button first in the tab order when a populated history is shown.
            btn_ok.TabIndex = 0
            Me.ShowDialog(parant)
        End If


    End Sub
    ''' <summary>
    ''' Disposes the services object and the form. The Finally block closes the shared connection
    ''' even if disposal throws; any exception here is swallowed because the form is already
    ''' closing.
    ''' </summary>
    Private Sub bhistofrm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            Me.services.Dispose()
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If Not conn.State = ConnectionState.Closed Then
                conn.Close()
            End If
        End Try
    End Sub
    Private Sub btn_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ok.Click
        Me.Close()
    End Sub

    Private Sub ChangeBtnColorOnEnter(ByVal btn As Button)
        Try
            btn.ForeColor = Color.Red
        Catch ex As Exception
            Exceptions(ex.Message, "ChangeBtnColorOnEnter")
        Finally
        End Try
    End Sub
    Private Sub ChangeBtnColorOnLeave(ByVal btn As Button)
        Try
            btn.ForeColor = Color.Black
        Catch ex As Exception
            Exceptions(ex.Message, "ChangeBtnColorOnLeave")
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' One handler for all three buttons: the focused button turns red, and the Leave handler below
    ''' turns it back to black.
    ''' </summary>
    Private Sub btn_ok_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_ok.Enter, btn_gethist.Enter, btn_Print.Enter
        ChangeBtnColorOnEnter(CType(sender, Button))
    End Sub

    Private Sub btn_ok_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_ok.Leave, btn_gethist.Leave, btn_Print.Leave
        ChangeBtnColorOnLeave(CType(sender, Button))
    End Sub
    ''' <summary>
    ''' The lister opens only when the trimmed text is exactly one character long, which in practice
    ''' is the first keystroke. If the lister returns several rows, each row overwrites the fields,
    ''' so the last row wins. The Tag receives the account id, which the bill lister and
    ''' btn_gethist_Click rely on.
    ''' </summary>
    Private Sub txt_party_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_party.TextChanged
        Dim drParty As DataRow
        Try
            If txt_party.Text.Trim.Length = 1 Then
                Dim listfrm As New accountLister.listerfrm

                For Each drParty In listfrm.LoadLister(Me.MdiParent, accountLister.listerfrm.ListerEnum.PartyLister, txt_party.Text, "", Me.icompany, Me.conn, , , , , , , False).Rows
                    txt_party.Text = drParty.Item("Account")
                    txt_party.Tag = drParty.Item("TrnasID")

                    txt_code.Text = drParty.Item("ACCode").ToString.ToUpper
                Next

                listfrm.Dispose()

                ' Moves focus to the next control whether or not a party was chosen.
                SendKeys.Send("{TAB}")
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "Load Lister")
        Finally

        End Try
    End Sub
    Private Sub txt_bill_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_bill.Enter, txt_party.Enter
        CType(sender, TextBox).SelectAll()
    End Sub

    ''' <summary>
    ''' Same one-character trigger as the party box. The purchase lister is used when rb_putch is
    ''' checked and the sale lister otherwise, and both are filtered by the party id in
    ''' txt_party.Tag; Val gives 0 when no party is set.
    ''' </summary>
    Private Sub txt_bill_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_bill.TextChanged
        Dim drBill As DataRow
        Try
            If txt_bill.Text.Trim.Length = 1 Then
                Dim listfrm As New accountLister.listerfrm

                If rb_putch.Checked Then

                    For Each drBill In listfrm.LoadLister(Me.MdiParent, accountLister.listerfrm.ListerEnum.Purchase, txt_bill.Text, "", Me.icompany, Me.conn, Val(txt_party.Tag), 0, accountLister.listerfrm.BillEnum.NonAdjusted, "", accountLister.listerfrm.BillStatEnum.AzOnly, True, False).Rows
                        txt_bill.Text = drBill.Item("Bill")
                        ' The Tag holds the bill id; GetHistory queries by this id, not by the
                        ' displayed bill number.
                        txt_bill.Tag = drBill.Item("billid")

                        SendKeys.Send("{TAB}")

                    Next
                Else
                    For Each drBill In listfrm.LoadLister(Me.MdiParent, accountLister.listerfrm.ListerEnum.Sale, txt_bill.Text, "", Me.icompany, Me.conn, Val(txt_party.Tag), 0, accountLister.listerfrm.BillEnum.NonAdjusted, "", accountLister.listerfrm.BillStatEnum.AzOnly, True, False).Rows
                        txt_bill.Text = drBill.Item("Bill")
                        txt_bill.Tag = drBill.Item("billid")

                        SendKeys.Send("{TAB}")

                    Next
                End If

                listfrm.Dispose()

                ' When a bill was picked, the history is loaded at once by running the button's
                ' click handler, which first validates both selections.
                If Val(txt_bill.Tag) > 0 Then
                    btn_gethist.PerformClick()
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "Load Lister")
        End Try
    End Sub

    Private Sub btn_gethist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_gethist.Click
        ' The party is checked before the bill. Each one needs both a positive id in its Tag and
        ' non-empty text, so text typed without using the lister is rejected.
        If Val(txt_party.Tag) <= 0 Or txt_party.Text.Trim.Length = 0 Then
            MessageBox.Show("Party reference not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txt_party.Focus()
        ElseIf Val(txt_bill.Tag) <= 0 Or txt_bill.Text.Trim.Length = 0 Then
            MessageBox.Show("Bill reference not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txt_bill.Focus()
        Else
            GetHistory(txt_bill.Tag)
        End If

    End Sub
    ''' <summary>
    ''' The labels are cleared first, so a failed query or a bill id with no rows leaves zeroed
    ''' labels instead of the previous bill's values.
    ''' </summary>
    Private Sub GetHistory(ByVal pbillid As Integer)
        Dim sqlstr As String = ""
        Dim dtble As New DataTable
        Try
            Me.Cursor = Cursors.WaitCursor
            ClearCtrlValues()


            ' GROUP BY on the bill id turns the joined btrans lines into a single row, with PCS
            ' and QTY summed. Outer joins let a missing broker, transporter or haste show as a
            ' single space. The inner join on the menu account means a bill without a matching
            ' account returns no row at all.
            sqlstr = "SELECT billmaster.TrnasID as BILL_ID,billmaster.VoucherNo AS VH_NO,billmaster.MenuType AS MENU_TYPE,partyacc.AcName as PARTY,partyacc.accode AS PARTY_CODE,partyacc.TrnasID AS PARTY_ID, menu_acc.AcName AS MENU_ACC,menu_acc.accode as MENU_AC_CODE,billmaster.Bill AS BILL,billmaster.Challn AS CHALLAN, billmaster.BillDate AS BILL_DT,IFNULL(brokers.AcName, SPACE(1)) AS BROKER,IFNULL(brokers.accode, SPACE(1)) AS BR_ACODE, IFNULL(transportermaster.TrnsName, SPACE(1)) AS TRANSP,IFNULL(hastemaster.HasteDesc, SPACE(1)) AS HASTE, IFNULL(SUM(btrans.PCS), 0) AS TOT_PCS,IFNULL(SUM(btrans.QTY), 0) AS TOT_QTY,billmaster.LRNumber AS LR, billmaster.LRDate AS LRDT,billmaster.CaseNo AS CASE_NO,billmaster.NoOfCases AS NO_CASES, billmaster.Weight AS WEIGHT,billmaster.Freight AS FREIGHT,billmaster.Remarks AS REMARK, billmaster.NetAmount AS NET_AMT,billmaster.GAmt AS GAMT,billmaster.lotno AS LOT_NO, billmaster.RecPayAmount AS PAID_AMT,billmaster.RG_AMT,billmaster.RG_PAID,billmaster.TOT_AL, billmaster.Upd,billmaster.takacleared AS LOT_CLEAR,menumaster.MenuDesc AS MENU, menumaster.TemplateID AS EPT_ID FROM billmaster LEFT OUTER JOIN accountmaster partyacc ON (billmaster.AcTrnasID=partyacc.TrnasID) INNER JOIN accountmaster menu_acc ON (billmaster.mnuAcTransID=menu_acc.TrnasID) LEFT OUTER JOIN accountmaster brokers ON (billmaster.BrokerCode=brokers.TrnasID) LEFT OUTER JOIN transportermaster ON (billmaster.TranportrCode=transportermaster.TrnasID) LEFT OUTER JOIN btrans ON (billmaster.TrnasID=btrans.BILLTRANSID) LEFT OUTER JOIN hastemaster ON (billmaster.HasteCode=hastemaster.TrnasID) LEFT OUTER JOIN menumaster ON (billmaster.MenuType=menumaster.MenuType) WHERE (billmaster.TrnasID = @billid) GROUP BY billmaster.TrnasID;"

            Using adp As New MySqlDataAdapter(sqlstr, conn)
                adp.SelectCommand.Parameters.AddWithValue("@billid", pbillid)
                adp.Fill(dtble)
            End Using

            If SetGeneralDetails(dtble) = True Then

            End If

        Catch ex As Exception
            Exceptions(ex.Message, "GetHistory")
        Finally
            ' Runs on success and on failure alike, so the wait cursor never stays on screen.
            dtble.Dispose()
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Returns True once every row has been copied, and also when there are no rows, in which case
    ''' the labels stay cleared. If any assignment throws, the error is reported and False is
    ''' returned.
    ''' </summary>
    Private Function SetGeneralDetails(ByVal pdTble As DataTable) As Boolean
        SetGeneralDetails = False
        Try
            For Each dr As DataRow In pdTble.Rows
                txt_party.Text = dr.Item("PARTY")
                txt_party.Tag = dr.Item("PARTY_ID")
                txt_code.Text = dr.Item("PARTY_CODE")
                ' The handler is detached so that assigning a one-character bill number does not
                ' reopen the bill lister; Finally reattaches it even if the assignment throws.
                RemoveHandler txt_bill.TextChanged, AddressOf txt_bill_TextChanged
                Try
                    txt_bill.Text = dr.Item("BILL")
                Finally
                    AddHandler txt_bill.TextChanged, AddressOf txt_bill_TextChanged
                End Try
                txt_bill.Tag = dr.Item("BILL_ID")

                ll_voucher.Text = dr.Item("VH_NO")

                ll_bill.Text = dr.Item("BILL")

                lbl_challn.Text = dr.Item("CHALLAN")

                lbl_totpcs.Text = dr.Item("TOT_PCS")

                lbl_bdate.Text = dr.Item("BILL_DT")

                lbl_totqty.Text = dr.Item("TOT_QTY")

                lbl_broker.Text = dr.Item("BROKER").ToString & "  [" & dr.Item("BR_ACODE").ToString & "]"

                lbl_haste.Text = dr.Item("HASTE")

                lbl_transport.Text = dr.Item("TRANSP")

                lbl_lrn.Text = dr.Item("LR")

                lbl_cases.Text = dr.Item("NO_CASES")

                lbl_lrdt.Text = dr.Item("LRDT")

                lbl_weiht.Text = dr.Item("WEIGHT")

                lbl_caseno.Text = dr.Item("CASE_NO")

                lbl_freight.Text = dr.Item("FREIGHT")

                lbl_netamt.Text = Format(Val(dr.Item("NET_AMT")), COMPANY_DESIMALS_FORMAT)

                lbl_gamt.Text = Format(Val(dr.Item("GAMT")), COMPANY_DESIMALS_FORMAT)

                lbl_paid.Text = Format(Val(dr.Item("PAID_AMT")), COMPANY_DESIMALS_FORMAT)

                lbl_rg.Text = Format(Val(dr.Item("RG_AMT")), COMPANY_DESIMALS_FORMAT)

                lbl_rgpd.Text = Format(Val(dr.Item("RG_PAID")), COMPANY_DESIMALS_FORMAT)

                lbl_tal.Text = Format(Val(dr.Item("TOT_AL")), COMPANY_DESIMALS_FORMAT)

                ' The balance is net plus TOT_AL, minus paid, RG and RG paid, computed from the
                ' already formatted label texts. Example: 1000.00 + 50.00 − 600.00 − 100.00 −
                ' 20.00 gives 330.00.
                lbl_balance.Text = Format(Val(lbl_netamt.Text) + Val(lbl_tal.Text) - Val(lbl_paid.Text) - Val(lbl_rg.Text) - Val(lbl_rgpd.Text), COMPANY_DESIMALS_FORMAT)

                lbl_days.Text = 0

                ' Only an Upd value of "1" counts as paid; any other value, including a database
                ' null (which becomes an empty string), shows PENDING.
                If dr.Item("Upd").ToString = "1" Then
                    ll_status.Text = "PAID"
                Else
                    ll_status.Text = "PENDING"
                End If

                lbl_m_name.Text = dr.Item("MENU")

                lbl_m_ac.Text = dr.Item("MENU_ACC").ToString & "  [" & dr.Item("MENU_AC_CODE").ToString & "]"
            Next

            SetGeneralDetails = True
        Catch ex As Exception
            Exceptions(ex.Message, "SetGeneralDetails")
        End Try
    End Function
    ''' <summary>
    ''' Resets every display label. Amounts use the current company format, while quantity is always
    ''' shown with three decimals.
    ''' </summary>
    Private Sub ClearCtrlValues()
        ll_voucher.Text = ""

        ll_bill.Text = ""

        lbl_challn.Text = ""

        lbl_totpcs.Text = "0"

        lbl_bdate.Text = ""

        lbl_totqty.Text = "0.000"

        lbl_broker.Text = ""

        lbl_haste.Text = ""

        lbl_transport.Text = ""

        lbl_lrn.Text = ""

        lbl_cases.Text = ""

        lbl_lrdt.Text = ""

        lbl_weiht.Text = ""

        lbl_caseno.Text = ""

        lbl_freight.Text = ""

        lbl_netamt.Text = Format(0, COMPANY_DESIMALS_FORMAT)

        lbl_gamt.Text = Format(0, COMPANY_DESIMALS_FORMAT)

        lbl_paid.Text = Format(0, COMPANY_DESIMALS_FORMAT)

        lbl_rg.Text = Format(0, COMPANY_DESIMALS_FORMAT)

        lbl_rgpd.Text = Format(0, COMPANY_DESIMALS_FORMAT)

        lbl_tal.Text = Format(0, COMPANY_DESIMALS_FORMAT)

        lbl_balance.Text = Format(0, COMPANY_DESIMALS_FORMAT)

        lbl_days.Text = "0"

        ll_status.Text = ""

        lbl_m_name.Text = ""
        lbl_m_ac.Text = ""

    End Sub

    ''' <summary>
    ''' Keyboard shortcuts: F9 closes the form, Ctrl+H runs the same validated lookup as the button,
    ''' and Ctrl+D switches to the detail tab.
    ''' </summary>
    Private Sub bhistofrm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F9 Then
            Me.Close()
        End If
        If (e.Control And e.KeyCode = Keys.H) Then
            btn_gethist.PerformClick()
        End If
        If (e.Control And e.KeyCode = Keys.D) Then
            ShowPage(False)
        End If
    End Sub


    Private Sub bhistofrm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Switches to the detail tab, just as Ctrl+D does.
    ''' </summary>
    Private Sub ll_aldetails_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        ShowPage(False)
    End Sub
    ''' <summary>
    ''' True selects the general tab (index 0) and False the detail tab (index 1); the selection
    ''' changes only when that tab is not already showing.
    ''' </summary>
    Private Sub ShowPage(ByVal general As Boolean)
        If general Then
            If tc.SelectedIndex <> 0 Then tc.SelectedTab = tp_gen
        Else
            If tc.SelectedIndex <> 1 Then tc.SelectedTab = tp_detail
        End If
    End Sub
    ''' <summary>
    ''' Draws a silver rule beside each section heading. Each rule runs from 2 pixels right of the
    ''' heading to 10 pixels short of the tab page's right edge, 8 pixels below the heading's top.
    ''' </summary>
    Private Sub tp_gen_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles tp_gen.Paint

        '-------------------bill heads------------------
        e.Graphics.DrawLine(Pens.Silver, lbl_h_bh.Left + lbl_h_bh.Width + 2, lbl_h_bh.Top + 8, Me.tp_gen.Width - 10, lbl_h_bh.Top + 8)
        '-----------miscellaneous----------------
        e.Graphics.DrawLine(Pens.Silver, lbl_h_misc.Left + lbl_h_misc.Width + 2, lbl_h_misc.Top + 8, Me.tp_gen.Width - 10, lbl_h_misc.Top + 8)
        '-----------status----------------
        e.Graphics.DrawLine(Pens.Silver, lbl_h_stats.Left + lbl_h_stats.Width + 2, lbl_h_stats.Top + 8, Me.tp_gen.Width - 10, lbl_h_stats.Top + 8)
        '--------------menu--------------
        e.Graphics.DrawLine(Pens.Silver, lbl_h_menu.Left + lbl_h_menu.Width + 2, lbl_h_menu.Top + 8, Me.tp_gen.Width - 10, lbl_h_menu.Top + 8)

    End Sub
End Class
