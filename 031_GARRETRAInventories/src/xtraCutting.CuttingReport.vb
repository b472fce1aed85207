' Loads a saved cutting voucher from MySQL into the form's header fields and the FLX grid, and
' provides helpers that total grid columns and set a flag on the voucher's lot. LoadCuttingReport
' turns the voucher number typed in TXT_VHNO into a record id through _Services.EntryExist. It
' then runs one joined query, fills the header controls and one grid row per detail row, and
' finally calls CalculateFinish(0). The totals helpers read data rows from index 1 using the
' column indexes held in _fcol. SetLotClearFlag relies on CMB_LOT's Tag and Text, which
' LoadCuttingReport fills. Each method shows errors in a message box prefixed with its own name
' and does not rethrow them.
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient
Imports GARRETRA.Listers.GARRETRALister

Partial Public Class xtraCutting
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Variables"
    ''' <summary>
    ''' Each field is an FLX column index, so every grid read and write through _fcol lands in the
    ''' column these values name.
    ''' </summary>
    Private Structure fcol
        Dim srno As Integer
        Dim dqty As Integer
        Dim qty As Integer
        Dim shrt_per As Integer
        Dim cut As Integer
        Dim fold As Integer
        Dim actulpcs As Integer
        Dim pcs As Integer
        Dim seconds As Integer
        Dim outcut As Integer
        Dim mshort As Integer
        Dim cutpcs As Integer
        Dim fmtrs As Integer
        Dim gpid As Integer
        Dim takarow As Integer
        Dim contakarow As Integer
        Dim outid As Integer
    End Structure
#End Region

