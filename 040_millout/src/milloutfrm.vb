' Lets a user pick grey-purchase takas that have not yet gone out and record them as one outward
' challan to a mill, or view a saved challan. The constructor builds the controls and opens one
' MySQL connection, which every query and the save transaction share. ShowMeNow must run next: it
' disposes the window if that connection failed, fills the mill list and calls PrepareNewChallan.
' PrepareNewChallan and LoadChallan both hand a DataTable to ShowTakas, which adds the tick column
' and makes the grid editable or read-only. SaveChallan reserves a voucher number, writes header,
' lines and taka rows in one transaction, releases the reservation and reloads the new challan by
' its voucher number.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports GARRETRA.Printing

''' <summary>
''' The mill outward challan (Inventories > Mill Outward / Mill Inward, menu rows marked #S): the
''' grey takas bought on grey purchases (takas.trtype 'gpur') that have not gone to a mill yet are
''' listed; the checked ones go to the chosen mill on one challan of the menu type, written as
''' XtraGenerateChallan writes the challans it generates from one purchase: the header in
''' billmaster, one btrans line per purchase bill and item, one takas row (trtype 'GOUT') per taka
''' pointing at the purchased one (contakarow = its uid). A saved challan is loaded back by its
''' voucher number (Enter in the voucher box).
''' </summary>
Public Class milloutfrm
    Inherits System.Windows.Forms.Form

    Private PARENT_FRM As Form
    Private Services As RaldaDor.Services.Fetch
    Private CONN As MySqlConnection
    Private _COMN As comfunc
    ''' <summary>
    ''' Read once in the constructor and passed to every voucher service call in SaveChallan.
    ''' </summary>
    Private _DSERIAL As String
    Private COMPANY_ID As Integer
    Private USER_ID As Integer
    Private EPT_ID As Integer
    ''' <summary>
    ''' Stored as billmaster.menutype and btrans.menu_type; LoadChallan matches on it, so voucher
    ''' numbers are looked up within this menu only.
    ''' </summary>
    Private MENU_TYPE As Integer
    Private MENU_NAME As String = ""
    ''' <summary>
    ''' Saved as billmaster.mnuactransid of each new challan.
    ''' </summary>
    Private MENU_AC_ID As Integer
    ''' <summary>
    ''' Preselected as the mill by PrepareNewChallan.
    ''' </summary>
    Private REF_ACCOUNT As Integer
    ''' <summary>
    ''' Only the value 1 prints the challan right after a successful save.
    ''' </summary>
    Private PRINT_AT_ONCE As Integer
    ''' <summary>TrnasID of the challan shown; 0 while a new one is entered.</summary>
    Private BILL_ID As Integer

    ''' <summary>
    ''' Enter with a positive number loads that challan; for a new challan the box stays blank until
    ''' the save reloads it.
    ''' </summary>
    Friend WithEvents txt_VucherNo As New TextBox With {.Location = New Point(90, 8), .Width = 80}
    Friend WithEvents txt_challan As New TextBox With {.Location = New Point(260, 8), .Width = 110}
    Friend WithEvents dtp_Date As New DateTimePicker With {.Location = New Point(430, 8), .Width = 110, .Format = DateTimePickerFormat.Custom, .CustomFormat = "dd/MM/yyyy"}
    Friend WithEvents cmb_mill As New ComboBox With {.Location = New Point(90, 36), .Width = 280, .DropDownStyle = ComboBoxStyle.DropDownList}
    Friend WithEvents txt_remarks As New TextBox With {.Location = New Point(430, 36), .Width = 260}
    Friend WithEvents grd_takas As New DataGridView With {.Location = New Point(8, 66), .Size = New Size(760, 330), .Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Bottom, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .RowHeadersVisible = False}
    Friend WithEvents lbl_totals As New Label With {.Location = New Point(8, 404), .AutoSize = True, .Anchor = AnchorStyles.Bottom Or AnchorStyles.Left}
    Friend WithEvents btn_New As New Button With {.Text = "&New", .Location = New Point(530, 400), .Anchor = AnchorStyles.Bottom Or AnchorStyles.Right}
    Friend WithEvents btn_Save As New Button With {.Text = "&Save", .Location = New Point(610, 400), .Anchor = AnchorStyles.Bottom Or AnchorStyles.Right}
    Friend WithEvents btn_Close As New Button With {.Text = "&Close", .Location = New Point(690, 400), .Anchor = AnchorStyles.Bottom Or AnchorStyles.Right}

    Public Sub New(ByVal ParentFrm As Form, ByVal DataBaseName As String, ByVal CompanyID As Integer, ByVal AcYear As String, ByVal UserID As Integer, ByVal EPTID As Integer)
        Me.Name = "milloutfrm"
        Me.ClientSize = New Size(776, 432)
        Me.KeyPreview = True
        ' Each pair is a caption and an "x,y" position, split and parsed into a Point; for example
        ' "190,11" puts Challan at x 190, y 11.
        For Each lb As String() In New String()() {New String() {"Voucher", "8,11"}, New String() {"Challan", "190,11"}, New String() {"Date", "390,11"}, New String() {"Mill", "8,39"}, New String() {"Remarks", "380,39"}}
            Dim p() As String = lb(1).Split(","c)
            Me.Controls.Add(New Label With {.Text = lb(0), .AutoSize = True, .Location = New Point(CInt(p(0)), CInt(p(1)))})
        Next
        Me.Controls.AddRange(New Control() {txt_VucherNo, txt_challan, dtp_Date, cmb_mill, txt_remarks, grd_takas, lbl_totals, btn_New, btn_Save, btn_Close})
        PARENT_FRM = ParentFrm
        COMPANY_ID = CompanyID
        USER_ID = UserID
        EPT_ID = EPTID
        _COMN = New comfunc
        _DSERIAL = Global.sysmanage.DriveInformation.GetDriveSerialNumber("C"c)
        Services = New RaldaDor.Services.Fetch(DataBaseName)
        ' A failed open is only reported here; CONN stays unopened, and ShowMeNow then disposes
        ' the form instead of showing it.
        Try
            CONN = New MySqlConnection(Services.GetConnectionString)
            CONN.Open()
        Catch ex As Exception
            MessageBox.Show("[Connection Open]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the window as an MDI child for the menu: its type, book account, reference account
    ''' (the mill offered first) and print-at-once flag. The menu row's taka-wise flag and kind
    ''' (pTakawise, pMType) come along too; this window always sends taka by taka.
    ''' </summary>
    Public Sub ShowMeNow(ByVal MenuName As String, ByVal MenuAcID As Integer, ByVal MenuType As Integer, ByVal MenuAcName As String, ByVal pTakawise As Integer, ByVal pRefAccountID As Integer, ByVal pMType As Integer, ByVal pPrintAtOnce As Integer)
        MENU_NAME = MenuName : MENU_AC_ID = MenuAcID : MENU_TYPE = MenuType
        REF_ACCOUNT = pRefAccountID : PRINT_AT_ONCE = pPrintAtOnce
        ' With no open connection, no lookup or save could run, so the form is disposed and never
        ' shown.
        If CONN Is Nothing OrElse CONN.State <> ConnectionState.Open Then
            Me.Dispose()
            Exit Sub
        End If
        Me.MdiParent = PARENT_FRM
        cmb_mill.DisplayMember = "acname"
        cmb_mill.ValueMember = "trnasid"
        ' The mills are the company's creditor accounts; the trnasid value is what SaveChallan
        ' reads as the mill id and what LoadChallan sets back from billmaster.actrnasid.
        cmb_mill.DataSource = _COMN.GetSearchLookUpAccountData(RaldaDor.Services.ACCOUNTTRTYPES.CREDITORS, COMPANY_ID, CONN, True)
        ' Runs before Show so the window opens with the pending takas already listed.
        PrepareNewChallan()
        MyBase.Show()
    End Sub

    ''' <summary>Clears the header, offers the reference account as mill and lists the takas still to go out.</summary>
    Friend Sub PrepareNewChallan()
        ' 0 marks the form as holding an unsaved challan.
        BILL_ID = 0
        Me.Text = "New Mill Outward of " & MENU_NAME
        txt_VucherNo.Text = "" : txt_challan.Text = "" : txt_remarks.Text = ""
        dtp_Date.Value = Now.Date
        cmb_mill.SelectedValue = REF_ACCOUNT
        Dim dt As New DataTable
        ' A purchased taka is listed only while no GOUT row points back at its uid through
        ' contakarow, so takas on a saved challan drop out of the next list; takas with an empty
        ' uid are left out because nothing could link to them. Ordering by bill date, bill and
        ' taka row keeps each purchase's takas together.
        Using cmd As New MySqlCommand("select t.uid, b.bill as purchase, ifnull(a.acname,'') as weaver, ifnull(i.itemname,'') as item, t.qty, t.rate, " &
                                      "b.trnasid as pur_bill_id, b.voucherno as pur_voucher, b.actrnasid as party_id, t.itemcode " &
                                      "from takas t inner join billmaster b on (b.trnasid=t.billid) " &
                                      "left join accountmaster a on (a.trnasid=b.actrnasid) left join itemmaster i on (i.trnasid=t.itemcode) " &
                                      "where (t.trtype='gpur') and (b.coid=@coid) and (t.uid<>'') " &
                                      "and not exists (select 1 from takas o where (o.trtype='GOUT') and (o.contakarow=t.uid)) " &
                                      "order by b.billdate, b.trnasid, t.trnasid;", CONN)
            cmd.Parameters.AddWithValue("@coid", COMPANY_ID)
            Using da As New MySqlDataAdapter(cmd)
                da.Fill(dt)
            End Using
        End Using
        ' False leaves every box unticked and only the tick column editable.
        ShowTakas(dt, False)
    End Sub

    Private Sub ShowTakas(ByVal dt As DataTable, ByVal pSaved As Boolean)
        ' Both callers pass a freshly filled table, so the column is never added twice;
        ' DefaultValue only covers rows added later, hence the loop sets the existing rows.
        dt.Columns.Add("sel", GetType(Boolean)).DefaultValue = pSaved
        For Each r As DataRow In dt.Rows
            r("sel") = pSaved
        Next
        ' Moves the tick column to the first grid position.
        dt.Columns("sel").SetOrdinal(0)
        grd_takas.DataSource = dt
        ' These columns are hidden but kept, because SaveChallan reads them from the checked rows.
        For Each c As String In New String() {"pur_bill_id", "pur_voucher", "party_id", "itemcode"}
            grd_takas.Columns(c).Visible = False
        Next
        For Each c As DataGridViewColumn In grd_takas.Columns
            ' A saved challan is entirely read-only; a new one allows editing only the tick
            ' column.
            c.ReadOnly = pSaved OrElse c.Name <> "sel"
        Next
        ' A loaded challan cannot be saved again; New returns to entry mode.
        btn_Save.Enabled = Not pSaved
        ShowTotals()
    End Sub

    ''' <summary>The checked takas of the list, the row being ticked included.</summary>
    Private Function SelectedTakas() As DataRow()
        ' Pushes a pending grid edit into its DataRow, so the Select below sees the box just
        ' ticked.
        Me.BindingContext(grd_takas.DataSource).EndCurrentEdit()
        Return CType(grd_takas.DataSource, DataTable).Select("sel=true")
    End Function

    Private Sub ShowTotals()
        Dim rows() As DataRow = SelectedTakas()
        ' For example, two checked takas of 50.5 and 49.25 meters show "Takas: 2   Meters: 99.75".
        lbl_totals.Text = "Takas: " & rows.Length & "   Meters: " & Format(rows.Sum(Function(r) CDbl(r("qty"))), "0.00")
    End Sub

    ''' <summary>
    ''' Saves the checked takas as a new challan to the chosen mill and shows it; returns its
    ''' TrnasID, or 0 when nothing was saved (no mill, no taka, or a database error).
    ''' </summary>
    Friend Function SaveChallan() As Integer
        grd_takas.EndEdit()
        Dim takas() As DataRow = SelectedTakas()
        ' A mill id of 0 stops the save before any voucher number is reserved.
        Dim millID As Integer = CInt(Val(cmb_mill.SelectedValue))
        If millID = 0 Then
            MessageBox.Show("Select the mill the takas go to.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return 0
        ElseIf takas.Length = 0 Then
            MessageBox.Show("Select the takas to send to the mill.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return 0
        End If
        Dim billID As Integer = 0
        Dim reservation As Integer = 0
        ' The date goes to MySQL as a yyyy/MM/dd string, also used for btrans.billdt.
        Dim billDate As String = dtp_Date.Value.ToString("yyyy/MM/dd")
        Dim trn As MySqlTransaction = Nothing
        ' The service answers "voucher;challan;reservation id".
        Dim parts() As String = Services.GenerateVoucherNumber(RaldaDor.Services.VoucherFor.Bill, _DSERIAL, MENU_TYPE, COMPANY_ID, CONN, 0).Split(";"c)
        Try
            reservation = CInt(Val(parts(2)))
            ' A typed challan number wins; a blank box takes the generated one.
            Dim challan As String = IIf(txt_challan.Text.Trim.Length = 0, parts(1), txt_challan.Text.Trim).ToString
            billID = CInt(_COMN.GetMaxNo("billmaster", "trnasid", CONN))
            ' New taka rows get ids takaID, takaID+1 and so on, one per checked taka.
            Dim takaID As Integer = CInt(_COMN.GetMaxNo("takas", "trnasid", CONN))
            Dim partyGroup As Integer = Services.GetAccountPartyGroupID(millID, CONN)
            ' Each taka's value is qty times rate rounded to 2 places, e.g. 48.75 m at 12.4 gives
            ' 604.50; header and line amounts sum these rounded values, so the header total equals
            ' the sum of the lines.
            Dim amount As Func(Of DataRow, Double) = Function(r) Math.Round(CDbl(r("qty")) * CDbl(r("rate")), 2, MidpointRounding.AwayFromZero)
            ' The transaction starts after the lookups, so header, lines and takas commit or roll
            ' back together.
            trn = CONN.BeginTransaction
            ' bill and challn both get the challan, netamount and gamt both the total, billdate
            ' and chdt both the date.
            Using cmd As New MySqlCommand("insert into billmaster (trnasid,voucherno,coid,menutype,mnuactransid,actrnasid,bill,challn,billdate,netamount,userid,createdon,eptid,gamt,tot_pcs,tot_qty,chdt,gcode,billno,remarks) " &
                                          "values (@id,@vh,@coid,@mt,@book,@mill,@ch,@ch,@dt,@net,@user,@now,@ept,@net,@pcs,@qty,@dt,@gcode,@billno,@rem);", CONN, trn)
                cmd.Parameters.AddWithValue("@id", billID)
                cmd.Parameters.AddWithValue("@vh", CInt(Val(parts(0))))
                cmd.Parameters.AddWithValue("@coid", COMPANY_ID)
                cmd.Parameters.AddWithValue("@mt", MENU_TYPE)
                cmd.Parameters.AddWithValue("@book", MENU_AC_ID)
                cmd.Parameters.AddWithValue("@mill", millID)
                cmd.Parameters.AddWithValue("@ch", challan)
                cmd.Parameters.AddWithValue("@dt", billDate)
                cmd.Parameters.AddWithValue("@net", takas.Sum(amount))
                cmd.Parameters.AddWithValue("@user", USER_ID)
                cmd.Parameters.AddWithValue("@now", Now.ToString("yyyy/MM/dd"))
                cmd.Parameters.AddWithValue("@ept", EPT_ID)
                cmd.Parameters.AddWithValue("@pcs", takas.Length)
                cmd.Parameters.AddWithValue("@qty", takas.Sum(Function(r) CDbl(r("qty"))))
                cmd.Parameters.AddWithValue("@gcode", partyGroup)
                ' billno keeps only the challan's digits: "MC-0042/A" gives "00042", stored as 42;
                ' a challan with no digits gives "0", stored as 0.
                cmd.Parameters.AddWithValue("@billno", CLng("0" & New String(challan.Where(AddressOf Char.IsDigit).ToArray)))
                cmd.Parameters.AddWithValue("@rem", txt_remarks.Text.Trim)
                cmd.ExecuteNonQuery()
            End Using
            Dim srno As Integer = 0
            ' One btrans line per purchase bill and item: three takas from bill 15 item 7 and one
            ' from bill 15 item 9 give two lines, numbered in the order the groups first appear
            ' among the checked rows.
            For Each line In takas.GroupBy(Function(r) r("pur_bill_id").ToString & "|" & r("itemcode").ToString)
                srno += 1
                Dim f As DataRow = line.First
                Using cmd As New MySqlCommand("insert into btrans (trnasid,billtransid,pur_bill_id,srno,desc1,dpcs,dqty,pcs,qty,spcs,sqty,rate,acitemrate,amount,itemcode,companyid,billdt,party,menu_type,per,party_id,taka,pur_voucher) " &
                                              "values (@id,@bill,@pur,@srno,@item,@pcs,@qty,@pcs,@qty,@pcs,@qty,@rate,@rate,@amt,@code,@coid,@dt,@party,@mt,'M',@partyid,@pcs,@purvh);", CONN, trn)
                    cmd.Parameters.AddWithValue("@id", Format(billID, "000000000000") & "." & Format(srno, "000"))
                    cmd.Parameters.AddWithValue("@bill", billID)
                    cmd.Parameters.AddWithValue("@pur", f("pur_bill_id"))
                    cmd.Parameters.AddWithValue("@srno", srno)
                    cmd.Parameters.AddWithValue("@item", f("item"))
                    ' The taka count fills pcs, dpcs, spcs and taka alike.
                    cmd.Parameters.AddWithValue("@pcs", line.Count)
                    cmd.Parameters.AddWithValue("@qty", line.Sum(Function(r) CDbl(r("qty"))))
                    ' Rate is taken from the group's first taka, while the amount is the sum of
                    ' per-taka amounts, not this rate times the quantity.
                    cmd.Parameters.AddWithValue("@rate", f("rate"))
                    cmd.Parameters.AddWithValue("@amt", line.Sum(amount))
                    cmd.Parameters.AddWithValue("@code", f("itemcode"))
                    cmd.Parameters.AddWithValue("@coid", COMPANY_ID)
                    cmd.Parameters.AddWithValue("@dt", billDate)
                    cmd.Parameters.AddWithValue("@party", f("weaver"))
                    cmd.Parameters.AddWithValue("@mt", MENU_TYPE)
                    cmd.Parameters.AddWithValue("@partyid", f("party_id"))
                    cmd.Parameters.AddWithValue("@purvh", f("pur_voucher"))
                    cmd.ExecuteNonQuery()
                End Using
            Next
            For n As Integer = 0 To takas.Length - 1
                Dim r As DataRow = takas(n)
                ' Taka rows pad the bill id to 15 digits: the third taka of bill 873 is
                ' "000000000000873.003", used as both takarow and uid.
                Dim row As String = Format(billID, "000000000000000") & "." & Format(n + 1, "000")
                Using cmd As New MySqlCommand("insert into takas (trnasid,trtype,takarow,ubillid,uid,contakarow,taka,itemcode,billid,dpcs,dqty,spcs,sqty,pcs,qty,rate,amount,pchaln) " &
                                              "values (@id,'GOUT',@row,@pur,@row,@src,1,@code,@bill,1,@qty,1,@qty,1,@qty,@rate,@amt,@ch);", CONN, trn)
                    cmd.Parameters.AddWithValue("@id", takaID + n)
                    cmd.Parameters.AddWithValue("@row", row)
                    cmd.Parameters.AddWithValue("@pur", r("pur_bill_id"))
                    cmd.Parameters.AddWithValue("@src", r("uid"))
                    cmd.Parameters.AddWithValue("@code", r("itemcode"))
                    cmd.Parameters.AddWithValue("@bill", billID)
                    cmd.Parameters.AddWithValue("@qty", r("qty"))
                    cmd.Parameters.AddWithValue("@rate", r("rate"))
                    cmd.Parameters.AddWithValue("@amt", amount(r))
                    cmd.Parameters.AddWithValue("@ch", challan)
                    cmd.ExecuteNonQuery()
                End Using
            Next
            trn.Commit()
        Catch ex As Exception
            ' Nothing written is kept, and billID 0 tells the caller the save failed.
            If trn IsNot Nothing Then trn.Rollback()
            billID = 0
            MessageBox.Show("[SaveChallan]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs on success and failure alike; reservation is still 0 if the answer could not be
            ' read.
            Services.ReleaseVoucherReservation(reservation, _DSERIAL, CONN)
            Services.ReleaseEditModeReserveations(reservation, _DSERIAL, MENU_TYPE, CONN)
        End Try
        If billID > 0 Then
            _COMN.WriteActionLog(Me.MdiParent, COMPANY_ID, USER_ID, billID, MENU_TYPE, Enumerations.LogActions.Add, CONN, "Mill outward challan")
            ' Reloading by voucher number shows the saved challan read-only, which also disables
            ' Save.
            LoadChallan(CInt(Val(parts(0))))
            If PRINT_AT_ONCE = 1 Then PrintChallan(billID)
        End If
        Return billID
    End Function

    ''' <summary>Shows the saved challan of this menu with that voucher number; False when there is none.</summary>
    Friend Function LoadChallan(ByVal VoucherNo As Integer) As Boolean
        Dim hdr As New DataTable
        ' LoadChallan uses the first matching header row.
        Using da As New MySqlDataAdapter("select trnasid,voucherno,challn,billdate,actrnasid,remarks from billmaster where (coid=@coid) and (menutype=@mt) and (voucherno=@vh);", CONN)
            da.SelectCommand.Parameters.AddWithValue("@coid", COMPANY_ID)
            da.SelectCommand.Parameters.AddWithValue("@mt", MENU_TYPE)
            da.SelectCommand.Parameters.AddWithValue("@vh", VoucherNo)
            da.Fill(hdr)
        End Using
        If hdr.Rows.Count = 0 Then Return False
        Dim h As DataRow = hdr.Rows(0)
        BILL_ID = CInt(h("trnasid"))
        txt_VucherNo.Text = h("voucherno").ToString
        txt_challan.Text = h("challn").ToString
        dtp_Date.Value = CDate(h("billdate"))
        cmb_mill.SelectedValue = CInt(h("actrnasid"))
        txt_remarks.Text = h("remarks").ToString
        Me.Text = "Mill Outward Challan " & txt_challan.Text & " [Voucher " & txt_VucherNo.Text & "]"
        Dim dt As New DataTable
        ' The saved takas come back under the same column names as the pending list (contakarow as
        ' uid, ubillid as pur_bill_id), so ShowTakas handles both; the left joins keep a taka even
        ' when its purchase bill or names are not found.
        Using da As New MySqlDataAdapter("select t.contakarow as uid, b.bill as purchase, ifnull(a.acname,'') as weaver, ifnull(i.itemname,'') as item, t.qty, t.rate, " &
                                         "t.ubillid as pur_bill_id, b.voucherno as pur_voucher, b.actrnasid as party_id, t.itemcode " &
                                         "from takas t left join billmaster b on (b.trnasid=t.ubillid) left join accountmaster a on (a.trnasid=b.actrnasid) " &
                                         "left join itemmaster i on (i.trnasid=t.itemcode) where (t.trtype='GOUT') and (t.billid=@bill) order by t.trnasid;", CONN)
            da.SelectCommand.Parameters.AddWithValue("@bill", BILL_ID)
            da.Fill(dt)
        End Using
        ' True ticks every row and locks the grid.
        ShowTakas(dt, True)
        Return True
    End Function

    Private Sub PrintChallan(ByVal challanID As Integer)
        ' Prints straight to the printer, one copy, with no preview, for this challan's
        ' transaction id.
        Dim prn As New frmPreview(Services.GetDBPrefix) With {.PrintPreview = False, .Copies = 1, .CompanyID = COMPANY_ID, .PrinterName = "", .ReportLayout = "", .NetAmount = 0, .TransactionID = challanID, .ChallanNumbers = " "}
        If Not prn.Print(Me.MdiParent, Enumerations.PRINTMODEL.MILLCHALLAN, -1, CONN, Nothing, "", 0, 0, 0, False, "btrans", False) Then Exit Sub
    End Sub

    Private Sub grd_takas_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As EventArgs) Handles grd_takas.CurrentCellDirtyStateChanged
        ' Commits a checkbox click at once; otherwise CellValueChanged fires only when the cell
        ' loses focus, and the totals would lag one click behind.
        If grd_takas.IsCurrentCellDirty Then grd_takas.CommitEdit(DataGridViewDataErrorContexts.Commit)
    End Sub

    Private Sub grd_takas_CellValueChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles grd_takas.CellValueChanged
        ShowTotals()
    End Sub

    Private Sub txt_VucherNo_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_VucherNo.KeyDown
        ' Text with no positive number is ignored without a message; a positive number not found
        ' for this menu shows the notice.
        If e.KeyCode = Keys.Enter AndAlso Val(txt_VucherNo.Text) > 0 AndAlso Not LoadChallan(CInt(Val(txt_VucherNo.Text))) Then
            MessageBox.Show("No mill outward challan has voucher " & txt_VucherNo.Text & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub btn_Save_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Save.Click
        SaveChallan()
    End Sub

    Private Sub btn_New_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_New.Click
        PrepareNewChallan()
    End Sub

    Private Sub btn_Close_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

    ''' <summary>Ctrl+S saves, F9 closes, as in the other entry windows.</summary>
    Private Sub milloutfrm_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        ' KeyPreview on the form routes keys here first; Ctrl+S acts only while Save is enabled,
        ' so a loaded challan cannot be saved from the keyboard either.
        If e.Control AndAlso e.KeyCode = Keys.S AndAlso btn_Save.Enabled Then
            btn_Save.PerformClick()
        ElseIf Not e.Control AndAlso e.KeyCode = Keys.F9 Then
            btn_Close.PerformClick()
        End If
    End Sub

    Private Sub milloutfrm_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        ' Disposing the shared connection closes it when the window closes.
        If CONN IsNot Nothing Then CONN.Dispose()
    End Sub
End Class
