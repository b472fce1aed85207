' Prints the payment voucher or revision for the broker held in flx_entry.Tag, and totals the rows
' of the flx_entry grid for the rest of the form. PrintCall takes one of two print paths depending
' on configuration, and the revision path uses GetSlipIDs to build comma-separated slip lists from
' the database. The remaining functions each scan the grid from row 1 down and pick rows by their
' trid, typeid, bchqdt and ALBehavior cells. Typeid 0 rows are summed as bills, typeid -1 rows as
' payments, and rows with a positive typeid are checked for RGB/RGP. Each method catches its own
' exceptions, shows a warning box tagged with its name, and returns a fallback value instead of
' throwing.
Imports GARRETRA.Core
Imports GARRETRA.Common
Imports RaldaDor
Imports MySql.Data.MySqlClient
Imports GARRETRA.Printer
Imports System.Data.DataTable
Imports GARRETRA.Printing

Partial Public Class xtraagpay
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' The revisionPrinting config tag chooses the path. When it is 1, the Printer class prints
    ''' using slip lists for the current broker. Otherwise frmPreview prints, and the
    ''' salesagencyprintlayout tag selects the PAY_TAG or AGPAY_VIEW model. Both paths do nothing
    ''' when TXT_DATE.Tag is zero.
    ''' </summary>
    Private Sub PrintCall()
        Dim revid As Integer = 0
        Dim nxtSeries As Integer = 0
        Dim printdialog As printddialogfrm

        Try

            Me.Cursor = Cursors.WaitCursor

            ' The chosen layout is saved as the default for this menu and company before printing,
            ' so it is stored even if the user later cancels.
            If CMB_LAYOUT.Text.Trim.Length > 0 Then
                _COMNFUNC.SetDefaultPrintFormat(MENU_TYPE, COMPANY_ID, CMB_LAYOUT.Text, _CONN)
            End If

            If Val(_CNFGREADER.GetTagValue(Enumerations.ConfigTags.revisionPrinting, _CONN)) = 1 Then
                If Val(TXT_DATE.Tag) <> 0 Then
                    ' The revision path passes TXT_DATE.Tag both to the Printer constructor and as
                    ' the current id for GetSlipIDs.
                    Dim newprinter As New Printer.Printer(_CONN, GARRETRA.Common.Enumerations.PRINTMODEL.TDS, Val(TXT_DATE.Tag), MENU_TYPE, COMPANY_ID)

                    newprinter.ReportLayoutRepxFileName = CMB_LAYOUT.Text
                    ' The "all" list holds every slip of the broker, and the "old" list leaves out
                    ' the current one. For broker slips 3, 5 and 8 with current id 5, this gives
                    ' "3,5,8" and "3,8".
                    newprinter.ReportAllTrasactionIDs = GetSlipIDs(True, Val(TXT_DATE.Tag))
                    newprinter.ReportOldTrasactionIDs = GetSlipIDs(False, Val(TXT_DATE.Tag))
                    newprinter.ReportPrint(Me.MdiParent, Enumerations.PrintMethod.PrintDialog)
                End If

            Else
                ' flx_entry.Tag is passed to frmPreview as the transaction id and TXT_DATE.Tag as
                ' the series. These are the same two tags GetSlipIDs and GetPrimeryBillDate read.
                revid = Val(flx_entry.Tag)
                nxtSeries = Val(TXT_DATE.Tag)

                If nxtSeries <> 0 Then

                    If Val(_CNFGREADER.GetTagValue(Enumerations.ConfigTags.salesagencyprintlayout, _CONN)) = 0 Then

                        ' The two branches are the same except for the print model passed to the
                        ' dialog and to prev.Print.
                        printdialog = New printddialogfrm(Enumerations.PRINTMODEL.PAY_TAG, "")

                        printdialog.ShowMeNow(Me.MdiParent, 3002, 0, AC_YEAR)

                        ' The preview is built only after the dialog is confirmed, and it copies
                        ' the preview flag, layout, copies and printer name from the dialog.
                        If printdialog.Cancelled = False Then
                            Dim prev As New frmPreview(_SERVICES.GetDBPrefix)

                            prev.BarCodeValue = "" : prev.CompanyID = 0 : prev.PrintPreview = printdialog.PrintPreview
                            prev.TransactionID = revid : prev.NetAmount = 0
                            prev.ReportLayout = printdialog.ReportLayOut : prev.Copies = printdialog.Copies
                            prev.InvoiceCaption = "PAYMENT VOUCHER"
                            prev.PrinterName = printdialog.PrinterName

                            If prev.Print(Me.MdiParent, Enumerations.PRINTMODEL.PAY_TAG, Enumerations.PRINTOPTION.ReportView, _CONN, Nothing, "", 0, revid, nxtSeries, False) = True Then


                            End If

                        End If
                    Else

                        printdialog = New printddialogfrm(Enumerations.PRINTMODEL.AGPAY_VIEW, "")

                        printdialog.ShowMeNow(Me.MdiParent, 3002, 0, AC_YEAR)

                        If printdialog.Cancelled = False Then
                            Dim prev As New frmPreview(_SERVICES.GetDBPrefix)

                            prev.BarCodeValue = "" : prev.CompanyID = 0 : prev.PrintPreview = printdialog.PrintPreview
                            prev.TransactionID = revid : prev.NetAmount = 0
                            prev.ReportLayout = printdialog.ReportLayOut : prev.Copies = printdialog.Copies
                            prev.InvoiceCaption = "PAYMENT VOUCHER"
                            prev.PrinterName = printdialog.PrinterName

                            If prev.Print(Me.MdiParent, Enumerations.PRINTMODEL.AGPAY_VIEW, Enumerations.PRINTOPTION.ReportView, _CONN, Nothing, "", 0, revid, nxtSeries, False) = True Then


                            End If

                        End If

                    End If


                End If

            End If

        Catch exp As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[PrintCall]" & vbNewLine & exp.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            Me.Cursor = Cursors.Default
            ' The cursor is reset in Finally, so it goes back to normal even when printing throws.
            printdialog = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Returns the distinct SlipIDs of recdtrn_trans_ag for the broker in flx_entry.Tag as a comma
    ''' list in ascending order. When allids is False, curentid is excluded. The result is "0" when
    ''' no rows match or the query fails, so callers never get an empty string.
    ''' </summary>
    Private Function GetSlipIDs(ByVal allids As Boolean, ByVal curentid As Integer) As String
        Dim slipids As String
        Dim strSQL As String
        Dim dsData As New DataTable

        slipids = "" : strSQL = ""

        Try

            If allids = True Then
                strSQL = "SELECT DISTINCT `recdtrn_trans_ag`.`SlipID` as ids FROM `recdtrn_trans_ag` WHERE (`recdtrn_trans_ag`.`Broker`='" & Val(flx_entry.Tag) & "') ORDER BY `recdtrn_trans_ag`.`SlipID`;"
            Else
                strSQL = "SELECT DISTINCT `recdtrn_trans_ag`.`SlipID` as ids FROM `recdtrn_trans_ag` WHERE (recdtrn_trans_ag.`SlipID`<>" & curentid & ") and (`recdtrn_trans_ag`.`Broker`='" & Val(flx_entry.Tag) & "') ORDER BY `recdtrn_trans_ag`.`SlipID`;"
            End If

            dsData = _SERVICES.ExecuteQuery(strSQL, _CONN).Tables(0)

            If dsData.Rows.Count > 0 Then

                ' The loop appends a comma after each id, and the following Mid call drops the
                ' last one: "3,5,8," becomes "3,5,8".
                For Each drDataRow As DataRow In dsData.Rows
                    slipids = slipids & drDataRow("ids") & ","
                Next

                slipids = Mid(slipids, 1, slipids.Length - 1)
            Else
                slipids = "0"
            End If

        Catch exp As Exception
            slipids = "0"
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetSlipIDs]" & vbNewLine & exp.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dsData.Dispose()
        End Try

        Return slipids
    End Function

    ''' <summary>
    ''' Returns the amount commission is calculated on, based on the payment total from
    ''' GetTotalPayment rather than the bill total. When the agency commission mode for TXT_SUPPLIER
    ''' is 0 and a positive GST percentage is entered, the GST share inside the gross is removed. In
    ''' every other case, and when the total is zero or negative, the total is returned as is. The
    ''' result is 0 if an exception occurs.
    ''' </summary>
    Private Function GetCommissionOnAmount(ByVal CalculateOnlythisVoucher As Boolean) As Double
        Dim retValue As Double = 0
        Dim totalGross As Double = 0
        Dim GSTBrokerGiven As Double = 0
        Dim calCommissonOn As Integer = 0

        Try

            totalGross = GetTotalPayment(CalculateOnlythisVoucher)

            If totalGross > 0 Then

                calCommissonOn = _COMNFUNC.GetAgencyCommissionOn(Val(TXT_SUPPLIER.Tag), _CONN)

                If calCommissonOn = 0 Then

                    'Gross
                    GSTBrokerGiven = Val(TXT_GST_PERC.Text)

                    If GSTBrokerGiven > 0 Then

                        ' This converts a percentage added on top into the share it forms of the
                        ' gross. Example: 18 gives 100*18/118 = 15.254, rounded to 15.25. With a
                        ' gross of 1000, 1000*15.25/100 = 152.5. Math.Round without a midpoint
                        ' mode rounds half to even, giving 152, so the result is 848.
                        GSTBrokerGiven = 100 * GSTBrokerGiven / (100 + GSTBrokerGiven)
                        GSTBrokerGiven = Math.Round(GSTBrokerGiven, 2, MidpointRounding.AwayFromZero)
                        retValue = totalGross - Math.Round(totalGross * GSTBrokerGiven / 100, 0)
                    Else
                        retValue = totalGross
                    End If

                Else

                    'Net
                    retValue = totalGross

                End If

            End If

        Catch exp As Exception
            retValue = 0
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetCommissionOnAmount]" & vbNewLine & exp.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        Return retValue

    End Function

    ''' <summary>
    ''' Sums the gst column over bill rows (typeid 0) of the current voucher (trid 0). Val turns
    ''' blank or non-numeric cells into 0.
    ''' </summary>
    Private Function GetTotalGST() As Double
        Dim totalVal As Double

        Try

            totalVal = 0
            With flx_entry
                For i As Integer = 1 To .Rows.Count - 1
                    If Val(.GetDataDisplay(i, fcolent.trid)) = 0 Then
                        If Val(.GetDataDisplay(i, fcolent.typeid)) = 0 Then
                            totalVal = totalVal + Val(.GetDataDisplay(i, fcolent.gst))
                        End If
                    End If
                Next

            End With

        Catch exp As Exception
            totalVal = 0
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetTotalGST]" & vbNewLine & exp.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        Return totalVal
    End Function

    ''' <summary>
    ''' When any current bill is dated on or after the cutoff that IsGSTBillSelected uses, the
    ''' amount is scaled by 100/105 and rounded to a whole number. For example, 2100 becomes 2000.
    ''' Otherwise the amount is returned unchanged.
    ''' </summary>
    Private Function GetGSTLessPayment(ByVal payamount As Double) As Double
        Dim totalVal As Double

        Try

            totalVal = 0

            If IsGSTBillSelected() = True Then
                totalVal = Math.Round(payamount / 105 * 100, 0)
            Else
                totalVal = payamount
            End If

        Catch exp As Exception
            totalVal = 0
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetGSTLessPayment]" & vbNewLine & exp.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        Return totalVal
    End Function

    ''' <summary>
    ''' True as soon as one current bill row has a bchqdt on or after the fixed cutoff date. If a
    ''' date does not parse, a warning is shown and False is returned unless an earlier row already
    ''' matched.
    ''' </summary>
    Private Function IsGSTBillSelected() As Boolean
        Dim retValue As Boolean = False

        Try

            With flx_entry
                For i As Integer = 1 To .Rows.Count - 1
                    If Val(.GetDataDisplay(i, fcolent.trid)) = 0 Then
                        If Val(.GetDataDisplay(i, fcolent.typeid)) = 0 Then

                            If Date.Parse(.GetDataDisplay(i, fcolent.bchqdt)) >= Date.Parse("01/07/2017") Then
                                retValue = True : Exit For
                            End If

                        End If
                    End If
                Next
            End With

        Catch exp As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[IsGSTBillSelected]" & vbNewLine & exp.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        Return retValue
    End Function

    ''' <summary>
    ''' True if any current row with a positive typeid has ALBehavior equal to RGB or RGP. The check
    ''' trims the value and ignores case.
    ''' </summary>
    Private Function IsRGExisted() As Boolean
        Dim retValue As Boolean = False
        Dim RegType As String

        Try

            With flx_entry
                For i As Integer = 1 To .Rows.Count - 1
                    If Val(.GetDataDisplay(i, fcolent.trid)) = 0 Then
                        If Val(.GetDataDisplay(i, fcolent.typeid)) > 0 Then
                            RegType = .GetDataDisplay(i, fcolent.ALBehavior).Trim.ToUpper
                            If RegType = "RGB" OrElse RegType = "RGP" Then
                                retValue = True : Exit For
                            End If
                        End If
                    End If
                Next
            End With


        Catch exp As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[IsRGExisted]" & vbNewLine & exp.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        Return retValue
    End Function

    ''' <summary>
    ''' Reads billdate from billmaster for the transaction id in flx_entry.Tag. Today's date is
    ''' returned when no row matches or the query fails.
    ''' </summary>
    Private Function GetPrimeryBillDate() As Date
        Dim billdate As Date = Now.Date
        Dim strSQL As String = ""
        Dim readData As DataTable = New DataTable
        Dim revId As Integer

        revId = Val(flx_entry.Tag)

        Try

            strSQL = "select billdate from billmaster where (trnasid=" & revId & ");"

            readData = _COMNFUNC.GetData(strSQL, _CONN, False)

            If readData.Rows.Count > 0 Then
                billdate = readData.Rows(0).Item("billdate")
            End If

        Catch exp As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetPrimeryBillDate]" & vbNewLine & exp.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' readData is disposed in Finally so the table is released on both success and error.
            If IsNothing(readData) = False Then
                readData.Dispose()
            End If
        End Try

        Return billdate
    End Function


    ''' <summary>
    ''' Sums bill rows (typeid 0). For rows dated before the fixed cutoff, the amt column is used,
    ''' and for rows on or after it, the gamt column. When CalculateOnlythisVoucher is True, only
    ''' trid 0 rows count. When it is False, bill rows of every trid count.
    ''' </summary>
    Private Function GetTotalGrossAmount(ByVal CalculateOnlythisVoucher As Boolean) As Double
        Dim totalVal As Double

        Try

            totalVal = 0
            With flx_entry

                ' A grid with only row 0 has no data rows, so the total stays 0.
                If .Rows.Count > 1 Then

                    If CalculateOnlythisVoucher = True Then
                        For i As Integer = 1 To .Rows.Count - 1
                            If Val(.GetDataDisplay(i, fcolent.trid)) = 0 Then
                                If Val(.GetDataDisplay(i, fcolent.typeid)) = 0 Then
                                    If Date.Parse(.GetDataDisplay(i, fcolent.bchqdt)) < Date.Parse("01/07/2017") Then
                                        totalVal = totalVal + Val(.GetDataDisplay(i, fcolent.amt))
                                    Else
                                        totalVal = totalVal + Val(.GetDataDisplay(i, fcolent.gamt))
                                    End If
                                End If
                            End If
                        Next
                    Else
                        For i As Integer = 1 To .Rows.Count - 1
                            If Val(.GetDataDisplay(i, fcolent.typeid)) = 0 Then
                                If Date.Parse(.GetDataDisplay(i, fcolent.bchqdt)) < Date.Parse("01/07/2017") Then
                                    totalVal = totalVal + Val(.GetDataDisplay(i, fcolent.amt))
                                Else
                                    totalVal = totalVal + Val(.GetDataDisplay(i, fcolent.gamt))
                                End If
                            End If
                        Next
                    End If

                End If

            End With

        Catch exp As Exception
            totalVal = 0
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetTotalGrossAmount]" & vbNewLine & exp.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        Return totalVal
    End Function

    ''' <summary>
    ''' Like GetTotalGrossAmount but always uses amt, whatever the date, so it gives the same sum
    ''' for rows dated before the cutoff.
    ''' </summary>
    Private Function GetTotalNetAmount(ByVal CalculateOnlythisVoucher As Boolean) As Double
        Dim totalVal As Double

        Try

            totalVal = 0
            With flx_entry

                If .Rows.Count > 1 Then

                    If CalculateOnlythisVoucher = True Then
                        For i As Integer = 1 To .Rows.Count - 1
                            If Val(.GetDataDisplay(i, fcolent.trid)) = 0 Then
                                If Val(.GetDataDisplay(i, fcolent.typeid)) = 0 Then
                                    totalVal = totalVal + Val(.GetDataDisplay(i, fcolent.amt))
                                End If
                            End If
                        Next
                    Else
                        For i As Integer = 1 To .Rows.Count - 1
                            If Val(.GetDataDisplay(i, fcolent.typeid)) = 0 Then
                                totalVal = totalVal + Val(.GetDataDisplay(i, fcolent.amt))
                            End If
                        Next
                    End If

                End If

            End With

        Catch exp As Exception
            totalVal = 0
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetTotalNetAmount]" & vbNewLine & exp.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        Return totalVal
    End Function

    ''' <summary>
    ''' Sums amt over payment rows (typeid -1), filtered to trid 0 when CalculateOnlythisVoucher is
    ''' True. GetCommissionOnAmount builds its result from this total.
    ''' </summary>
    Private Function GetTotalPayment(ByVal CalculateOnlythisVoucher As Boolean) As Double
        Dim totalVal As Double

        Try

            totalVal = 0
            With flx_entry

                If .Rows.Count > 1 Then

                    If CalculateOnlythisVoucher = True Then
                        For i As Integer = 1 To .Rows.Count - 1
                            If Val(.GetDataDisplay(i, fcolent.trid)) = 0 Then
                                If Val(.GetDataDisplay(i, fcolent.typeid)) = -1 Then
                                    totalVal = totalVal + Val(.GetDataDisplay(i, fcolent.amt))
                                End If
                            End If
                        Next
                    Else
                        For i As Integer = 1 To .Rows.Count - 1
                            If Val(.GetDataDisplay(i, fcolent.typeid)) = -1 Then
                                totalVal = totalVal + Val(.GetDataDisplay(i, fcolent.amt))
                            End If
                        Next
                    End If

                End If

            End With

        Catch exp As Exception
            totalVal = 0
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetTotalPayment]" & vbNewLine & exp.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        Return totalVal
    End Function

    ''' <summary>
    ''' Returns the bchqdt of the first current payment row in grid order. If there is none, or
    ''' parsing fails, the result is Date's default value because payDate starts as Nothing.
    ''' </summary>
    Private Function GetFirstPaymentDate() As Date
        Dim payDate As Date = Nothing

        Try

            With flx_entry

                For i As Integer = 1 To .Rows.Count - 1
                    If Val(.GetDataDisplay(i, fcolent.trid)) = 0 Then
                        If Val(.GetDataDisplay(i, fcolent.typeid)) = -1 Then
                            payDate = Date.Parse(.GetDataDisplay(i, fcolent.bchqdt)) : Exit For
                        End If
                    End If
                Next

            End With

        Catch exp As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetFirstPaymentDate]" & vbNewLine & exp.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        Return payDate

    End Function

    ''' <summary>
    ''' Collects the bchqdt cells of current bill rows as the display strings, in grid order and
    ''' without parsing. The list is empty when there are none, and holds whatever was added before
    ''' an error if one occurs.
    ''' </summary>
    Private Function GetInvoiceDates() As ArrayList
        Dim invoiceDates As New ArrayList

        Try

            With flx_entry

                For i As Integer = 1 To .Rows.Count - 1
                    If Val(.GetDataDisplay(i, fcolent.trid)) = 0 Then
                        If Val(.GetDataDisplay(i, fcolent.typeid)) = 0 Then
                            invoiceDates.Add(.GetDataDisplay(i, fcolent.bchqdt))
                        End If
                    End If
                Next

            End With

        Catch exp As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetInvoiceDates]" & vbNewLine & exp.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        Return invoiceDates

    End Function

    ''' <summary>
    ''' Sums amt over rows whose ALBehavior is EXCESS, whatever their typeid. The trid 0 filter
    ''' applies only when CalculateOnlythisVoucher is True.
    ''' </summary>
    Private Function GetTotalExcessAmt(ByVal CalculateOnlythisVoucher As Boolean) As Double
        Dim totalVal As Double

        Try

            totalVal = 0
            With flx_entry

                If .Rows.Count > 1 Then

                    If CalculateOnlythisVoucher = True Then
                        For i As Integer = 1 To .Rows.Count - 1
                            If Val(.GetDataDisplay(i, fcolent.trid)) = 0 Then
                                If .GetDataDisplay(i, fcolent.ALBehavior).Trim.ToUpper = "EXCESS" Then
                                    totalVal = totalVal + Val(.GetDataDisplay(i, fcolent.amt))
                                End If
                            End If
                        Next
                    Else
                        For i As Integer = 1 To .Rows.Count - 1
                            If .GetDataDisplay(i, fcolent.ALBehavior).Trim.ToUpper = "EXCESS" Then
                                totalVal = totalVal + Val(.GetDataDisplay(i, fcolent.amt))
                            End If
                        Next
                    End If

                End If

            End With

        Catch exp As Exception
            totalVal = 0
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetTotalExcessAmt]" & vbNewLine & exp.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        ' The absolute value is returned, so a total of -250 comes back as 250 and callers always
        ' get a positive amount or zero.
        Return Math.Abs(totalVal)

    End Function

End Class
