' Builds the ledger screen: the user picks an account, and optionally a reference account, through
' a lister popup opened from the text boxes. The screen then loads that account's ledger rows,
' combines them with company header columns and a running balance, and shows them in two linked
' grids. Loading runs from btnLoad through LoadLedger to PopulateData, which calls GetLedgerData
' and the header lookup; the combined table is left in the shared _reportTble for SetLedgerData
' and AddLedgerColumns. InitializeGrd builds flxLedger's columns from whatever _reportTble holds
' and mirrors them onto flxTotal, and SetGrdCols later stretches the REFAC column. TXT_ACCOUNT.Tag
' carries the chosen account id, and closing the form releases the helpers and closes _CONN.
#Region "Imports"
Imports GARRETRA.Common
Imports GARRETRA.Common.Enumerations
Imports GARRETRA.Validators
Imports GARRETRA.Common.JController
Imports GARRETRA.Common.Translation
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common.Printer
Imports Services = RaldaDor.Services

#End Region

Partial Public Class xtraLedger
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Variables"

#End Region

#Region "Methods"

    ''' <summary>
    ''' Shapes flxLedger column by column from _reportTble's schema, then copies that layout to
    ''' flxTotal. It returns False, after showing a message, when any step throws.
    ''' </summary>
    Private Function InitializeGrd() As Boolean

        Dim Success As Boolean = False
        ' Starts at -1 so the first increment yields 0, keeping each grid column at the same
        ' position as its DataColumn.
        Dim ColIndex As Integer = -1
        Try
            Me.flxLedger.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
            Me.flxLedger.Cols.Count = _reportTble.Columns.Count
            For Each column As DataColumn In _reportTble.Columns

                ColIndex += 1
                ' Upper-casing makes the match case-insensitive. Unmatched columns still take
                ' their slot but are hidden, so positions stay aligned with the table.
                Select Case column.ColumnName.ToUpper
                    Case "COM"
                        Me.flxLedger.Cols(ColIndex).Caption = "COM"
                        Me.flxLedger.Cols(ColIndex).Width = 45
                    Case "TALLY"
                        Me.flxLedger.Cols(ColIndex).Caption = "TP"
                        Me.flxLedger.Cols(ColIndex).Width = 30
                        Me.flxLedger.Cols(ColIndex).StyleNew.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter
                    Case "TRN_DT"
                        Me.flxLedger.Cols(ColIndex).Caption = "Date"
                        Me.flxLedger.Cols(ColIndex).Width = 77
                    Case "VHNO"
                        Me.flxLedger.Cols(ColIndex).Caption = "Voucher"
                        Me.flxLedger.Cols(ColIndex).Width = 60
                    Case "BIL_CHQNO"
                        Me.flxLedger.Cols(ColIndex).Caption = "Bill/Chq."
                        Me.flxLedger.Cols(ColIndex).Width = 70
                        Me.flxLedger.Cols(ColIndex).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                    Case "REFAC"
                        Me.flxLedger.Cols(ColIndex).Caption = "Reference Account"
                        Me.flxLedger.Cols(ColIndex).Width = 70
                    Case "DRAMT"
                        Me.flxLedger.Cols(ColIndex).Caption = "Debit"
                        Me.flxLedger.Cols(ColIndex).Width = 100
                        Me.flxLedger.Cols(ColIndex).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                    Case "CRAMT"
                        Me.flxLedger.Cols(ColIndex).Caption = "Credit"
                        Me.flxLedger.Cols(ColIndex).Width = 100
                        Me.flxLedger.Cols(ColIndex).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                    Case "BALANCE"
                        Me.flxLedger.Cols(ColIndex).Caption = "Balance"
                        Me.flxLedger.Cols(ColIndex).Width = 110
                        Me.flxLedger.Cols(ColIndex).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                    Case "SLIPNO"
                        Me.flxLedger.Cols(ColIndex).Caption = "Slip"
                        Me.flxLedger.Cols(ColIndex).Width = 62
                        Me.flxLedger.Cols(ColIndex).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                    Case "ENRTYDATE"
                        Me.flxLedger.Cols(ColIndex).Caption = "Entry Date"
                        Me.flxLedger.Cols(ColIndex).Width = 77
                    Case Else
                        Me.flxLedger.Cols(ColIndex).Caption = column.ColumnName
                        Me.flxLedger.Cols(ColIndex).Visible = False
                End Select
                ' The raw column name becomes the grid name for every column, so lookups such as
                ' Cols("REFAC") work whatever the caption says.
                Me.flxLedger.Cols(ColIndex).Name = column.ColumnName
                ' All columns are typed as String, including the debit, credit and balance
                ' amounts.
                Me.flxLedger.Cols(ColIndex).DataType = GetType(System.String)
            Next
            ' TYPES has no backing table column; adding it after the loop puts it last, so it
            ' cannot shift the other positions.
            ColIndex = Me.flxLedger.Cols.Add().Index
            Me.flxLedger.Cols(ColIndex).Name = "TYPES"
            Me.flxLedger.Cols(ColIndex).Caption = "TYPES"
            Me.flxLedger.Cols(ColIndex).Visible = False
            Me.flxLedger.Cols(ColIndex).DataType = GetType(System.String)

            ' flxTotal becomes a one-row, header-only strip that matches flxLedger index for
            ' index; SetGrdCols depends on this when it copies the REFAC width by index.
            With Me.flxTotal
                .Enabled = False
                .AllowEditing = False
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = Me.flxLedger.Cols.Count
                For C1ColIndex As Integer = 0 To Me.flxLedger.Cols.Count - 1
                    .Cols(C1ColIndex).Width = Me.flxLedger.Cols(C1ColIndex).Width
                    .Cols(C1ColIndex).Name = Me.flxLedger.Cols(C1ColIndex).Name
                    .Cols(C1ColIndex).Visible = Me.flxLedger.Cols(C1ColIndex).Visible
                    .Cols(C1ColIndex).DataType = Me.flxLedger.Cols(C1ColIndex).DataType
                Next
            End With
            _Services.SetFlexGridAppearance(Me, Nothing, 0, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter, False)
            Success = True
        Catch ex As Exception
            Success = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[InitializeGrd]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return Success
    End Function

    ''' <summary>
    ''' Gives the REFAC column whatever width the other visible columns leave free, and keeps
    ''' flxTotal's matching column the same size.
    ''' </summary>
    Private Sub SetGrdCols()
        Dim Width As Integer = 0
        Try
            With Me.flxLedger
                ' Without a REFAC column there is nothing to stretch, so the grid is left as it
                ' is.
                If IsNothing(.Cols("REFAC")) Then Exit Sub
                For C1ColIndex As Integer = 0 To .Cols.Count - 1
                    If .Cols(C1ColIndex).Visible Then
                        ' Hidden columns and REFAC itself are excluded from the sum.
                        If C1ColIndex <> .Cols("REFAC").Index Then Width += .Cols(C1ColIndex).Width
                    End If
                Next
                ' For example, a grid 800 wide whose other visible columns add up to 650 gives
                ' REFAC 800 - 650 - 20 = 130.
                .Cols(.Cols("REFAC").Index).Width = .Width - Width - 20
                Me.flxTotal.Cols(.Cols("REFAC").Index).Width = .Cols(.Cols("REFAC").Index).Width
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetGrdCols]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Releases the form's helpers and the report table, then closes the connection.
    ''' </summary>
    Private Sub CloseMe()
        Try
            ' Errors while releasing are swallowed, so closing the form cannot be blocked by them.
            Try
                _CONFIG = Nothing
                _reportTble.Dispose()
                _COMN_FUNC = Nothing
                _COMNCTRL = Nothing
                _Validator = Nothing
                _Services = Nothing
                Dispose(True)
                GC.SuppressFinalize(Me)
            Catch ex As Exception
            End Try
        Finally
            ' Runs whatever happened above, so an open connection is always closed on exit.
            If Not IsNothing(_CONN) Then
                If _CONN.State <> ConnectionState.Closed Then _CONN.Close()
            End If
        End Try
    End Sub

#End Region

#Region "Form Events"

    ''' <summary>
    ''' btnClose calls Me.Close, which raises this event, so every way of closing the form goes
    ''' through CloseMe.
    ''' </summary>
    Private Sub xtraLedger_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub
    Private Sub TXT_FRM_DT_Enter(sender As System.Object, e As System.EventArgs) Handles TXT_FRM_DT.Enter, TXT_TO_DT.Enter
        ' Puts the caret at the start of the date box when it gains focus.
        Windows.Forms.SendKeys.Send("{HOME}")
    End Sub
    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
    Private Sub btnLoad_Click(sender As System.Object, e As System.EventArgs) Handles btnLoad.Click
        ' Transactions and preview become available only after a load that filled the grid; a
        ' failed or empty load turns them off again.
        If LoadLedger(False) Then
            Me.btnLoadTrans.Enabled = True
            Me.btnPreview.Enabled = True
        Else
            Me.btnLoadTrans.Enabled = False
            Me.btnPreview.Enabled = False
        End If
    End Sub

    Private Sub brnBack_Click(sender As System.Object, e As System.EventArgs) Handles btnBack.Click
        Try
            ' Returns to the first tab and restores the selection controls, then disposes the
            ' report form built for the other tab.
            TABCTRL.SelectedTabPageIndex = 0
            Me.btnBack.Enabled = False
            Me.btnPrint.Enabled = False
            Me.layctrl.Expanded = True
            Me.btnLoad.Enabled = True
            Me.btnLoadTrans.Enabled = True
            _xtraLedgerrepo.Dispose()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Back]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Key handling for the account box: '.' clears the choice, a letter or space opens the lister,
    ''' and Enter opens it only while no account is chosen. Any other key is typed normally.
    ''' </summary>
    Private Sub TXT_ACCOUNT_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_ACCOUNT.KeyPress
        ' A new lister is made on every key press; any branch that did not dispose it is covered
        ' by the check at the end of the method.
        Dim listerForm As xtraLister = New xtraLister(_CONN, False)
        ' Upper-casing makes lowercase letters fall into the 65 to 90 range as well.
        Dim keyAscii As Integer = Asc(e.KeyChar.ToString.ToUpper)
        Select Case keyAscii
            Case 46
                e.Handled = True
                Me.TXT_ACCOUNT.Text = ""
                ' A Tag of 0 means no account is chosen; the Leave handler also reads this to
                ' decide whether Load is enabled.
                Me.TXT_ACCOUNT.Tag = 0
                Me.btnLoad.Enabled = False
            Case 65 To 90
                e.Handled = True
                ' The lister is seeded with the typed letter. Only the first returned row is used,
                ' with PARTY shown as text and P_ID kept in Tag. When xShow returns Nothing, the
                ' previous text and Tag stay.
                Dim nRow As DataTable = listerForm.xShow(Me.MdiParent, CStr(e.KeyChar), ACCOUNTTYPES.All, 0, _COMPANYID, True, 0)
                If Not IsNothing(nRow) Then
                    Me.TXT_ACCOUNT.Text = CStr(nRow.Rows(0).Item("PARTY"))
                    Me.TXT_ACCOUNT.Tag = nRow.Rows(0).Item("P_ID")
                    Me.btnLoad.Enabled = True
                End If
                listerForm.Dispose()
                Windows.Forms.SendKeys.Send("{TAB}")
            Case 32
                e.Handled = True
                ' Space searches with the text already in the box instead of a single letter.
                Dim nRow As DataTable = listerForm.xShow(Me.MdiParent, Me.TXT_ACCOUNT.Text, ACCOUNTTYPES.All, 0, _COMPANYID, True, 0)
                If Not IsNothing(nRow) Then
                    Me.TXT_ACCOUNT.Text = CStr(nRow.Rows(0).Item("PARTY"))
                    Me.TXT_ACCOUNT.Tag = nRow.Rows(0).Item("P_ID")
                    Me.btnLoad.Enabled = True
                End If
                listerForm.Dispose()
                Windows.Forms.SendKeys.Send("{TAB}")
            Case 13
                e.Handled = True
                ' When an account is already chosen, Enter skips the lister and just moves focus
                ' on.
                If Val(Me.TXT_ACCOUNT.Tag) = 0 Then
                    Dim nRow As DataTable = listerForm.xShow(Me.MdiParent, Me.TXT_ACCOUNT.Text, ACCOUNTTYPES.All, 0, _COMPANYID, True, 0)
                    If Not IsNothing(nRow) Then
                        Me.TXT_ACCOUNT.Text = CStr(nRow.Rows(0).Item("PARTY"))
                        Me.TXT_ACCOUNT.Tag = nRow.Rows(0).Item("P_ID")
                        Me.btnLoad.Enabled = True
                    End If
                    listerForm.Dispose()
                End If
                Windows.Forms.SendKeys.Send("{TAB}")
        End Select
        If Not listerForm.IsDisposed Then listerForm.Dispose()
    End Sub
    Private Sub TXT_ACCOUNT_Leave(sender As System.Object, e As System.EventArgs) Handles TXT_ACCOUNT.Leave
        ' The Load button is enabled only when a positive account id sits in Tag.
        Me.btnLoad.Enabled = Val(Me.TXT_ACCOUNT.Tag) > 0
    End Sub

    ''' <summary>
    ''' Uses the same key scheme as the account box but never touches btnLoad, so the reference
    ''' account does not gate loading.
    ''' </summary>
    Private Sub TXT_REFERENCE_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_REFERENCE.KeyPress
        Dim listerForm As xtraLister = New xtraLister(_CONN, False)
        Dim keyAscii As Integer = Asc(e.KeyChar.ToString.ToUpper)
        Select Case keyAscii
            Case 46
                e.Handled = True
                Me.TXT_REFERENCE.Text = ""
                Me.TXT_REFERENCE.Tag = 0
            Case 65 To 90
                e.Handled = True
                Dim nRow As DataTable = listerForm.xShow(Me.MdiParent, CStr(e.KeyChar), ACCOUNTTYPES.All, 0, _COMPANYID, True, 0)
                If Not IsNothing(nRow) Then
                    Me.TXT_REFERENCE.Text = CStr(nRow.Rows(0).Item("PARTY"))
                    Me.TXT_REFERENCE.Tag = nRow.Rows(0).Item("P_ID")
                End If
                listerForm.Dispose()
                Windows.Forms.SendKeys.Send("{TAB}")
            Case 32
                e.Handled = True
                Dim nRow As DataTable = listerForm.xShow(Me.MdiParent, Me.TXT_REFERENCE.Text, ACCOUNTTYPES.All, 0, _COMPANYID, True, 0)
                If Not IsNothing(nRow) Then
                    Me.TXT_REFERENCE.Text = CStr(nRow.Rows(0).Item("PARTY"))
                    Me.TXT_REFERENCE.Tag = nRow.Rows(0).Item("P_ID")
                End If
                listerForm.Dispose()
                Windows.Forms.SendKeys.Send("{TAB}")
            Case 13
                ' Unlike the account box, Enter is marked handled only when the lister is actually
                ' shown.
                If Val(Me.TXT_REFERENCE.Tag) = 0 Then
                    e.Handled = True
                    Dim nRow As DataTable = listerForm.xShow(Me.MdiParent, Me.TXT_REFERENCE.Text, ACCOUNTTYPES.All, 0, _COMPANYID, True, 0)
                    If Not IsNothing(nRow) Then
                        Me.TXT_REFERENCE.Text = CStr(nRow.Rows(0).Item("PARTY"))
                        Me.TXT_REFERENCE.Tag = nRow.Rows(0).Item("P_ID")
                    End If
                    listerForm.Dispose()
                End If
                Windows.Forms.SendKeys.Send("{TAB}")
        End Select
        If Not listerForm.IsDisposed Then listerForm.Dispose()
    End Sub
    Private Sub TXT_FRM_DT_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) _
        Handles TXT_FRM_DT.KeyPress, TXT_TO_DT.KeyPress
        ' Enter in either date box moves focus to the next control.
        If Asc(e.KeyChar) = 13 Then Windows.Forms.SendKeys.Send("{TAB}")
    End Sub

#End Region

#Region "Custom Functions"

    ''' <summary>
    ''' Runs PopulateData and stores its result in _reportTble. With ColPopulate True, only the
    ''' structure is wanted: success means rows exist, and the grid is neither filled nor warned
    ''' about.
    ''' </summary>
    Private Function LoadLedger(ColPopulate As Boolean) As Boolean
        Dim Success As Boolean = False
        Try
            Cursor = Cursors.WaitCursor
            ' PopulateData shows its own message before rethrowing, so a failure there shows two
            ' messages and returns False.
            _reportTble = PopulateData(ColPopulate)
            If _reportTble.Rows.Count > 0 Then
                If ColPopulate Then
                    Success = True
                Else
                    Success = SetLedgerData()
                    ' The layout choice is saved only after the grid was filled successfully.
                    If Success Then _COMN_FUNC.SetWinRepCtrlData(layoutMainCtrl, _REP_TAG, CMB_LAY_OUT.Text, _USERID, _CONN, False)
                End If
            Else
                ' An empty result cuts the grid back to its header row.
                flxLedger.Rows.Count = 1
                If Not ColPopulate Then DevExpress.XtraEditors.XtraMessageBox.Show("There is no data.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            ' The note manager and the extra ledger columns are set up on every path that does not
            ' throw, including an empty result.
            Dim noteManager As CellNoteManager = New CellNoteManager(flxLedger)
            AddLedgerColumns()

        Catch ex As Exception
            Success = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[LoadLedger]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' The cursor is restored even after an error.
            Cursor = Cursors.Default
        End Try
        Return Success
    End Function


    ''' <summary>
    ''' Builds the output table: the company header columns, then the ledger columns, then BALANCE,
    ''' with one output row per ledger row in the order returned.
    ''' </summary>
    Private Function PopulateData(ColPopulate As Boolean) As System.Data.DataTable
        Dim outBoundTble As New DataTable
        Dim HeaderTble As New DataTable
        Dim nRow As DataRow
        Dim TotDr, TotCr, TotBalance As Double
        Dim AcId As Integer = 0
        TotDr = 0 : TotCr = 0 : TotBalance = 0
        Try
            ' Reset drops the old columns as well as the rows, so nothing from the previous output
            ' schema remains before _reportTble is replaced.
            Me._reportTble.Reset()
            Me._reportTble.Clear()
            HeaderTble = _Services.GetCompanyXReportHeader(CHK_CMB_COMP.EditValue, _CONN, _COMPANYID)
           ' _reportTble now holds the raw ledger rows; LoadLedger overwrites it again with the
           ' table returned here.
           _reportTble=GetLedgerData(ColPopulate)

            ' If the selected companies have no header, the current company's header is used
            ' instead.
            If HeaderTble.Rows.Count = 0 Then
                HeaderTble = _Services.GetCompanyXReportHeader(_COMPANYID, _CONN, _COMPANYID)
            End If
            ' Header and ledger column names must all differ, and the ledger must not already have
            ' a BALANCE column; otherwise Columns.Add throws and the load fails.
            For Each Column As DataColumn In HeaderTble.Columns
                outBoundTble.Columns.Add(Column.ColumnName, Column.DataType)
            Next
            For Each Column As DataColumn In _reportTble.Columns
                outBoundTble.Columns.Add(Column.ColumnName, Column.DataType)
            Next
            outBoundTble.Columns.Add("BALANCE", GetType(System.Double)).DefaultValue = 0

            For Each Row As DataRow In _reportTble.Rows
                nRow = outBoundTble.NewRow
                For Each Column As DataColumn In HeaderTble.Columns
                    ' Every ledger row gets the same header values, taken from the first header
                    ' row only. Once the ledger has rows, HeaderTble must hold at least one row;
                    ' otherwise Rows(0) throws and the error is passed to the caller after the
                    ' message.
                    nRow(Column.ColumnName) = HeaderTble.Rows(0).Item(Column.ColumnName)
                Next
                For Each Column As DataColumn In _reportTble.Columns
                    nRow(Column.ColumnName) = Row.Item(Column.ColumnName)
                Next

                If AcId <> Val(Row.Item("AC_ID")) Then
                    AcId = Val(Row.Item("AC_ID"))
                End If

                ' The balance runs across every row in order. For example, DR 500 gives 500, and
                ' then CR 800 gives -300.
                TotBalance += (Val(Row.Item("DRAMT")) - Val(Row.Item("CRAMT")))
                ' Only the magnitude is stored, so -300 appears as 300 and BALANCE alone does not
                ' show which side the balance is on.
                nRow("BALANCE") = Math.Abs(TotBalance)
                outBoundTble.Rows.Add(nRow)
            Next
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[PopulateData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ' The error is passed on so LoadLedger reports failure instead of using a partial
            ' table.
            Throw
        Finally
            nRow = Nothing
            ' The header values were already copied into the output rows, so the header table can
            ' be disposed here.
            HeaderTble.Dispose()
        End Try
        Return outBoundTble
    End Function

#End Region

End Class
