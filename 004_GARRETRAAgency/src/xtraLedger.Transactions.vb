' Handles the ledger grid's interactive side: building the search-column list, finding a row by
' text prefix, opening a detail row's source transaction or another ledger, deleting its
' garretra_agency rows, and writing back edits to its Tally and slip cells. A detail row is
' identified by its grid cells, mainly MNUTYPE and COID, plus BILID when the menu type is 10001
' and SLPID otherwise. The grid's double-click and key handlers trigger the same button clicks the
' toolbar uses. So opening, reloading and deleting all follow the same paths.
Imports RaldaDor
Imports GARRETRA.Common.Enumerations
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraBars.Ribbon
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraReports.UI
Imports GARRETRA.Core
Imports GARRETRA.Common


Partial Public Class xtraLedger
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Clears CMB_SRCH_COL and fills it with the name of every grid column, fixed or not, in upper
    ''' case. Search later looks the grid column up by the combo's text.
    ''' </summary>
    Private Sub AddLedgerColumns()
        Try
            With Me.CMB_SRCH_COL
                .Properties.Items.Clear()
                .Properties.BeginUpdate()
                For i = 0 To Me.flxLedger.Cols.Count - 1
                    .Properties.Items.Add(Me.flxLedger.Cols(i).Name.ToUpper)
                Next
                .Properties.EndUpdate()
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[AddLedgerColumns]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Scans down from the row below the current one and stops at the first row whose displayed
    ''' text in the chosen column starts with the search text, ignoring case. Repeated clicks
    ''' therefore step to the next match. The scan does not wrap, and when nothing matches the
    ''' selection stays where it was.
    ''' </summary>
    Private Sub Search()
        ' Starting one row below the current row is what lets a second search move past a match it
        ' has already found.
        Dim SEARCHRNO As Integer = Me.flxLedger.Row + 1
        Dim SEARCHTXTLEN As Integer = Me.TXT_SRCH_TXT.Text.Length
        Try

            Me.PBAR_SRCH.Enabled = True
            With Me.flxLedger
                For SEARCHRNO = SEARCHRNO To .Rows.Count - 1
                    ' Mid$ takes the first SEARCHTXTLEN characters of the cell. For example, with
                    ' the text "ab" and the cell "ABC LTD", "AB" equals "AB" and the row matches.
                    ' With an empty search text both sides are "", so the next row always matches.
                    ' An exception raised by the column lookup is reported by the Catch below.
                    If Microsoft.VisualBasic.Mid$(.GetDataDisplay(SEARCHRNO, .Cols(Me.CMB_SRCH_COL.Text).Index), 1, SEARCHTXTLEN).ToUpper = CType(Me.TXT_SRCH_TXT.Text.ToUpper, String) Then
                        .Row = SEARCHRNO
                        .Col = .Cols(Me.CMB_SRCH_COL.Text).Index
                        Exit For
                    End If
                Next
            End With

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Search]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' Runs in Finally, so the progress bar is turned off after a match, after no match and
            ' after an error.
            Me.PBAR_SRCH.Enabled = False
        End Try
    End Sub

    Private Sub xtraLedger_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        SetGrdCols()
    End Sub

    ''' <summary>
    ''' Opens the report designer on _xtraLedgerrepo and then rebuilds the report document. It then
    ''' reloads the layout list and reapplies the stored control data for the layout now selected in
    ''' CMB_LAY_OUT.
    ''' </summary>
    Private Sub BarButtonItem2_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs)

        XtraReportDesignerExtensions.ShowDesignerDialog(_xtraLedgerrepo)
        _xtraLedgerrepo.CreateDocument(True)

        _COMN_FUNC.LoadLayouts(CMB_LAY_OUT, _REPX_PATH, _REPX_FILE, True, False, 0, Nothing, False)
        _COMN_FUNC.SetWinRepCtrlData(layoutMainCtrl, _REP_TAG, CMB_LAY_OUT.Text, _USERID, _CONN, False)

    End Sub

    ''' <summary>
    ''' Switches to the second tab page and collapses layctrl before building the preview. btnPrint
    ''' is enabled only when SetPreview returns True. Both load buttons are disabled while the
    ''' preview is shown, and btnBack is enabled.
    ''' </summary>
    Private Sub btnPreview_Click(sender As System.Object, e As System.EventArgs) Handles btnPreview.Click
        TABCTRL.SelectedTabPageIndex = 1
        Me.layctrl.Expanded = False
        Try
            Me.Cursor = Cursors.WaitCursor
            Me.btnPrint.Enabled = SetPreview()
            Me.btnBack.Enabled = True
            Me.btnLoad.Enabled = False
            Me.btnLoadTrans.Enabled = False
        Catch ex As Exception
            XtraMessageBox.Show("[btnPreview_Click]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Opens the document behind the selected DETAIL row. Nothing happens when no row is selected
    ''' or when the current column is tally or SLIPNO. Nothing happens either for menu types other
    ''' than 10001, 3001 and 3002. Menu type 10001 opens the bill from BILID; 3001 and 3002 open a
    ''' payment.
    ''' </summary>
    Private Sub LoadTransactions()
        Dim compid As Integer
        Dim usrid As Integer
        Dim mnuid As Integer
        Dim billid As Integer
        Dim slpid As Integer
        Dim vhrno As Integer
        Dim ahid As Integer
        Dim accid As Integer
        Dim slipno As String = ""
        Dim dc As New CheckRepairData
        Try
            Me.Cursor = Cursors.WaitCursor
            With Me.flxLedger
                ' Return inside Try still runs the Finally block, so the wait cursor is always
                ' reset.
                If .Row < 0 Then Return
                Select Case .Col
                    Case .Cols("tally").Index, .Cols("SLIPNO").Index
                        Exit Sub
                End Select
                If .GetDataDisplay(.Row, "TYPES").ToUpper = "DETAIL" Then
                    compid = Val(.GetDataDisplay(.Row, "COID"))
                    usrid = Val(.GetDataDisplay(.Row, "USRID"))
                    mnuid = Val(.GetDataDisplay(.Row, "MNUTYPE"))
                    vhrno = Val(.GetDataDisplay(.Row, "VHNO"))
                    ahid = Val(.GetDataDisplay(.Row, "REFACID"))
                    accid = Val(.GetDataDisplay(.Row, "AC_ID"))
                    slipno = .GetDataDisplay(.Row, "SLIPNO")
                    Select Case mnuid
                        Case 10001
                            billid = Val(.GetDataDisplay(.Row, "BILID"))
                            ' The bSpecietax setting chooses which purchase form shows the bill:
                            ' xtraPurchdetails when the value is "1", otherwise xtraPurchase.
                            If _CONFIG.GetTagValue(ConfigTags.bSpecietax, _CONN, 0) = "1" Then
                                Dim xobj As New xtraPurchdetails(_Services.GetConnectedDatabaseName)
                                xobj.xShow(Me.MdiParent, compid, usrid, mnuid, _ACYEAR, billid)
                            Else
                                Dim xobj As New xtraPurchase(_Services.GetConnectedDatabaseName)
                                xobj.XShow(Me.MdiParent, compid, usrid, mnuid, _ACYEAR, billid)
                            End If
                        Case 3002, 3001
                            slpid = Val(.GetDataDisplay(.Row, "SLPID"))
                            ' PaymentData receives the row's slip id, voucher number, account ids
                            ' and slip text and returns the slip id to open. A result of 0 means
                            ' no payment form is opened.
                            slpid = dc.PaymentData(slpid, mnuid, vhrno, compid, ahid, accid, slipno, _CONN)
                            If slpid <> 0 Then
                                Dim xobj As New xtraagpay(_Services.GetConnectedDatabaseName)
                                xobj.LoadMe(Me.MdiParent, mnuid, _ACYEAR, usrid, slpid, compid, True)
                            End If
                    End Select
                End If
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[LoadTransactions]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dc = Nothing
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btnLoadTrans_Click(sender As System.Object, e As System.EventArgs) Handles btnLoadTrans.Click
        LoadTransactions()
    End Sub

    Private Sub flxLedger_DoubleClick(sender As Object, e As System.EventArgs) Handles flxLedger.DoubleClick
        Me.btnLoadTrans.PerformClick()
    End Sub

    ''' <summary>
    ''' Ctrl+Enter opens the transaction and Shift+Enter opens the ledger of the row's reference
    ''' account. Ctrl+Shift+Delete asks for confirmation, with No as the default, and the grid is
    ''' reloaded through btnLoad only when the delete reports success.
    ''' </summary>
    Private Sub flxLedger_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles flxLedger.KeyDown

        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Enter Then
            btnLoadTrans.PerformClick()
        End If

        If e.Control = False And e.Shift = True And e.Alt = False And e.KeyCode = Keys.Enter Then
            btnLoadLedger.PerformClick()
        End If

        If e.Control = True And e.Shift = True And e.Alt = False And e.KeyCode = Keys.Delete Then
            If XtraMessageBox.Show("Are you sure you want to delete this entry from ledger?", My.Application.Info.Title & " - Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                If RemoveLedgerData() = True Then
                    Me.btnLoad.PerformClick()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Deletes database rows for the grid's current row and returns the result of ExecuteQuery. It
    ''' returns False when the id column reads 0, since no SQL is then built. For example, MNUTYPE
    ''' 3001, COID 2 and SLPID 57 produce "delete from garretra_agency where (MenuType=3001) and
    ''' (CompanyID=2) and (slipid=57); commit;".
    ''' </summary>
    Private Function RemoveLedgerData() As Boolean
        RemoveLedgerData = False
        Dim mnutype As Integer = 0
        Dim compid As Integer = 0
        Dim billid As Integer = 0
        Dim rno As Integer = Me.flxLedger.Row
        Dim sqlStr As String = ""
        Try
            With Me.flxLedger

                mnutype = Val(.GetDataDisplay(rno, "MNUTYPE"))
                compid = Val(.GetDataDisplay(rno, "COID"))

                If mnutype = 10001 Then
                    billid = Val(.GetDataDisplay(rno, "BILID"))
                    If billid <> 0 Then
                        ' This removes every garretra_agency row for this menu type, company and
                        ' bill, not only the line shown in the grid.
                        sqlStr = "delete from garretra_agency where (MenuType=" & mnutype &
                                                               ") and (CompanyID=" & compid &
                                                               ") and (BillID=" & billid & "); commit;"
                    End If
                Else
                    ' Every menu type other than 10001 is keyed by the SLPID cell.
                    billid = Val(.GetDataDisplay(rno, "SLPID"))
                    If billid <> 0 Then
                        sqlStr = "delete from garretra_agency where (MenuType=" & mnutype &
                                                               ") and (CompanyID=" & compid &
                                                               ") and (slipid=" & billid & "); commit;"
                    End If
                End If

            End With

            If sqlStr.Trim.Length > 0 Then
                ' The caller in the KeyDown handler reloads the grid only when this returns True.
                RemoveLedgerData = _Services.ExecuteQuery(sqlStr, True, _CONN)
            End If

        Catch ex As Exception
            RemoveLedgerData = False
            XtraMessageBox.Show("[RemoveLedgerData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function

    ''' <summary>
    ''' Writes the current DETAIL row's Tally checkbox or slip text back to the database; colIndex
    ''' says which of the two was edited. It returns True only when a query was built and
    ''' ExecuteQuery reported success. Other columns and other menu types leave it False.
    ''' </summary>
    Private Function UpdateData(ByVal colIndex As Integer) As Boolean
        UpdateData = False
        Dim compid As Integer
        Dim mnutype As Integer
        Dim vid As Integer
        Dim sqlStr As String = ""
        Dim newVal As String = "0"
        Try
            Me.Cursor = Cursors.WaitCursor
            With Me.flxLedger

                If .Row < 0 Then Exit Function
                If .GetDataDisplay(.Row, "TYPES").ToUpper = "DETAIL" Then

                    compid = Val(.GetDataDisplay(.Row, "COID"))
                    mnutype = Val(.GetDataDisplay(.Row, "MNUTYPE"))


                    ' A checked cell stores '1' and an unchecked one stores '0'. The Tally filter
                    ' depends on menu type: 10001 rows use BillID, and 3001 and 3002 rows use
                    ' slipid, always together with MenuType and CompanyID.
                    If colIndex = .Cols("TALLY").Index Then
                        If .GetCellCheck(.Row, colIndex) = CheckEnum.Checked Then
                            newVal = "1"
                        Else
                            newVal = "0"
                        End If

                        Select Case mnutype
                            Case 10001
                                vid = Val(.GetDataDisplay(.Row, "BILID"))
                                sqlStr = "update garretra_agency set Tallied='" & newVal & "' where (BillID=" & vid & ") and (MenuType=" & mnutype & ") and (CompanyID=" & compid & "); commit;"
                                ' Purchase bills also get the same flag in billmaster.Upd, for the
                                ' bill whose TrnasID equals BILID. Both statements are sent in one
                                ' query string.
                                sqlStr &= "update billmaster set Upd='" & newVal & "' where (TrnasID=" & vid & "); commit;"
                            ' Payment entries update only garretra_agency.
                            Case 3002, 3001
                                vid = Val(.GetDataDisplay(.Row, "SLPID"))
                                sqlStr = "update garretra_agency set Tallied='" & newVal & "' where (slipid=" & vid & ") and (MenuType=" & mnutype & ") and (CompanyID=" & compid & "); commit;"
                        End Select

                        If sqlStr.Trim.Length > 0 Then
                            UpdateData = _Services.ExecuteQuery(sqlStr, True, _CONN)
                        End If

                    ElseIf colIndex = .Cols("SLIPNO").Index Then
                        ' The slip text is trimmed and upper-cased before it is stored, so " ab12
                        ' " becomes "AB12". EscapeString then escapes it before it is placed
                        ' inside quotes.
                        newVal = .GetDataDisplay(.Row, colIndex).Trim.ToUpper
                        newVal = MySqlHelper.EscapeString(newVal)

                        Select Case mnutype
                            Case 10001
                                vid = Val(.GetDataDisplay(.Row, "BILID"))
                                sqlStr = "update garretra_agency set Slips='" & newVal & "' where (BillID=" & vid & ") and (MenuType=" & mnutype & ") and (CompanyID=" & compid & "); commit;"
                            Case 3002, 3001
                                vid = Val(.GetDataDisplay(.Row, "SLPID"))
                                sqlStr = "update garretra_agency set Slips='" & newVal & "' where (slipid=" & vid & ") and (MenuType=" & mnutype & ") and (CompanyID=" & compid & "); commit;"
                        End Select

                        If sqlStr.Trim.Length > 0 Then
                            UpdateData = _Services.ExecuteQuery(sqlStr, True, _CONN)
                        End If


                    End If
                End If
            End With
        Catch ex As Exception
            UpdateData = False
            XtraMessageBox.Show("[LoadTransactions]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' The Finally block returns focus to the grid after the write, so the grid's keyboard
            ' shortcuts work again straight away.
            Me.Cursor = Cursors.Default
            Me.flxLedger.Focus()
            Me.flxLedger.Select()
        End Try
    End Function

    ''' <summary>
    ''' Passes focus on to the control of the active page: the grid on page 0 and the print control
    ''' on page 1.
    ''' </summary>
    Private Sub TABCTRL_GotFocus(sender As Object, e As System.EventArgs) Handles TABCTRL.GotFocus

        Select Case TABCTRL.SelectedTabPageIndex
            Case 0 : Me.flxLedger.Select()
            Case 1 : Me.PRNTCTRL.Select()
        End Select


    End Sub

    ''' <summary>
    ''' Opens a new xtraLedger for the row's REFACID account. It carries over this form's company
    ''' selection and date range text. Unlike LoadTransactions, the TYPES test here is
    ''' case-sensitive and requires the row index to be above 0.
    ''' </summary>
    Private Sub btnLoadLedger_Click(sender As System.Object, e As System.EventArgs) Handles btnLoadLedger.Click
        Try
            With Me.flxLedger
                If .Row > 0 Then
                    If .GetDataDisplay(.Row, "TYPES") = "DETAIL" Then
                        Dim bsid As Integer = Val(.GetDataDisplay(.Row, "REFACID"))

                        Dim ldgr As New xtraLedger(_Services.GetConnectedDatabaseName)
                        ldgr.xShow(Me.MdiParent, _COMPANYID, _REP_TAG, _REPX_PATH, _REPX_FILE, _USERID, _ACYEAR, bsid, Me.CHK_CMB_COMP.EditValue, Me.TXT_FRM_DT.Text, Me.TXT_TO_DT.Text)

                    End If
                End If
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[btnLoadLedger_Click]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub

    Private Sub BTN_SRCH_SRCH_Click(sender As System.Object, e As System.EventArgs) Handles BTN_SRCH_SRCH.Click
        ' The progress bar is reset and enabled before Search runs; Search disables it again when
        ' it finishes.
        Me.PBAR_SRCH.Reset()
        Me.PBAR_SRCH.Enabled = True
        Search()
    End Sub

    ''' <summary>
    ''' Shared by TXT_ACCOUNT and TXT_REFERENCE. Whenever the text becomes blank, the box's Tag is
    ''' set back to 0.
    ''' </summary>
    Private Sub TXT_ACCOUNT_TextChanged(sender As System.Object, e As System.EventArgs) Handles TXT_ACCOUNT.TextChanged, TXT_REFERENCE.TextChanged
        If CType(sender, TextEdit).Text.Trim.Length = 0 Then
            CType(sender, TextEdit).Tag = 0
        End If
    End Sub

    ''' <summary>
    ''' On activation, focus returns to the grid only when it has more than one row.
    ''' </summary>
    Private Sub xtraLedger_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        If Me.flxLedger.Rows.Count > 1 Then
            Me.flxLedger.Focus()
            Me.flxLedger.Select()
        End If
    End Sub

End Class
