' Puts the automatic-entries form into its starting state and wires its keyboard shortcuts and
' close button. SetInitialValues sets default filters and the company period, then lays out three
' C1FlexGrid grids: accounts, generated entries, and add/less charges. Before each grid block it
' fills a column-index record (acCol, flxALCols) with fixed positions, so those assignments must
' come before any grid code that uses them. In the account and add/less grids, one column is
' stretched to take the width the other visible columns leave. The close button either closes the
' form or raises the shared _CANCEL flag, depending on its caption.
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors

Partial Public Class xtraAutoEntries
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Initializations"

    ''' <summary>
    ''' Day filters and the pay/receive menu start disabled, and nothing in this method enables
    ''' them. The account checked-combo is filled with accounts of the PURC_SALE_EXPENSE type for
    ''' the current company.
    ''' </summary>
    Private Sub SetInitialValues()
        spinCustDay.Enabled = False
        rbDayFilters.Enabled = False

        cmbPayRecMenu.Enabled = False

        ' From/To default to the company's period start and end, read through Validator with the
        ' fixed arguments 0 and "".
        txtFrom.Text = Validator.GetCompanyPediodStart(COMPANY_ID, CONN, 0, "")
        txtTo.Text = Validator.GetCompanyPediodEnd(COMPANY_ID, CONN, 0, "")

        _COMN_CTRLS.SetAccountCheckedComboList(CHK_CMB_COMP_AC, GARRETRA.Common.Enumerations.ACCOUNTTYPES.PURC_SALE_EXPENSE, COMPANY_ID, CONN, True)



        GetDays()

        rbReverse.SelectedIndex = 0

        cmbPerid.SelectedIndex = 0

        ' Tag 0 with empty text leaves no pay/receive account selected from any earlier run.
        cmbPayRecMenu.Tag = 0
        txtPayRecAc.Text = ""
        txtPayRecAc.Tag = 0

        txtPayRecBal.Tag = ""

        ' The 11 positions 0 to 10 must match Cols.Count = 11 below, so adding a column means
        ' changing both.
        With acCol
            .srno = 0
            .sel = 1
            .accont = 2
            .id = 3
            .city = 4
            .party = 5
            .pyamt = 6
            .pyperc = 7
            .cyamt = 8
            .cyperc = 9
            .amt = 10
        End With
        With flxAccount
            ' Count equal to Fixed leaves only the header row, which drops any data rows from an
            ' earlier load.
            .Rows.Count = 1
            .Rows.Fixed = 1
            .Cols.Count = 11
            .Cols.Fixed = 1
            .Cols(acCol.srno).Caption = "SrNo"
            .Cols(acCol.sel).Caption = "SEL"
            .Cols(acCol.accont).Caption = "Account"

            .Cols(acCol.pyamt).Caption = "P.Y Amt."
            .Cols(acCol.pyperc).Caption = "P.Y %"
            .Cols(acCol.cyamt).Caption = "C.Y Amt."
            .Cols(acCol.cyperc).Caption = "C.Y %"
            .Cols(acCol.amt).Caption = "Amount"
            .Cols(acCol.city).Caption = "City"
            .Cols(acCol.id).Caption = "ID"
            .Cols(acCol.party).Caption = "party"

            .Cols(acCol.srno).Width = 45
            .Cols(acCol.sel).Width = 30
            .Cols(acCol.accont).Width = 110

            .Cols(acCol.pyamt).Width = 90
            .Cols(acCol.pyperc).Width = 90
            .Cols(acCol.cyamt).Width = 90
            .Cols(acCol.cyperc).Width = 90
            .Cols(acCol.city).Width = 100
            ' This width has no visible effect, because the ID column is hidden just below.
            .Cols(acCol.id).Width = 10
            .Cols(acCol.amt).Width = 90

            ' ID, party, city and amount stay in the grid as hidden data columns.
            .Cols(acCol.id).Visible = False
            .Cols(acCol.party).Visible = False
            .Cols(acCol.city).Visible = False
            .Cols(acCol.sel).DataType = GetType(Boolean)
            .Cols(acCol.amt).DataType = GetType(Double)
            .Cols(acCol.amt).Format = "0.00"
            .Cols(acCol.amt).Visible = False

            ' Sums the widths of visible columns other than Account; Account gets the rest less a
            ' 20-pixel margin. Visible ones are SrNo 45, SEL 30 and the four P.Y/C.Y columns at 90
            ' each, total 435, so an 800-wide grid gives Account 800 - 435 - 20 = 345.
            Dim TotalDefinedColumnSize As Integer = 0
            For columnNumber = 0 To .Cols.Count - 1
                If .Cols(columnNumber).Visible Then
                    If columnNumber <> acCol.accont Then
                        TotalDefinedColumnSize += .Cols(columnNumber).Width
                    End If
                End If
            Next columnNumber
            .Cols(acCol.accont).Width = .Width - TotalDefinedColumnSize - 20
        End With

        ' Seven columns with no fixed column, so Date is column 0 and editable. Columns are
        ' addressed by literal index, and the names give each one a key that does not depend on
        ' its position.
        With flxEntry
            .AllowEditing = True
            .Rows.Count = 1
            .Rows.Fixed = 1
            .Cols.Count = 7
            .Cols.Fixed = 0

            .Cols(0).Caption = "Date"
            .Cols(1).Caption = "Remarks"
            .Cols(2).Caption = "Gross Amt."
            .Cols(3).Caption = "NET Amt."
            .Cols(4).Caption = "party"
            .Cols(5).Caption = "partyid"
            .Cols(6).Caption = "partycity"

            .Cols(0).Name = "dat"
            .Cols(1).Name = "rem"
            .Cols(2).Name = "gamt"
            .Cols(3).Name = "amt"
            .Cols(4).Name = "party"
            .Cols(5).Name = "partyid"
            .Cols(6).Name = "partycity"

            .Cols(0).Width = 80 ' Entry Date
            .Cols(1).Width = 100 ' Remarks
            .Cols(2).Width = 100 ' Gross Amount
            .Cols(3).Width = 100 ' Net Amount

            ' Gross and net amounts use a fixed "0.00" format, unlike the add/less grid, which
            ' uses COMPANY_DESIMALS_FORMAT.
            .Cols(2).DataType = GetType(Double)
            .Cols(2).Format = "0.00"

            .Cols(3).DataType = GetType(Double)
            .Cols(3).Format = "0.00"

            ' Party name, id and city are carried per entry but never shown.
            .Cols(4).Visible = False
            .Cols(5).Visible = False
            .Cols(6).Visible = False

        End With

        ' Add Less Flex Grid
        With flxALCols
            ' Positions 0 to 18 must match Cols.Count = 19 on the add/less grid.
            .SrNo = 0
            .sel = 1
            .Description = 2
            .Remarks = 3
            .PostInAC = 4
            .RateAmount = 5
            .OnAmount = 6
            .ALAmount = 7
            .OutPut = 8
            .TransID = 9
            .ACTransID = 10
            .Expression = 11
            .Behavior = 12
            .CalWithBill = 13
            .Kind = 14
            .SourceVal = 15
            .recpay_id = 16
            .rndMode = 17
            .rndDeml = 18

        End With

        ' Rows.Count is not reset here, unlike the other two grids. Header text is written into
        ' cell row 0 through Item instead of Caption.
        With flx_AddLess
            .Rows.Fixed = 1
            .Cols.Count = 19
            .Cols.Fixed = 1
            .Cols(flxALCols.SrNo).Name = "SrNo"
            .Cols(flxALCols.sel).Name = "SEL"
            .Cols(flxALCols.Description).Name = "ALDescptn"
            .Cols(flxALCols.PostInAC).Name = "ALAcPosting"
            .Cols(flxALCols.RateAmount).Name = "RateAmount"
            .Cols(flxALCols.OnAmount).Name = "OnAmount"
            .Cols(flxALCols.ALAmount).Name = "Amount"
            .Cols(flxALCols.Remarks).Name = "ALRemark"
            .Cols(flxALCols.OutPut).Name = "Output"
            ' These names are spelled exactly as they stand ("TrnasID", "rmddesml"), and a lookup
            ' by name must use the same strings.
            .Cols(flxALCols.TransID).Name = "TrnasID"
            .Cols(flxALCols.ACTransID).Name = "AcTrnasID"
            .Cols(flxALCols.Expression).Name = "ALFormula"
            .Cols(flxALCols.Behavior).Name = "ALBehavior"
            .Cols(flxALCols.CalWithBill).Name = "ALCalWithBillAmt"
            .Cols(flxALCols.Kind).Name = "ALOutput"
            .Cols(flxALCols.SourceVal).Name = "ALSourceVal"
            .Cols(flxALCols.recpay_id).Name = "recpay_id"
            .Cols(flxALCols.rndMode).Name = "rndmode"
            .Cols(flxALCols.rndDeml).Name = "rmddesml"
            .Item(0, flxALCols.SrNo) = "Sr.No" ' serial number
            .Item(0, flxALCols.sel) = "SEL"
            .Item(0, flxALCols.Description) = "Description"
            .Item(0, flxALCols.PostInAC) = "Post"
            .Item(0, flxALCols.RateAmount) = "Rate"
            .Item(0, flxALCols.OnAmount) = "Amount"
            ' OnAmount and ALAmount share the caption "Amount", but ALAmount is hidden, so only
            ' one shows.
            .Item(0, flxALCols.ALAmount) = "Amount"
            .Item(0, flxALCols.Remarks) = "Remark"
            .Item(0, flxALCols.OutPut) = "OutPut"
            .Item(0, flxALCols.TransID) = "TransID"
            .Item(0, flxALCols.ACTransID) = "ACTransID"
            .Item(0, flxALCols.Expression) = "Expression"
            .Item(0, flxALCols.Behavior) = "Behavior"
            .Item(0, flxALCols.CalWithBill) = "CalWithBill"
            .Item(0, flxALCols.Kind) = "Kind"
            .Item(0, flxALCols.SourceVal) = "SourceValue"
            .Item(0, flxALCols.recpay_id) = "recpay_id"
            .Item(0, flxALCols.rndMode) = "RMode"
            .Item(0, flxALCols.rndDeml) = "RDescml"


            .Cols(flxALCols.SrNo).Width = 45 ' Serial Number
            .Cols(flxALCols.sel).Width = 40
            .Cols(flxALCols.Remarks).Width = 100
            .Cols(flxALCols.OutPut).Width = 90
            .Cols(flxALCols.PostInAC).Width = 40
            .Cols(flxALCols.RateAmount).Width = 60
            .Cols(flxALCols.OnAmount).Width = 90
            .Cols(flxALCols.ALAmount).Width = 80
            .Cols(flxALCols.TransID).Width = 100
            .Cols(flxALCols.ACTransID).Width = 100
            .Cols(flxALCols.Expression).Width = 100
            .Cols(flxALCols.Behavior).Width = 100
            .Cols(flxALCols.CalWithBill).Width = 100
            .Cols(flxALCols.Kind).Width = 100
            .Cols(flxALCols.SourceVal).Width = 100

            .Cols(flxALCols.sel).DataType = GetType(Boolean)
            .Cols(flxALCols.Description).DataType = GetType(String)
            .Cols(flxALCols.RateAmount).DataType = GetType(Double)
            .Cols(flxALCols.OnAmount).DataType = GetType(Double)
            .Cols(flxALCols.ALAmount).DataType = GetType(Double)
            .Cols(flxALCols.Remarks).DataType = GetType(String)
            .Cols(flxALCols.OutPut).DataType = GetType(Double)
            .Cols(flxALCols.TransID).DataType = GetType(Integer)
            .Cols(flxALCols.ACTransID).DataType = GetType(Integer)
            .Cols(flxALCols.Expression).DataType = GetType(String)
            .Cols(flxALCols.Behavior).DataType = GetType(String)
            .Cols(flxALCols.CalWithBill).DataType = GetType(String)
            .Cols(flxALCols.Kind).DataType = GetType(String)
            .Cols(flxALCols.SourceVal).DataType = GetType(String)
            .Cols(flxALCols.recpay_id).DataType = GetType(String)
            ' Numeric add/less columns follow the company's decimal format.
            .Cols(flxALCols.RateAmount).Format = COMPANY_DESIMALS_FORMAT
            .Cols(flxALCols.OnAmount).Format = COMPANY_DESIMALS_FORMAT
            .Cols(flxALCols.ALAmount).Format = COMPANY_DESIMALS_FORMAT
            .Cols(flxALCols.OutPut).Format = COMPANY_DESIMALS_FORMAT


            ' After this block only SEL, Description, Rate and Amount (OnAmount) stay visible;
            ' everything else is hidden working data.
            .Cols(flxALCols.SrNo).Visible = False
            .Cols(flxALCols.ALAmount).Visible = False
            .Cols(flxALCols.OutPut).Visible = False
            .Cols(flxALCols.TransID).Visible = False
            .Cols(flxALCols.PostInAC).Visible = False

            .Cols(flxALCols.ACTransID).Visible = False
            .Cols(flxALCols.Expression).Visible = False
            .Cols(flxALCols.Behavior).Visible = False
            .Cols(flxALCols.CalWithBill).Visible = False
            .Cols(flxALCols.Kind).Visible = False
            .Cols(flxALCols.SourceVal).Visible = False

            .Cols(flxALCols.Remarks).Visible = False
            .Cols(flxALCols.recpay_id).Visible = False

            .Cols(flxALCols.rndMode).Visible = False
            .Cols(flxALCols.rndDeml).Visible = False

            ' Only SEL 40, Rate 60 and OnAmount 90 count here, a total of 190. A 600-wide grid
            ' gives Description 600 - 190 - 20 = 390.
            Dim TotalDefinedColumnSize As Integer = 0
            For columnNumber = 0 To .Cols.Count - 1
                If .Cols(columnNumber).Visible Then
                    If columnNumber <> flxALCols.Description Then
                        TotalDefinedColumnSize += .Cols(columnNumber).Width
                    End If
                End If
            Next columnNumber
            .Cols(flxALCols.Description).Width = .Width - TotalDefinedColumnSize - 20
        End With


        ' Shared appearance and SetWidthGrd run after every grid is laid out.
        Services.SetFlexGridAppearance(Me, Nothing, 0, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter, False)
        SetWidthGrd()
    End Sub
#End Region

#Region "GetDays"
    ''' <summary>
    ''' Index 0 is "None" and indexes 1 to 7 are Sunday to Saturday. Clearing first keeps repeated
    ''' calls from adding the items twice. Any error shows as a warning prefixed with the method
    ''' name and is not rethrown.
    ''' </summary>
    Private Sub GetDays()
        Try
            Dim cmb = cmbOmtDay
            With cmb
                ' BeginUpdate/EndUpdate batches the eight additions into one refresh.
                .Properties.BeginUpdate()
                .Properties.Items.Clear()
                .Properties.Items.Add("None")
                .Properties.Items.Add("Sunday")
                .Properties.Items.Add("Monday")
                .Properties.Items.Add("Tuesday")
                .Properties.Items.Add("Wednesday")
                .Properties.Items.Add("Thursday")
                .Properties.Items.Add("Friday")
                .Properties.Items.Add("Saturday")
                .Properties.EndUpdate()
                .SelectedIndex = 0
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetDays]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
#End Region

#Region "Key Down Events"
    ''' <summary>
    ''' F9 closes, Ctrl+S saves, F5 refreshes and Ctrl+F8 generates, each by clicking its button.
    ''' Each test needs that exact modifier set, so Shift+F9 or Ctrl+Alt+S does nothing.
    ''' </summary>
    Private Sub multiJournal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F9 Then btnClose.PerformClick()
        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.S Then btnSave.PerformClick()
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F5 Then btnRefresh.PerformClick()
        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F8 Then btnGenerate.PerformClick()
    End Sub
#End Region
    ''' <summary>
    ''' The Load handler is empty, so loading the form does nothing here on its own.
    ''' </summary>
    Private Sub multiJournal_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
#Region "Close and Refresh Form"

    ''' <summary>
    ''' The caption picks the action. Exactly "Close [F9]" closes the form; any other caption only
    ''' sets the _CANCEL flag for whichever code reads it.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        If btnClose.Text = "Close [F9]" Then
            Me.Close()
        Else
            _CANCEL = True
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Sends a Home keystroke to the focused control, which puts the caret at the start of the
    ''' field on entry.
    ''' </summary>
    Private Sub mtxtFrmdt_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SendKeys.Send("{HOME}")
    End Sub

End Class
