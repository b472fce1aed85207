' Supports the LOT details panel and the static Add/Less line of the taka inward form.
' LoadLOTInward fills flx_lotd with the bill rows tied to one outward bill, and keeps each row's
' EPT id, voucher and menu type in grid columns. A double-click or Ctrl+Enter on a row passes
' those values to LoadInwardchaln, which opens that challan in the mill inward form. UpdateLOT
' relies on txt_lotd_challn.Tag holding the challan's transaction id and txt_lotd_lot.Tag holding
' its current lot number, then writes the new lot to billmaster, btrans and takas in that order.
' LoadStaticAL adds the configured default Add/Less description to flx_AddLess unless FindAL
' already finds it, then recalculates the net amount.
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Common
Imports Infragistics.Win.UltraWinGrid
Imports System.Data
Imports GARRETRA.Validator
Imports C1.Win.C1TrueDBGrid
Imports MySql.Data.MySqlClient
Imports GARRETRA.Printing
Imports GARRETRA.Options

Partial Public Class frmTakaInward
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each field holds a grid column index, so cells are addressed by name rather than by a raw
    ''' column number.
    ''' </summary>
    Public Structure AddLessCols
        Dim SrNo As Integer
        Dim Description As Integer
        Dim PostInAC As Integer
        Dim RateAmount As Integer
        Dim OnAmount As Integer
        Dim ALAmount As Integer
        Dim Remarks As Integer
        Dim OutPut As Integer
        Dim TransID As Integer
        Dim ACTransID As Integer
        Dim Expression As Integer
        Dim Behavior As Integer
        Dim CalWithBill As Integer
        Dim Kind As Integer
        Dim SourceVal As Integer
        Dim recpay_id As Integer
    End Structure
    Public Structure flxLOT
        Dim SrNo As Integer
        Dim SEL As Integer
        Dim LOT As Integer
        Dim Voucher As Integer
        Dim Challan As Integer
        Dim chDate As Integer
        Dim Quality As Integer
        Dim Mill As Integer
        Dim outbillid As Integer
        Dim TAKAROW As Integer
    End Structure
    ''' <summary>
    ''' The inwCol instance of this structure supplies the column indexes of flx_lotd that
    ''' LoadLOTInward writes and LoadInwardchaln reads back.
    ''' </summary>
    Private Structure inwCols
        Dim srno As Integer
        Dim vhno As Integer
        Dim bno As Integer
        Dim bdt As Integer
        Dim pcs As Integer
        Dim qty As Integer
        Dim shrt As Integer
        Dim shrt_perc As Integer
        Dim rate As Integer
        Dim amt As Integer
        Dim eptid As Integer
        Dim menutype As Integer
    End Structure

    ''' <summary>
    ''' Values start at 1, so a variable of this type left at its default of zero matches no member.
    ''' </summary>
    Private Enum EumRefresh As Integer
        All = 1
        EntryType = 2
        ItemList = 3
        Broker = 4
        Transporter = 5
        Haste = 6
        Checker = 7
        Godown = 8
    End Enum
    ''' <summary>
    ''' Rebuilds flx_lotd from the database for the outward bill id passed in, one grid row per
    ''' matching btrans record.
    ''' </summary>
    Private Sub LoadLOTInward(ByVal poutid As Integer)
        Dim DTOutward As New DataTable
        Dim MySQL As String = ""
        Dim RCNT As Integer = 0
        Try
            Me.Cursor = Cursors.WaitCursor

            ' btrans rows are joined to their bill through BILLTRANSID = TrnasID, kept only when
            ' OUT_BILL_ID equals poutid, and sorted by voucher number and then bill date.
            MySQL = "SELECT `billmaster`.VoucherNo as VHNO,`billmaster`.Bill AS BNO, `billmaster`.BillDate AS BDT,btrans.PCS AS PCS,btrans.QTY AS QTY, btrans.SHORT AS SHRT,btrans.SHRT_PER AS SHRT_PRC,btrans.RATE AS RATE, btrans.AMOUNT AS AMT,`billmaster`.EPTID AS EPT,`billmaster`.MenuType AS MNUTYPE FROM btrans INNER JOIN `billmaster` ON (btrans.BILLTRANSID = `billmaster`.TrnasID) WHERE (btrans.OUT_BILL_ID = " & poutid & ") ORDER BY VHNO,BDT;"
            Using Adp As New MySqlDataAdapter(MySQL, conn)
                Adp.Fill(DTOutward)
            End Using
            With flx_lotd
                .Redraw = False
                ' Cutting the grid back to its header row clears stale rows, even when the query
                ' returns nothing.
                .Rows.Count = 1
                If DTOutward.Rows.Count > 0 Then
                    ' Row 0 is the header, so 3 records give Rows.Count 4, and RCNT fills rows 1
                    ' to 3.
                    .Rows.Count = DTOutward.Rows.Count + 1
                    For Each DRW As DataRow In DTOutward.Rows
                        RCNT = RCNT + 1
                        ' The serial is padded to three digits, so 7 shows as "007".
                        .Item(RCNT, inwCol.srno) = RCNT.ToString("000")
                        .Item(RCNT, inwCol.vhno) = DRW.Item("VHNO")
                        .Item(RCNT, inwCol.bno) = DRW.Item("BNO")
                        ' Keeps the first 10 characters of the date's text form, which drops any
                        ' time part that follows.
                        .Item(RCNT, inwCol.bdt) = Mid(DRW.Item("BDT"), 1, 10)
                        .Item(RCNT, inwCol.pcs) = DRW.Item("PCS")
                        ' Val reads the leading number and gives 0 for text that has none; the
                        ' result is shown with two decimals, so 12.5 becomes "12.50".
                        .Item(RCNT, inwCol.qty) = Val(DRW.Item("QTY")).ToString("0.00")
                        .Item(RCNT, inwCol.shrt) = Val(DRW.Item("SHRT")).ToString("0.00")
                        .Item(RCNT, inwCol.shrt_perc) = Val(DRW.Item("SHRT_PRC")).ToString("0.00")
                        .Item(RCNT, inwCol.rate) = Val(DRW.Item("RATE")).ToString("0.00")
                        .Item(RCNT, inwCol.amt) = Val(DRW.Item("AMT")).ToString("0.00")
                        ' EPT and menu type are stored so that LoadInwardchaln can open the right
                        ' challan later.
                        .Item(RCNT, inwCol.eptid) = DRW.Item("EPT")
                        .Item(RCNT, inwCol.menutype) = DRW.Item("MNUTYPE")
                    Next
                End If
                .Redraw = True
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "LoadLOTInward")
        Finally
            DTOutward.Dispose()
            ' Redraw is turned back on here as well, so an exception raised mid-fill does not
            ' leave the grid frozen.
            flx_lotd.Redraw = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    Private Sub txt_lotd_lot_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Enter is turned into Tab, which moves focus to the next control.
        If Asc(e.KeyChar) = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub txt_lotd_lot_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' OK is enabled only while the lot box holds something other than spaces.
        btn_lotd_ok.Enabled = txt_lotd_lot.Text.Trim.Length > 0
    End Sub
    ''' <summary>
    ''' Returns True when the lot number is saved or is unchanged. Returns False when validation
    ''' fails, when any update query fails, or when an exception occurs.
    ''' </summary>
    Private Function UpdateLOT() As Boolean
        Dim VALUE As Boolean = False
        Dim QRY As String = ""
        Try
            ' A blank or zero challan tag means no challan was chosen.
            If Val(Val(txt_lotd_challn.Tag)) = 0 Then
                MessageBox.Show("Invalid Challan.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txt_lotd_challn.SelectAll()
                txt_lotd_challn.Focus()
            ElseIf Services.SearchLOTNo(CInt(Val(txt_Account.Tag)), txt_lotd_lot.Text, CInt(Val(txt_lotd_challn.Tag)), _CompanyID, conn, True) Then
                MessageBox.Show("Referred LOT Number " & txt_lotd_lot.Text & ", already exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txt_lotd_lot.SelectAll()
                txt_lotd_lot.Focus()
            ElseIf txt_lotd_lot.Text.ToUpper = txt_lotd_lot.Tag.ToUpper Then
                VALUE = True
            Else
                ' The text is escaped before it goes into the SQL. Each of the three updates runs
                ' only after the one before it returns True, and VALUE becomes True only after all
                ' three succeed.
                QRY = "UPDATE billmaster SET lotno='" & MySqlHelper.EscapeString(txt_lotd_lot.Text) & "' WHERE (TrnasID=" & Val(txt_lotd_challn.Tag) & ");"
                If Services.ExecuteQuery(QRY, True, conn) Then
                    QRY = "UPDATE btrans SET lotno='" & MySqlHelper.EscapeString(txt_lotd_lot.Text) & "' WHERE (BILLTRANSID=" & Val(txt_lotd_challn.Tag) & ");"
                    If Services.ExecuteQuery(QRY, True, conn) Then
                        QRY = "UPDATE takas SET lotno='" & MySqlHelper.EscapeString(txt_lotd_lot.Text) & "' WHERE (billid=" & Val(txt_lotd_challn.Tag) & ");"
                        If Services.ExecuteQuery(QRY, True, conn) Then
                            VALUE = True
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            VALUE = False
            Exceptions(ex.Message, "UpdateLOT")
        End Try
        Return VALUE
    End Function
    Private Sub btn_lotd_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' After a successful save, the panel goes back to its compact entry layout with the grid
        ' disabled. Focus returns to the challan box for the next entry.
        If UpdateLOT() Then
            MessageBox.Show("LOT Number has been updated.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            btn_lotd_ok.Visible = True
            txt_lotd_lot.ReadOnly = False
            txt_lotd_lot.BackColor = Color.White
            gp_lotd.Height = 102
            gp_lotd.Text = "Add/Show LOT Details"
            flx_lotd.Enabled = False
            txt_lotd_lot.Clear()
            txt_lotd_weaver.Clear()
            txt_lotd_outpcs.Text = "0"
            txt_lotd_outmtrs.Text = "0.00"
            txt_lotd_challn.Focus()
            txt_lotd_challn.SelectAll()
        End If
    End Sub
    ''' <summary>
    ''' Opens the challan behind grid row prow in the mill inward form, passing the current lot text
    ''' so that form can locate it.
    ''' </summary>
    Private Sub LoadInwardchaln(ByVal prow As Integer)
        Try
            ' Row 0 is the header, so only data rows are accepted.
            If prow > 0 Then
                Me.Cursor = Cursors.WaitCursor
                ' These cells hold the values LoadLOTInward wrote from the EPT, VHNO and MNUTYPE
                ' columns; their display text is converted to Integer here.
                Dim EPTID As Integer = flx_lotd.GetDataDisplay(prow, inwCol.eptid)
                Dim VHNO As Integer = flx_lotd.GetDataDisplay(prow, inwCol.vhno)
                Dim MnuType As Integer = flx_lotd.GetDataDisplay(prow, inwCol.menutype)
                Dim millbase = New millin.millinfrm(MdiParent, Services.GetConnectedDatabaseName, _CompanyID, _AcYear, _UserID, EPTID)
                millbase.SetLOTLocator = Me.txt_lotd_lot.Text
                millbase.EditMeNow(MnuType, VHNO)
                Me.Cursor = Cursors.Default
            Else
                MessageBox.Show("Invalid Data selection.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "LoadInwardchaln")
        Finally
            ' The cursor is reset here too, so an error while opening the form does not leave the
            ' wait cursor showing.
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    Private Sub flx_lotd_DoubleClick(sender As Object, e As EventArgs)
        LoadInwardchaln(flx_lotd.Row)
    End Sub
    Private Sub flx_lotd_KeyDown(sender As Object, e As KeyEventArgs)
        If e.Control = True And e.KeyCode = Keys.Enter Then
            LoadInwardchaln(flx_lotd.Row)
        End If
    End Sub
    Private Sub flx_lotd_KeyPress(sender As Object, e As KeyPressEventArgs)
        ' Plain Enter in the grid sends focus back to the challan box. Opening a challan needs
        ' Ctrl+Enter or a double-click.
        If Asc(e.KeyChar) = Keys.Enter Then
            txt_lotd_challn.Focus()
            txt_lotd_challn.SelectAll()
        End If
    End Sub
    ''' <summary>
    ''' Returns the result of CalculateNETAmount when the static line is inserted. Returns False
    ''' when no description is configured, when it is already present, or when the user declines.
    ''' </summary>
    Private Function LoadStaticAL() As Boolean
        Dim VALUE As Boolean = False
        Dim STATICAL As String = ""
        Try
            Using READPREF = New GARRETRA.Options.GetOption(_CompanyID, _AcYear, conn, "defaultsas")
                ' The configured description is trimmed and upper-cased; if the result is empty,
                ' no line is added.
                STATICAL = READPREF.TR_MIN_DEF_AL_DESC.Trim.ToUpper
                If STATICAL.Length > 0 Then
                    Dim FRW As Integer = 0
                    If Not FindAL(STATICAL) Then
                        ' When data rows exist, the confirmed description goes into the current
                        ' row when it is blank, else into a new row. An empty grid gets a new row
                        ' without asking.
                        If flx_AddLess.Rows.Count > 1 Then
                            ' Answering No leaves the grid unchanged.
                            If MessageBox.Show("Do you want to add static Add/Less Description [" & STATICAL & "]?", My.Application.Info.Title & " - Confirm addition of Static AL", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                                ' If the current row is 3 and its description is blank, row 3 is
                                ' reused; otherwise Rows.Add appends a row and its index is used.
                                FRW = If(flx_AddLess.GetDataDisplay(flx_AddLess.Row, flxALCols.Description).Trim = "", flx_AddLess.Row, flx_AddLess.Rows.Add.Index)
                                ' recpay_id is set to 0 before SearchAddLessDescription fills the
                                ' rest of the row.
                                flx_AddLess.Item(FRW, flxALCols.recpay_id) = 0
                                SearchAddLessDescription(STATICAL, FRW, True)
                                VALUE = CalculateNETAmount(False)
                                flx_AddLess.Focus()
                                ' The cursor is left on the rate/amount column so the user can
                                ' type the value next.
                                flx_AddLess.Col = flxALCols.RateAmount
                            End If
                        Else
                            FRW = flx_AddLess.Rows.Add.Index
                            flx_AddLess.Item(FRW, flxALCols.recpay_id) = 0
                            SearchAddLessDescription(STATICAL, FRW, True)
                            VALUE = CalculateNETAmount(False)
                            flx_AddLess.Focus()
                            flx_AddLess.Col = flxALCols.RateAmount
                        End If
                    End If
                End If
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "LoadStaticAL")
        End Try
        Return VALUE
    End Function
    Private Function FindAL(pALDESC As String) As Boolean
        Dim FRow As Integer = -1
        Dim VALUE As Boolean = False
        Try
            With flx_AddLess
                ' Searches the Description column from row 1 for a whole-cell match that ignores
                ' case. A missing text gives -1, so only a result above 0 counts as found.
                FRow = .FindRow(pALDESC, 1, flxALCols.Description, False, True, False)
                VALUE = FRow > 0
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "FindAL")
        End Try
        Return VALUE
    End Function

    Private Sub txtmsk_Date_MaskInputRejected(sender As Object, e As MaskInputRejectedEventArgs) Handles txtmsk_Date.MaskInputRejected

    End Sub
    Private Sub flx_taka_Entry_Click(sender As System.Object, e As System.EventArgs) Handles flx_taka_Entry.Click

    End Sub
    Private Sub txt_lotd_challn_TextChanged(sender As Object, e As EventArgs)

    End Sub
End Class
