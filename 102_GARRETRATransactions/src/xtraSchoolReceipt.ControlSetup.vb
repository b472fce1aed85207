' Prepares the student fee receipt form: it resets the input fields, fills the class, bank and
' print-layout lists, and builds the column layouts of the student list, previous-fees and
' fee-entry grids. SetCtrl runs the setup in a fixed order. Each column index map is filled before
' the grid that uses it. FLX_ENTRY and FLX_PRE_FEES are built before SetTotalGrid copies their
' columns into the total grids. The student grid's fixed widths are set before CallGrdSetWidth
' stretches the student column into the space that is left. The other routines look up the book
' account for the menu type, fetch a voucher number and keep the close buttons right-aligned.
Imports DevExpress.XtraEditors
Imports GARRETRA.Common

Partial Public Class xtraSchoolReceipt
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Returns True only when every step finishes. On any exception it shows a message tagged
    ''' [SetCtrl] and returns False, and the steps after the failing one are skipped, so the form is
    ''' left partly set up.
    ''' </summary>
    Private Function SetCtrl() As Boolean
        SetCtrl = False
        Try
            Me.PBAR.EditValue = 0
            Me.BTN_DEL.Enabled = False
            ' Lets the voucher editor accept negative numbers down to -99999, while
            ' GenerateVoucher's lookup considers only vouchers with VoucherNo greater than 0.
            Me.VoucherNumberEdit.Properties.MinValue = -99999
            Me.QuarterComboBox.SelectedIndex = 0
            Me.BTN_GEN_REC.Enabled = False
            ' Tab headers are hidden and take no focus, so the user can't pick pages from the tab
            ' strip.
            Me.TAB_CTRL.TabStop = False
            Me.TAB_CTRL.ShowHeaderFocus = DevExpress.Utils.DefaultBoolean.False
            Me.TAB_CTRL.ShowTabHeader = DevExpress.Utils.DefaultBoolean.False
            ' The bank list passes "recdtrn", the same table that GenerateVoucher reads voucher
            ' numbers from.
            _CTRLBIND.GetDistinctList("PR_STD", CMB_CLASS, _CONN)
            _CTRLBIND.GetDistinctList("BANK", CMB_BANK, _CONN, "recdtrn")
            ' All five date fields start at today's date, written day-first.
            Me.TXT_VHDATE.Value = Now.Date.ToString("dd/MM/yyyy")
            Me.TXT_CHDT.Value = Now.Date.ToString("dd/MM/yyyy")
            Me.TXT_FEES_FRM.Value = Now.Date.ToString("dd/MM/yyyy")
            Me.TXT_FEES_TO.Value = Now.Date.ToString("dd/MM/yyyy")
            Me.TXT_FEE_FRM_DT.Value = Now.Date.ToString("dd/MM/yyyy")
            Me.TXT_PRE_FES_DETLS.Text = ""

            ' Loads the receipt print layouts for the STUDENT_RECEIPT model, filtered by this
            ' form's menu type and company.
            Call _COMMN.LoadRepxLayouts(Me.CMB_LAYOUT, Nothing, Common.Enumerations.PRINTMODEL.STUDENT_RECEIPT, _MENUTYPE, _COMPANYID, _CONN)

            ' These indices must stay within the 12 columns set below (0 to 11). Index 0 is the
            ' fixed column that holds the serial number.
            With _fcolsLst
                .srno = 0
                .sel = 1
                .stdnt = 2
                .code = 3
                .father = 4
                .std = 5
                .div = 6
                .roll = 7
                .lstdt = 8
                .lstvhno = 9
                .stdid = 10
                .lstvhid = 11
            End With

            With Me.FLX_STUDNT
                .ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.Always
                ' Leaving only the header row means the grid starts with no data rows.
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 12
                .Cols.Fixed = 1
                .Cols(_fcolsLst.srno).Caption = "SR NO"
                .Cols(_fcolsLst.sel).Caption = "SEL"
                .Cols(_fcolsLst.stdnt).Caption = "STUDENT"
                .Cols(_fcolsLst.code).Caption = "CODE"
                .Cols(_fcolsLst.father).Caption = "FATHER"
                .Cols(_fcolsLst.std).Caption = "STD"
                .Cols(_fcolsLst.div).Caption = "DIVISION"
                .Cols(_fcolsLst.roll).Caption = "ROLL NO"
                .Cols(_fcolsLst.lstdt).Caption = "FEE UPTO"
                .Cols(_fcolsLst.lstvhno).Caption = "VHNO"
                .Cols(_fcolsLst.stdid).Caption = "ID"
                .Cols(_fcolsLst.lstvhid).Caption = "LSTVHID"

                ' The student column's width of 100 is later replaced by SetColumnWidth. The
                ' hidden ID columns are left out of that width sum because only visible columns
                ' count.
                .Cols(_fcolsLst.srno).Width = 55
                .Cols(_fcolsLst.sel).Width = 50
                .Cols(_fcolsLst.stdnt).Width = 100
                .Cols(_fcolsLst.father).Width = 200
                .Cols(_fcolsLst.code).Width = 100
                .Cols(_fcolsLst.std).Width = 80
                .Cols(_fcolsLst.div).Width = 80
                .Cols(_fcolsLst.roll).Width = 80
                .Cols(_fcolsLst.lstdt).Width = 90
                .Cols(_fcolsLst.lstvhno).Width = 80
                .Cols(_fcolsLst.lstvhid).Visible = False
                .Cols(_fcolsLst.stdid).Visible = False

                ' A Boolean column makes the SEL cells show as check boxes.
                .Cols(_fcolsLst.sel).DataType = GetType(Boolean)

                .Cols(_fcolsLst.std).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .Cols(_fcolsLst.div).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .Cols(_fcolsLst.roll).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            End With

            ' Indices 0 to 5 match the 6 columns below. With Cols.Fixed = 0, the DATE column is an
            ' ordinary data column and not a row header.
            With _fcolprefees
                .dt = 0
                .vhno = 1
                .account = 2
                .amt = 3
                .stat = 4
                .vhid = 5
            End With

            With FLX_PRE_FEES
                .AllowEditing = False
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 6
                .Cols.Fixed = 0
                .Cols(_fcolprefees.dt).Caption = "DATE"
                .Cols(_fcolprefees.vhno).Caption = "VHNO"
                .Cols(_fcolprefees.account).Caption = "ACCOUNT"
                .Cols(_fcolprefees.amt).Caption = "AMOUNT"
                .Cols(_fcolprefees.stat).Caption = "STATUS"
                .Cols(_fcolprefees.vhid).Caption = "VHID"
                .Cols(_fcolprefees.vhid).Visible = False

                ' ACCOUNT gets no width here, so it keeps the grid's default width.
                .Cols(_fcolprefees.dt).Width = 80
                .Cols(_fcolprefees.vhno).Width = 70
                .Cols(_fcolprefees.amt).Width = 80
                .Cols(_fcolprefees.stat).Width = 90
            End With

            ' Indices 0 to 8 match the 9 columns of FLX_ENTRY.
            With _fcolEntry
                .SrNo = 0
                .TypeItem = 1
                .BillOrChqDate = 2
                .TotalDays = 3
                .ALAmount = 4
                .ALOutPut = 5
                .ALTransID = 6
                .ALAccID = 7
                .ALBehavior = 8
            End With

            With FLX_ENTRY
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 9
                .Cols.Fixed = 1

                .Cols(_fcolEntry.SrNo).Caption = "SR NO"
                .Cols(_fcolEntry.TypeItem).Caption = "PARTICULARS"
                .Cols(_fcolEntry.BillOrChqDate).Caption = "DATE"
                .Cols(_fcolEntry.TotalDays).Caption = "MONTH"
                .Cols(_fcolEntry.ALAmount).Caption = "FEES"
                .Cols(_fcolEntry.ALOutPut).Caption = "AMOUNT"
                .Cols(_fcolEntry.ALTransID).Caption = "ALTransID"
                .Cols(_fcolEntry.ALAccID).Caption = "ALAccID"
                .Cols(_fcolEntry.ALBehavior).Caption = "ALBehavior"


                .Cols(_fcolEntry.SrNo).Width = 55
                .Cols(_fcolEntry.TypeItem).Width = 100
                .Cols(_fcolEntry.BillOrChqDate).Width = 100
                .Cols(_fcolEntry.TotalDays).Width = 60
                .Cols(_fcolEntry.ALAmount).Width = 80
                .Cols(_fcolEntry.ALOutPut).Width = 90
                ' The transaction, account and behavior columns stay in the grid to carry row data
                ' but are never shown.
                .Cols(_fcolEntry.ALTransID).Visible = False
                .Cols(_fcolEntry.ALAccID).Visible = False
                .Cols(_fcolEntry.ALBehavior).Visible = False

                .Cols(_fcolEntry.ALAmount).DataType = GetType(Double)
                .Cols(_fcolEntry.ALAmount).Format = "0.00"

                .Cols(_fcolEntry.ALOutPut).DataType = GetType(Double)
                .Cols(_fcolEntry.ALOutPut).Format = "0.00"
                ' SetTotalGrid copies this shading to the matching total column through
                ' StyleDisplay.BackColor.
                .Cols(_fcolEntry.ALOutPut).StyleNew.BackColor = System.Drawing.Color.Gainsboro

                .Cols(_fcolEntry.BillOrChqDate).DataType = GetType(Date)
                .Cols(_fcolEntry.BillOrChqDate).Format = "dd/MM/yyyy"
                ' Date cells are edited through the TXT_ENT_DATE control instead of the grid's
                ' built-in editor.
                .Cols(_fcolEntry.BillOrChqDate).Editor = TXT_ENT_DATE
            End With

            ' Must run after FLX_ENTRY and FLX_PRE_FEES are fully built, because it copies their
            ' column count, widths, visibility, types and formats.
            SetTotalGrid()
            CallGrdSetWidth()

            LoadAddLessItems()

            SetBookAccount()

            _Services.SetFlexGridAppearance(Me, Nothing, 0, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter, False)

            Return True
        Catch ex As Exception
            SetCtrl = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetCtrl]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Builds the display text as "name [code]", for example AcName "Cash" and accode "C01" give
    ''' "Cash [C01]". It uses only the first row returned. When no row matches the menu type,
    ''' TXT_BOOK keeps its previous text and tag.
    ''' </summary>
    Private Sub SetBookAccount()
        Dim SQL As String = ""
        Dim dt As New DataTable
        Try
            SQL = "select concat(accountmaster.AcName, ' [',accountmaster.accode,']') as ac," &
                    "accountmaster.TrnasID as id from menumaster" &
            " left join accountmaster on (accountmaster.TrnasID=menumaster.AcTrnasID)" &
            " where (menumaster.MenuType=" & _MENUTYPE & ");"
            dt = _COMMN.GetData(SQL, _CONN, False)
            If (dt.Rows.Count > 0) Then
                TXT_BOOK.Text = dt.Rows(0).Item("ac")
                TXT_BOOK.Tag = Val(dt.Rows(0).Item("id"))
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetBookAccount]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The table is disposed whether or not the query succeeds.
            dt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Each total grid has a single fixed row and mirrors its source grid column by column, so each
    ''' total lines up under the column it sums. If a column is added to a source grid, it must
    ''' happen before this runs.
    ''' </summary>
    Private Sub SetTotalGrid()
        Try
            With Me.FLX_TOTAL
                .AllowEditing = False
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = Me.FLX_ENTRY.Cols.Count
                For i As Int32 = 0 To Me.FLX_ENTRY.Cols.Count - 1
                    .Cols(i).Width = Me.FLX_ENTRY.Cols(i).Width
                    .Cols(i).Visible = Me.FLX_ENTRY.Cols(i).Visible
                    .Cols(i).DataType = Me.FLX_ENTRY.Cols(i).DataType
                    .Cols(i).Format = Me.FLX_ENTRY.Cols(i).Format
                    .Cols(i).StyleNew.BackColor = Me.FLX_ENTRY.Cols(i).StyleDisplay.BackColor
                Next
                ' Because the total grid's only row is fixed, its look is set through
                ' StyleFixedNew, not StyleNew.
                .Cols(_fcolEntry.ALOutPut).StyleFixedNew.Font = New System.Drawing.Font(Me.Font.FontFamily, 9.75, FontStyle.Bold)
                .Cols(_fcolEntry.ALOutPut).StyleFixedNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
            End With

            With Me.PreFeesTotalGrid
                .AllowEditing = False
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = Me.FLX_PRE_FEES.Cols.Count
                For i As Int32 = 0 To Me.FLX_PRE_FEES.Cols.Count - 1
                    .Cols(i).Width = Me.FLX_PRE_FEES.Cols(i).Width
                    .Cols(i).Visible = Me.FLX_PRE_FEES.Cols(i).Visible
                    .Cols(i).DataType = Me.FLX_PRE_FEES.Cols(i).DataType
                    .Cols(i).Format = Me.FLX_PRE_FEES.Cols(i).Format
                    .Cols(i).StyleNew.BackColor = Me.FLX_PRE_FEES.Cols(i).StyleDisplay.BackColor

                    ' Every fixed cell in the previous-fees total row is right-aligned.
                    .Cols(i).StyleFixedNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                Next
                .Cols(_fcolprefees.amt).StyleFixedNew.Font = New System.Drawing.Font(Me.Font.FontFamily, 9.75, FontStyle.Bold)
                .Cols(_fcolprefees.amt).StyleFixedNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
            End With
        Catch ex As Exception
            ' Errors here are reported under the [SetCtrl] tag.
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetCtrl]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub CallGrdSetWidth()
        ' Only the student name column is stretched to fill the remaining width.
        SetColumnWidth(Me.FLX_STUDNT, _fcolsLst.stdnt)
    End Sub

    ''' <summary>
    ''' Fills the voucher editor from GetMaxNo over recdtrn.VoucherNo, limited to this menu type,
    ''' this company and positive numbers. It then sets the editor's upper limit to that same value.
    ''' </summary>
    Private Sub GenerateVoucher()
        Me.VoucherNumberEdit.EditValue = _COMMN.GetMaxNo("recdtrn", "VoucherNo", _CONN, "mnuType=" & _MENUTYPE & " and CompanyID=" & _COMPANYID & " and VoucherNo>0")
        Me.VoucherNumberEdit.Properties.MaxValue = CDec(Me.VoucherNumberEdit.EditValue)
    End Sub

    ''' <summary>
    ''' Gives ColIndex the grid width minus the other visible columns' widths and a 20-pixel margin.
    ''' For the student grid those widths add up to 815, so a 1000-pixel grid gets 1000 - 815 - 20 =
    ''' 165. A grid narrower than 835 gives zero or less.
    ''' </summary>
    Private Sub SetColumnWidth(FLX As C1.Win.C1FlexGrid.C1FlexGrid, ColIndex As Int32)
        Dim ExcludeColsWidth As Int32 = 0
        Try
            With FLX
                For i As Int32 = 0 To .Cols.Count - 1
                    If (.Cols(i).Visible = True) Then
                        If (i <> ColIndex) Then
                            ExcludeColsWidth = ExcludeColsWidth + .Cols(i).Width
                        End If
                    End If
                Next
                .Cols(ColIndex).Width = .Width - ExcludeColsWidth - 20
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetColumnWidth]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps BTN_CLOSE 5 pixels from the panel's right edge and BTN_VHENTRY 5 pixels left of it,
    ''' then stretches the student column again for the new width.
    ''' </summary>
    Private Sub AlignCtrls()
        Try
            Me.BTN_CLOSE.Left = Me.PNL_CTRL_MAIN.Width - Me.BTN_CLOSE.Width - 5
            Me.BTN_VHENTRY.Left = Me.BTN_CLOSE.Left - Me.BTN_VHENTRY.Width - 5
            CallGrdSetWidth()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[AlignCtrls]", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' CloseMe runs on every close, including the one started by BTN_CLOSE.
    ''' </summary>
    Private Sub xtraSchoolReceipt_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub
End Class