#Region "Load & Calculate"
    ''' <summary>
    ''' Adds the pieces cell of every data row, so rows holding 10 and 12 give 22. If a cell can't
    ''' be converted, the message is shown and the sum built up to that row is returned.
    ''' </summary>
    Private Function GetTotalFreshPieces() As Integer
        Dim mtotpcs As Integer = 0
        Try
            With Me.FLX
                ' Row 0 is the grid's header row, so counting starts at 1. When only the header
                ' row exists, the loop doesn't run and 0 is returned.
                For i As Integer = 1 To .Rows.Count - 1
                    mtotpcs += .Item(i, _fcol.pcs)
                Next
            End With

        Catch ex As Exception
            XtraMessageBox.Show("[GetTotalFreshPieces]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return mtotpcs

    End Function
    ''' <summary>
    ''' Works like GetTotalFreshPieces but sums as Double so decimals are kept: "12.50" plus "7.25"
    ''' gives 19.75.
    ''' </summary>
    Private Function GetTotalFreshMeters() As Double
        Dim mtotmtrs As Double = 0
        Try
            With Me.FLX
                For i As Integer = 1 To .Rows.Count - 1
                    mtotmtrs += .Item(i, _fcol.fmtrs)
                Next
            End With

        Catch ex As Exception
            XtraMessageBox.Show("[GetTotalFreshMeters]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return mtotmtrs
    End Function
    ''' <summary>
    ''' Writes flg into pbill_id of the btrans row that matches both the lot id in CMB_LOT.Tag and
    ''' the lot text. An update that matches no row changes nothing.
    ''' </summary>
    Private Sub SetLotClearFlag(flg As Integer)
        Dim qrystr As String = ""
        Try
            qrystr = "update btrans set pbill_id=" & flg & " where (billtransid=" & CMB_LOT.Tag & ") and (lotno='" & MySqlHelper.EscapeString(CMB_LOT.Text) & "');"
            _COMNFNC.ExecuteQry(qrystr, _CONN)

        Catch ex As Exception
            XtraMessageBox.Show("[SetLotClearFlag]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Returns True only when the voucher exists and the query returns at least one detail row.
    ''' Every other path returns False.
    ''' </summary>
    Private Function LoadCuttingReport() As Boolean
        Dim result As Boolean = False
        Dim qrystr As String = ""
        Dim dt_head As New DataTable
        Dim mvno As Integer = Val(TXT_VHNO.Text)
        Dim mcnt As Integer = 0

        Try
            ' The value EntryExist returns replaces the typed number and is used below as
            ' cutting.trnasid. The lookup is scoped to the current menu type and company, and a
            ' result of 0 or less is treated as not found.
            mvno = _Services.EntryExist("cutting", "menutype=" & _MENU_TYPE & " And coid=" & _COMPANYID & " And vhno=" & mvno, Nothing, False)
            If mvno <= 0 Then
                XtraMessageBox.Show("Voucher number doesn't exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                TXT_DATE.SelectAll()
                TXT_DATE.Focus()
                ' Exit Function still runs the Finally block, so the table is disposed and the
                ' cursor reset even on this early return.
                Exit Function
            Else
                Me.Cursor = Windows.Forms.Cursors.WaitCursor
                Call ClearControl(False)

                ' The inner join repeats the header columns on every detail row, so a voucher with
                ' no detail rows returns nothing and takes the else branch. The aliases give the
                ' detail qty and pcs names that can't be confused with columns pulled in by the
                ' two * selections. The left joins keep the voucher even when an account is
                ' missing, and ifnull turns a missing weaver into a single space. Ordering by srno
                ' makes grid rows follow serial order.
                qrystr = "select upper(concat(book.acname,' [',book.accode,']')) as book,upper(concat(party.acname,' [',party.accode,']')) as party,ifnull(weaver.acname,space(1)) as weaver,cutting.TRNASID AS CUTID,cutting.*,cutting_trans.*,cutting_trans.qty as fin_qty,cutting_trans.pcs as fin_pcs from cutting inner join cutting_trans on (cutting.trnasid = cutting_trans.bilid) left outer join accountmaster book on (cutting.bookid = book.trnasid) left outer join accountmaster party on (cutting.partyid = party.trnasid) left outer join accountmaster weaver on (cutting.weaverid = weaver.trnasid) where (cutting.trnasid=" & mvno & ") order by cutting_trans.srno;"
                dt_head = _COMNFNC.GetData(qrystr, _CONN, False)
                If dt_head.Rows.Count > 0 Then
                    With Me.FLX
                        ' One extra row is kept for the header, so detail row k (mcnt = k) is
                        ' written to grid row k.
                        .Rows.Count = dt_head.Rows.Count + 1
                        .BeginUpdate()
                        If dt_head.Rows.Count > 0 Then
                            For Each mrow As DataRow In dt_head.Rows
                                mcnt += 1
                                ' Header values are the same on every joined row, so they are read
                                ' only from the first row.
                                If mcnt = 1 Then
                                    TXT_BOOK.Text = mrow("BOOK")
                                    TXT_BOOK.Tag = mrow("BOOKID")

                                    TXT_PARTY.Text = mrow("party")
                                    TXT_PARTY.Tag = mrow("PARTYID")

                                    TXT_VHNO.Text = mrow("VHNO")
                                    TXT_VHNO.Tag = Val(mrow("CUTID"))

                                    TXT_CARDNO.Text = mrow("CARDNO")
                                    ' A date value that Date.Parse can't read raises an exception,
                                    ' which the Catch below reports, and the load returns False.
                                    TXT_DATE.EditValue = Date.Parse(mrow("DATES"))

                                    CMB_LOT.Text = mrow("LOTNO")
                                    CMB_LOT.Tag = Val(mrow("GPID"))

                                    TXT_WEAVER.Text = mrow("weaver")
                                    TXT_WEAVER.Tag = Val(mrow("WEAVERID"))

                                    TXT_DESGNO.Text = mrow("DESIGN")

                                    TXT_PRODUCT.Text = mrow("SCREEN")
                                    TXT_PRODUCT.Tag = Val(mrow("ITMID"))

                                    TXT_GRY_QUAL.Text = mrow("GREYQUAL").ToString()
                                    TXT_GRY_QUAL.Tag = Val(mrow("GREYITMID"))

                                    ' Numbers go through Val and a fixed format, so 12.5 is shown
                                    ' as "12.50" and amounts always show two decimals.
                                    TXT_CUT.Text = Val(mrow("CUT")).ToString("0.00")
                                    TXT_CUT_SHRT.Text = Val(mrow("CUTSHRT")).ToString("0.00")

                                    TXT_GRY_MTRS.Text = Val(mrow("GRY_MTR")).ToString("0.00")
                                    TXT_GRY_RATE.Text = Val(mrow("GRY_RATE")).ToString("0.00")
                                    TXT_GRY_GAMT.Text = Val(mrow("GRY_GAMT")).ToString("0.00")
                                    TXT_GRY_DIS.Text = Val(mrow("GRY_DISC")).ToString("0.00")
                                    TXT_GRY_NAMT.Text = Val(mrow("GRY_NETAMT")).ToString("0.00")

                                    TXT_PRO_MTRS.Text = Val(mrow("PRO_MTR")).ToString("0.00")
                                    TXT_PRO_RATE.Text = Val(mrow("PRO_RATE")).ToString("0.00")
                                    TXT_PRO_GAMT.Text = Val(mrow("PRO_GAMT")).ToString("0.00")
                                    TXT_PRO_DIS.Text = Val(mrow("PRO_DISC")).ToString("0.00")
                                    TXT_PRO_NAMT.Text = Val(mrow("PRO_NETAMT")).ToString("0.00")

                                    TXT_SND_PCS.Text = Val(mrow("SECD_PCS")).ToString("0")
                                    TXT_SND_RATE.Text = Val(mrow("SECD_RATE")).ToString("0.00")
                                    TXT_SND_AMT.Text = Val(mrow("SECD_AMT")).ToString("0.00")

                                    TXT_CUT_CHRGS.Text = Val(mrow("CUT_CHRGE")).ToString("0.00")
                                    TXT_INTEREST.Text = Val(mrow("INTEREST")).ToString("0.00")
                                    TXT_CST_BASIC.Text = Val(mrow("CST_BASIC")).ToString("0.00")
                                    TXT_CST_RATE_MTRS.Text = Val(mrow("CST_RATE_MTR")).ToString("0.00")
                                    TXT_CST_RATE_PCS.Text = Val(mrow("CST_RATE_PCS")).ToString("0.00")
                                    TXT_CST_MARGIN.Text = Val(mrow("MRGIN")).ToString("0.00")
                                    TXT_CST_SLE_RATE.Text = Val(mrow("SALE_RATE")).ToString("0.00")
                                    TXT_CST_INCOM_PCS.Text = Val(mrow("NET_INCOME")).ToString("0.00")

                                    TXT_DHARA.Text = Val(mrow("DHARA")).ToString("0.00")
                                    TXT_BOX.Text = Val(mrow("BOX")).ToString("0")
                                    TXT_PACKING.Text = Val(mrow("PACKING")).ToString("0.00")

                                End If

                                ' The serial number is padded to three digits, so 7 becomes "007".
                                .Item(mcnt, _fcol.srno) = Val(mrow("SRNO")).ToString("000")
                                .Item(mcnt, _fcol.cut) = Val(mrow("CUT")).ToString("0.00")
                                .Item(mcnt, _fcol.dqty) = Val(mrow("DQTY")).ToString("0.00")
                                .Item(mcnt, _fcol.qty) = Val(mrow("fin_qty")).ToString("0.00")
                                .Item(mcnt, _fcol.mshort) = Val(mrow("MSHORT")).ToString("0.00")
                                .Item(mcnt, _fcol.shrt_per) = Val(mrow("SHRT_PER")).ToString("0.00")
                                .Item(mcnt, _fcol.seconds) = Val(mrow("SECONDS")).ToString("0")
                                .Item(mcnt, _fcol.outcut) = Val(mrow("OUTCUT")).ToString("0")
                                .Item(mcnt, _fcol.fmtrs) = Val(mrow("FMTRS")).ToString("0.00")
                                .Item(mcnt, _fcol.actulpcs) = Val(mrow("FPCS")).ToString("0")
                                .Item(mcnt, _fcol.pcs) = Val(mrow("fin_pcs")).ToString("0")
                                .Item(mcnt, _fcol.fold) = Val(mrow("FOLD")).ToString("0.00")
                                .Item(mcnt, _fcol.gpid) = Val(mrow("GPID"))
                                ' These three values are stored without Val or formatting, so a
                                ' database null reaches the cell unchanged.
                                .Item(mcnt, _fcol.takarow) = mrow("TAKAROW")
                                .Item(mcnt, _fcol.contakarow) = mrow("CONTAKAROW")
                                .Item(mcnt, _fcol.outid) = mrow("OUTID")

                            Next
                        End If

                        .EndUpdate()
                        ' Runs only after every row is filled and redrawing has resumed, so it
                        ' sees the complete grid.
                        Call CalculateFinish(0)
                    End With
                    result = True
                Else
                    ' With no rows, only the header row is left and False is returned without a
                    ' message.
                    FLX.Rows.Count = 1
                    result = False
                End If

            End If

        Catch ex As Exception
            result = False
            XtraMessageBox.Show("[LoadCuttingReport]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs on every path, including the early exit and errors, so the table is always
            ' released and the wait cursor always cleared.
            dt_head.Dispose()
            Me.Cursor = Windows.Forms.Cursors.Default
        End Try
        Return result

    End Function
#End Region

End Class
