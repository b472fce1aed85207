' Fills one worksheet of a C1 Excel workbook with the rows that GetData returns for that sheet's
' name and reports whether it worked. The sheet name does two jobs: it picks the worksheet inside
' the workbook and it picks, through the Select Case, which columns go into which cells. Writing
' starts below the first four rows and moves down one row for each record. Three form controls
' change the output: PBAR_CTRL shows progress, chk_ATaxRate blanks the applicable-percentage
' column, and CMB_HSNSUM picks the unit and quantity columns on the HSN sheets. Errors are caught
' here, shown to the user and turned into a False result.
Imports System.Data.Common
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common.CommonClass
Imports System.ComponentModel
Imports C1.C1Input
Imports C1.C1Excel
Imports DevExpress.XtraEditors

Partial Public Class xtraGSTR1
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Returns True when the sheet was filled, or when there was nothing to write, and False after
    ''' any exception; when False comes back, any rows written before the error stay in the
    ''' workbook.
    ''' </summary>
    Private Function GenerateExcelSheets(xlbook As C1XLBook, ByVal xlsheetname As String) As Boolean
        Dim bStatus As Boolean = False
        Dim dtReportExcel As New DataTable
        Dim xlsheet As XLSheet
        ' Incremented before each write, so the first record goes to zero-based row 4; rows 0 to 3
        ' are left as the workbook already has them.
        Dim nRowIndex As Integer = 3
        Try
            ' Resets the progress bar on every call, because the same bar is reused for each sheet
            ' that is generated.
            PBAR_CTRL.EditValue = 0
            ' The same string is used both as the worksheet key and as the GetData argument, so
            ' the workbook's sheet names and the data keys must match exactly.
            xlsheet = xlbook.Sheets(xlsheetname)

            dtReportExcel = GetData(xlsheetname)
            ' With an empty result, nothing is written and the function still returns True,
            ' leaving the sheet as it was.
            If dtReportExcel.Rows.Count > 0 Then
                ' The maximum equals the row count, and every per-row loop adds one to EditValue;
                ' with 50 rows, the bar reaches 50 at the end.
                PBAR_CTRL.Properties.Maximum = dtReportExcel.Rows.Count
                ' ToUpper makes the match ignore case, so "b2cl" selects the same layout as
                ' "B2CL". A name that matches no Case fetches data but writes nothing and still
                ' returns True.
                Select Case xlsheetname.ToUpper()
                    Case "B2B,SEZ,DE" ' Businessmen to Businessmen, Special Economic Zone, Deemed Exp
                        Dim rowDetails As DataRow
                        For Each rowDetails In dtReportExcel.Rows
                            nRowIndex += 1
                            ' Every cell is written with SetValue and one of the form's shared
                            ' styles; the style chosen (normal, date, double, integer) decides how
                            ' Excel shows the value.
                            xlsheet(nRowIndex, 0).SetValue(rowDetails("recipient_gstin"), xlStyleNormal)
                            xlsheet(nRowIndex, 1).SetValue(rowDetails("recipient_name"), xlStyleNormal)
                            xlsheet(nRowIndex, 2).SetValue(rowDetails("invoice_no"), xlStyleNormal)
                            ' Date fields use xlStyleDate so the cell keeps the value as a date
                            ' instead of text.
                            xlsheet(nRowIndex, 3).SetValue(rowDetails("invoice_date"), xlStyleDate)
                            xlsheet(nRowIndex, 4).SetValue(rowDetails("invoice_value"), xlStyleDouble)
                            xlsheet(nRowIndex, 5).SetValue(rowDetails("place_of_supply"), xlStyleNormal)
                            xlsheet(nRowIndex, 6).SetValue(rowDetails("reverse_charge"), xlStyleNormal)
                            ' When the checkbox is ticked, the applicable-percentage column gets
                            ' an empty string instead of the database value. The same switch
                            ' appears in the B2CL, B2CS, CDNR and CDNUR layouts, each at its own
                            ' column index.
                            If chk_ATaxRate.Checked Then
                                xlsheet(nRowIndex, 7).SetValue("", xlStyleNormal)
                            Else
                                xlsheet(nRowIndex, 7).SetValue(rowDetails("app_perc_tax"), xlStyleDouble)
                            End If
                            xlsheet(nRowIndex, 8).SetValue(rowDetails("invoice_type"), xlStyleNormal)
                            xlsheet(nRowIndex, 9).SetValue(rowDetails("ecomerce_gstin"), xlStyleNormal)
                            xlsheet(nRowIndex, 10).SetValue(rowDetails("gst_rates"), xlStyleDouble)
                            xlsheet(nRowIndex, 11).SetValue(rowDetails("taxable_value"), xlStyleDouble)
                            xlsheet(nRowIndex, 12).SetValue(rowDetails("cess_amount"), xlStyleDouble)
                            ' EditValue is the bar's position, and adding one per written row
                            ' keeps it in step with the Maximum set above.
                            PBAR_CTRL.EditValue += 1
                            ' Lets the form repaint the progress bar and handle pending messages
                            ' inside the long loop; without it, the UI would look frozen until the
                            ' sheet is done.
                            Application.DoEvents()
                        Next
                    ' Nine columns, with no recipient columns. Invoice number, date, value and
                    ' place of supply come first, followed by the rate, taxable value, cess and
                    ' the e-commerce GSTIN.
                    Case "B2CL" ' Businessmen to Customers (Large)
                        Dim rowDetails As DataRow
                        For Each rowDetails In dtReportExcel.Rows
                            nRowIndex += 1
                            xlsheet(nRowIndex, 0).SetValue(rowDetails("invoice_no"), xlStyleNormal)
                            xlsheet(nRowIndex, 1).SetValue(rowDetails("invoice_date"), xlStyleDate)
                            xlsheet(nRowIndex, 2).SetValue(rowDetails("invoice_value"), xlStyleDouble)
                            xlsheet(nRowIndex, 3).SetValue(rowDetails("place_of_supply"), xlStyleNormal)
                            ' In this layout the applicable percentage sits in column 4, just
                            ' after place of supply.
                            If chk_ATaxRate.Checked Then
                                xlsheet(nRowIndex, 4).SetValue("", xlStyleNormal)
                            Else
                                xlsheet(nRowIndex, 4).SetValue(rowDetails("app_perc_tax"), xlStyleDouble)
                            End If
                            xlsheet(nRowIndex, 5).SetValue(rowDetails("gst_rates"), xlStyleDouble)
                            xlsheet(nRowIndex, 6).SetValue(rowDetails("taxable_value"), xlStyleDouble)
                            xlsheet(nRowIndex, 7).SetValue(rowDetails("cess_amount"), xlStyleDouble)
                            xlsheet(nRowIndex, 8).SetValue(rowDetails("ecomerce_gstin"), xlStyleNormal)
                            PBAR_CTRL.EditValue += 1
                            Application.DoEvents()
                        Next
                    ' The summary layout has no invoice-level fields. Each row starts from the
                    ' e_type value and place of supply, then the rate figures follow.
                    Case "B2CS" ' Businessmen to Customers (Small)
                        Dim rowDetails As DataRow
                        For Each rowDetails In dtReportExcel.Rows
                            nRowIndex += 1
                            xlsheet(nRowIndex, 0).SetValue(rowDetails("e_type"), xlStyleNormal)
                            xlsheet(nRowIndex, 1).SetValue(rowDetails("place_of_supply"), xlStyleNormal)
                            If chk_ATaxRate.Checked Then
                                xlsheet(nRowIndex, 2).SetValue("", xlStyleNormal)
                            Else
                                xlsheet(nRowIndex, 2).SetValue(rowDetails("app_perc_tax"), xlStyleDouble)
                            End If
                            xlsheet(nRowIndex, 3).SetValue(rowDetails("gst_rates"), xlStyleDouble)
                            xlsheet(nRowIndex, 4).SetValue(rowDetails("taxable_value"), xlStyleDouble)
                            xlsheet(nRowIndex, 5).SetValue(rowDetails("cess_amount"), xlStyleDouble)
                            xlsheet(nRowIndex, 6).SetValue(rowDetails("ecomerce_gstin"), xlStyleNormal)
                            PBAR_CTRL.EditValue += 1
                            Application.DoEvents()
                        Next
                    ' The layout follows B2B but with note fields in place of invoice fields: it
                    ' shifts the percentage to column 9 and ends at column 12.
                    Case "CDNR" ' Credit/Debit Notes (Registered)
                        Dim rowDetails As DataRow
                        For Each rowDetails In dtReportExcel.Rows
                            nRowIndex += 1
                            xlsheet(nRowIndex, 0).SetValue(rowDetails("recipient_gstin"), xlStyleNormal)
                            xlsheet(nRowIndex, 1).SetValue(rowDetails("recipient_name"), xlStyleNormal)
                            xlsheet(nRowIndex, 2).SetValue(rowDetails("note_no"), xlStyleNormal)
                            xlsheet(nRowIndex, 3).SetValue(rowDetails("note_date"), xlStyleDate)
                            xlsheet(nRowIndex, 4).SetValue(rowDetails("note_type"), xlStyleNormal)
                            xlsheet(nRowIndex, 5).SetValue(rowDetails("place_of_supply"), xlStyleNormal)
                            xlsheet(nRowIndex, 6).SetValue(rowDetails("reverse_charge"), xlStyleNormal)
                            xlsheet(nRowIndex, 7).SetValue(rowDetails("note_supply_type"), xlStyleNormal)
                            xlsheet(nRowIndex, 8).SetValue(rowDetails("note_value"), xlStyleDouble)
                            If chk_ATaxRate.Checked Then
                                xlsheet(nRowIndex, 9).SetValue("", xlStyleNormal)
                            Else
                                xlsheet(nRowIndex, 9).SetValue(rowDetails("app_perc_tax"), xlStyleDouble)
                            End If
                            xlsheet(nRowIndex, 10).SetValue(rowDetails("gst_rates"), xlStyleDouble)
                            xlsheet(nRowIndex, 11).SetValue(rowDetails("taxable_value"), xlStyleDouble)
                            xlsheet(nRowIndex, 12).SetValue(rowDetails("cess_amount"), xlStyleDouble)
                            PBAR_CTRL.EditValue += 1
                            Application.DoEvents()
                        Next
                    ' The unregistered-note layout starts with ur_type, not recipient columns.
                    Case "CDNUR" ' Credit/Debit Notes (Unregistered)
                        Dim rowDetails As DataRow
                        For Each rowDetails In dtReportExcel.Rows
                            nRowIndex += 1
                            xlsheet(nRowIndex, 0).SetValue(rowDetails("ur_type"), xlStyleNormal)
                            xlsheet(nRowIndex, 1).SetValue(rowDetails("note_no"), xlStyleNormal)
                            xlsheet(nRowIndex, 2).SetValue(rowDetails("note_date"), xlStyleDate)
                            xlsheet(nRowIndex, 3).SetValue(rowDetails("note_type"), xlStyleNormal)

                            ' Columns 4 and 5 are not written by this loop; place of supply goes
                            ' straight to column 6, and the rest follow from there.
                            xlsheet(nRowIndex, 6).SetValue(rowDetails("place_of_supply"), xlStyleNormal)
                            xlsheet(nRowIndex, 7).SetValue(rowDetails("note_value"), xlStyleDouble)
                            If chk_ATaxRate.Checked Then
                                xlsheet(nRowIndex, 8).SetValue("", xlStyleNormal)
                            Else
                                xlsheet(nRowIndex, 8).SetValue(rowDetails("app_perc_tax"), xlStyleDouble)
                            End If
                            xlsheet(nRowIndex, 9).SetValue(rowDetails("gst_rates"), xlStyleDouble)
                            xlsheet(nRowIndex, 10).SetValue(rowDetails("taxable_value"), xlStyleDouble)
                            xlsheet(nRowIndex, 11).SetValue(rowDetails("cess_amount"), xlStyleDouble)
                            PBAR_CTRL.EditValue += 1
                            Application.DoEvents()
                        Next
                    ' No applicable-percentage column and no chk_ATaxRate check here; port code
                    ' and shipping bill number and date sit between the invoice value and the
                    ' rate.
                    Case "EXP" ' Exports
                        Dim rowDetails As DataRow
                        For Each rowDetails In dtReportExcel.Rows
                            nRowIndex += 1
                            xlsheet(nRowIndex, 0).SetValue(rowDetails("export_type"), xlStyleNormal)
                            xlsheet(nRowIndex, 1).SetValue(rowDetails("invoice_no"), xlStyleNormal)
                            xlsheet(nRowIndex, 2).SetValue(rowDetails("invoice_date"), xlStyleDate)
                            xlsheet(nRowIndex, 3).SetValue(rowDetails("invoice_value"), xlStyleDouble)
                            xlsheet(nRowIndex, 4).SetValue(rowDetails("port_code"), xlStyleNormal)
                            xlsheet(nRowIndex, 5).SetValue(rowDetails("shipping_billno"), xlStyleNormal)
                            xlsheet(nRowIndex, 6).SetValue(rowDetails("shipping_bill_date"), xlStyleDate)
                            xlsheet(nRowIndex, 7).SetValue(rowDetails("gst_rates"), xlStyleDouble)
                            xlsheet(nRowIndex, 8).SetValue(rowDetails("taxable_value"), xlStyleDouble)
                            xlsheet(nRowIndex, 9).SetValue(rowDetails("cess_amount"), xlStyleDouble)
                            PBAR_CTRL.EditValue += 1
                            Application.DoEvents()
                        Next
                    ' The AT and ATADJ names match a Case, so they fall through here and write
                    ' nothing even when GetData returns rows; the progress maximum is still set.
                    Case "AT" ' Advances Received
                        ' do nothing

                    Case "ATADJ" ' Adjustment of Advances
                        ' do nothing

                    Case "EXEMP" ' Nil rated, exempted and non GST Outward Supply
                        ' Each row holds one description and three amounts: nil-rated, exempted
                        ' and non-GST supply, in columns 1 to 3.
                        Dim rowDetails As DataRow
                        For Each rowDetails In dtReportExcel.Rows
                            nRowIndex += 1
                            xlsheet(nRowIndex, 0).SetValue(rowDetails("description"), xlStyleNormal)
                            xlsheet(nRowIndex, 1).SetValue(rowDetails("nill_rated_supply"), xlStyleDouble)
                            xlsheet(nRowIndex, 2).SetValue(rowDetails("exempted"), xlStyleDouble)
                            xlsheet(nRowIndex, 3).SetValue(rowDetails("non_gst_supply"), xlStyleDouble)
                            PBAR_CTRL.EditValue += 1
                            Application.DoEvents()
                        Next
                    ' The HSN(B2B) and HSN(B2C) layouts are identical; only the sheet name, and so
                    ' the GetData result, differs. A change to one usually has to be copied to the
                    ' other.
                    Case "HSN(B2B)" ' HSN Summary
                        Dim rowDetails As DataRow
                        For Each rowDetails In dtReportExcel.Rows
                            nRowIndex += 1
                            xlsheet(nRowIndex, 0).SetValue(rowDetails("HSN_CODE"), xlStyleNormal)
                            xlsheet(nRowIndex, 1).SetValue(rowDetails("HSNDESC"), xlStyleNormal)
                            ' The combo's selected position decides what goes into the unit column
                            ' (2) and the quantity column (3). Index 0 uses TOTPCS and index 1
                            ' uses TOTQTY, with a default unit when UQC is blank. Index 2 decides
                            ' by the PER field. Any other index, such as -1 when nothing is
                            ' selected, uses UQC and TOTQTY as they are.
                            Select Case CMB_HSNSUM.SelectedIndex
                                Case 0 ' Pieces Per Packet
                                    ' A DBNull UQC gives an empty string from ToString, so null
                                    ' and whitespace-only units both fall back to "PCS-PIECES";
                                    ' for example, a UQC of "  " writes "PCS-PIECES" with the
                                    ' TOTPCS count.
                                    If rowDetails("UQC").ToString().Trim().Length = 0 Then
                                        xlsheet(nRowIndex, 2).SetValue("PCS-PIECES", xlStyleNormal)
                                        xlsheet(nRowIndex, 3).SetValue(rowDetails("TOTPCS"), xlStyleInteger)
                                    Else
                                        xlsheet(nRowIndex, 2).SetValue(rowDetails("UQC"), xlStyleNormal)
                                        xlsheet(nRowIndex, 3).SetValue(rowDetails("TOTPCS"), xlStyleInteger)
                                    End If
                                Case 1 ' Meters
                                    ' Same blank-unit test as index 0, but here the fallback unit
                                    ' is "MTR-METERS" and the quantity is always TOTQTY.
                                    If rowDetails("UQC").ToString().Trim().Length = 0 Then
                                        xlsheet(nRowIndex, 2).SetValue("MTR-METERS", xlStyleDouble)
                                        xlsheet(nRowIndex, 3).SetValue(rowDetails("TOTQTY"), xlStyleDouble)
                                    Else
                                        xlsheet(nRowIndex, 2).SetValue(rowDetails("UQC"), xlStyleNormal)
                                        xlsheet(nRowIndex, 3).SetValue(rowDetails("TOTQTY"), xlStyleDouble)
                                    End If
                                Case 2 'pcs/mts
                                    ' UQC is ignored in this mode. A PER value of "p" or "P"
                                    ' writes pieces with TOTPCS, and any other value, including
                                    ' empty or null, writes meters with TOTQTY.
                                    If rowDetails("PER").ToString().ToUpper() = "P" Then
                                        xlsheet(nRowIndex, 2).SetValue("PCS-PIECES", xlStyleNormal)
                                        xlsheet(nRowIndex, 3).SetValue(rowDetails("TOTPCS"), xlStyleInteger)
                                    Else
                                        xlsheet(nRowIndex, 2).SetValue("MTR-METERS", xlStyleDouble)
                                        xlsheet(nRowIndex, 3).SetValue(rowDetails("TOTQTY"), xlStyleDouble)
                                    End If
                                Case Else
                                    ' Used when the combo has no recognised selection; UQC is
                                    ' copied even if it is blank.
                                    xlsheet(nRowIndex, 2).SetValue(rowDetails("UQC"), xlStyleNormal)
                                    xlsheet(nRowIndex, 3).SetValue(rowDetails("TOTQTY"), xlStyleDouble)
                            End Select
                            ' Columns 4 to 10 do not depend on the unit mode: total value, rate,
                            ' taxable value, then IGST, CGST, SGST and cess.
                            xlsheet(nRowIndex, 4).SetValue(rowDetails("TOTVAL"), xlStyleDouble)
                            xlsheet(nRowIndex, 5).SetValue(rowDetails("GST_RATES"), xlStyleDouble)
                            xlsheet(nRowIndex, 6).SetValue(rowDetails("TAXBLEVAL"), xlStyleDouble)
                            xlsheet(nRowIndex, 7).SetValue(rowDetails("IGST"), xlStyleDouble)
                            xlsheet(nRowIndex, 8).SetValue(rowDetails("CGST"), xlStyleDouble)
                            xlsheet(nRowIndex, 9).SetValue(rowDetails("SGST"), xlStyleDouble)
                            xlsheet(nRowIndex, 10).SetValue(rowDetails("CESS"), xlStyleDouble)
                            PBAR_CTRL.EditValue += 1
                            Application.DoEvents()
                        Next
                    ' Same layout and unit rules as the HSN(B2B) case above, applied to this
                    ' sheet's data.
                    Case "HSN(B2C)" ' HSN Summary
                        Dim rowDetails As DataRow
                        For Each rowDetails In dtReportExcel.Rows
                            nRowIndex += 1
                            xlsheet(nRowIndex, 0).SetValue(rowDetails("HSN_CODE"), xlStyleNormal)
                            xlsheet(nRowIndex, 1).SetValue(rowDetails("HSNDESC"), xlStyleNormal)
                            Select Case CMB_HSNSUM.SelectedIndex
                                Case 0 ' Pieces Per Packet
                                    If rowDetails("UQC").ToString().Trim().Length = 0 Then
                                        xlsheet(nRowIndex, 2).SetValue("PCS-PIECES", xlStyleNormal)
                                        xlsheet(nRowIndex, 3).SetValue(rowDetails("TOTPCS"), xlStyleInteger)
                                    Else
                                        xlsheet(nRowIndex, 2).SetValue(rowDetails("UQC"), xlStyleNormal)
                                        xlsheet(nRowIndex, 3).SetValue(rowDetails("TOTPCS"), xlStyleInteger)
                                    End If
                                Case 1 ' Meters
                                    If rowDetails("UQC").ToString().Trim().Length = 0 Then
                                        xlsheet(nRowIndex, 2).SetValue("MTR-METERS", xlStyleDouble)
                                        xlsheet(nRowIndex, 3).SetValue(rowDetails("TOTQTY"), xlStyleDouble)
                                    Else
                                        xlsheet(nRowIndex, 2).SetValue(rowDetails("UQC"), xlStyleNormal)
                                        xlsheet(nRowIndex, 3).SetValue(rowDetails("TOTQTY"), xlStyleDouble)
                                    End If
                                Case 2 'pcs/mts
                                    If rowDetails("PER").ToString().ToUpper() = "P" Then
                                        xlsheet(nRowIndex, 2).SetValue("PCS-PIECES", xlStyleNormal)
                                        xlsheet(nRowIndex, 3).SetValue(rowDetails("TOTPCS"), xlStyleInteger)
                                    Else
                                        xlsheet(nRowIndex, 2).SetValue("MTR-METERS", xlStyleDouble)
                                        xlsheet(nRowIndex, 3).SetValue(rowDetails("TOTQTY"), xlStyleDouble)
                                    End If
                                Case Else
                                    xlsheet(nRowIndex, 2).SetValue(rowDetails("UQC"), xlStyleNormal)
                                    xlsheet(nRowIndex, 3).SetValue(rowDetails("TOTQTY"), xlStyleDouble)
                            End Select
                            xlsheet(nRowIndex, 4).SetValue(rowDetails("TOTVAL"), xlStyleDouble)
                            xlsheet(nRowIndex, 5).SetValue(rowDetails("GST_RATES"), xlStyleDouble)
                            xlsheet(nRowIndex, 6).SetValue(rowDetails("TAXBLEVAL"), xlStyleDouble)
                            xlsheet(nRowIndex, 7).SetValue(rowDetails("IGST"), xlStyleDouble)
                            xlsheet(nRowIndex, 8).SetValue(rowDetails("CGST"), xlStyleDouble)
                            xlsheet(nRowIndex, 9).SetValue(rowDetails("SGST"), xlStyleDouble)
                            xlsheet(nRowIndex, 10).SetValue(rowDetails("CESS"), xlStyleDouble)
                            PBAR_CTRL.EditValue += 1
                            Application.DoEvents()
                        Next
                    Case "DOCS" ' Documents
                        ' Holds the MENU_TPE of the group last written. It starts at 0, so the
                        ' first row always opens a group unless its type code is itself 0.
                        Dim nGroupSno As Integer = 0
                        Dim rowDetails As DataRow
                        For Each rowDetails In dtReportExcel.Rows
                            ' One summary line per MENU_TPE group instead of one per record. A new
                            ' line is written only when the type code differs from the previous
                            ' row's. Codes 201, 201, 701 make two lines. If the same code comes
                            ' back after another one, as in 201, 701, 201, it gets a second line.
                            If Not (nGroupSno = Val(rowDetails("MENU_TPE"))) Then
                                nGroupSno = CInt(Val(rowDetails("MENU_TPE")))
                                ' The row index moves on even when the code falls outside every
                                ' range below, which leaves an empty row on the sheet for that
                                ' group.
                                nRowIndex += 1
                                ' Val reads the leading number of the field; the ranges map code
                                ' groups to document labels, such as 250 to "Invoices for outward
                                ' supply" and 805 to "Debit Note".
                                Select Case Val(rowDetails("MENU_TPE"))
                                    Case 201 To 299
                                        xlsheet(nRowIndex, 0).SetValue("Invoices for outward supply", xlStyleNormal)
                                        ' The helpers get the whole table and the group's type
                                        ' code as an Integer from CInt, whereas the group test
                                        ' above uses Val.
                                        xlsheet(nRowIndex, 1).SetValue(GetStartingInvoiceNo(dtReportExcel, CInt(rowDetails("MENU_TPE"))), xlStyleNormal)
                                        xlsheet(nRowIndex, 2).SetValue(GetEndInvoiceNo(dtReportExcel, CInt(rowDetails("MENU_TPE"))), xlStyleNormal)
                                        xlsheet(nRowIndex, 3).SetValue(GetTotalInvoices(dtReportExcel, CInt(rowDetails("MENU_TPE"))), xlStyleInteger)
                                        ' Column 4 is always written as the literal 0, whatever
                                        ' the data holds.
                                        xlsheet(nRowIndex, 4).SetValue(0, xlStyleInteger)
                                    Case 701 To 799
                                        xlsheet(nRowIndex, 0).SetValue("Credit Note", xlStyleNormal)
                                        xlsheet(nRowIndex, 1).SetValue(GetStartingInvoiceNo(dtReportExcel, CInt(rowDetails("MENU_TPE"))), xlStyleNormal)
                                        xlsheet(nRowIndex, 2).SetValue(GetEndInvoiceNo(dtReportExcel, CInt(rowDetails("MENU_TPE"))), xlStyleNormal)
                                        xlsheet(nRowIndex, 3).SetValue(GetTotalInvoices(dtReportExcel, CInt(rowDetails("MENU_TPE"))), xlStyleInteger)
                                        xlsheet(nRowIndex, 4).SetValue(0, xlStyleInteger)
                                    ' This range writes the same "Credit Note" label and the same
                                    ' columns as the 701–799 range.
                                    Case 901 To 999
                                        xlsheet(nRowIndex, 0).SetValue("Credit Note", xlStyleNormal)
                                        xlsheet(nRowIndex, 1).SetValue(GetStartingInvoiceNo(dtReportExcel, CInt(rowDetails("MENU_TPE"))), xlStyleNormal)
                                        xlsheet(nRowIndex, 2).SetValue(GetEndInvoiceNo(dtReportExcel, CInt(rowDetails("MENU_TPE"))), xlStyleNormal)
                                        xlsheet(nRowIndex, 3).SetValue(GetTotalInvoices(dtReportExcel, CInt(rowDetails("MENU_TPE"))), xlStyleInteger)
                                        xlsheet(nRowIndex, 4).SetValue(0, xlStyleInteger)
                                    Case 801 To 899
                                        xlsheet(nRowIndex, 0).SetValue("Debit Note", xlStyleNormal)
                                        xlsheet(nRowIndex, 1).SetValue(GetStartingInvoiceNo(dtReportExcel, CInt(rowDetails("MENU_TPE"))), xlStyleNormal)
                                        xlsheet(nRowIndex, 2).SetValue(GetEndInvoiceNo(dtReportExcel, CInt(rowDetails("MENU_TPE"))), xlStyleNormal)
                                        xlsheet(nRowIndex, 3).SetValue(GetTotalInvoices(dtReportExcel, CInt(rowDetails("MENU_TPE"))), xlStyleInteger)
                                        xlsheet(nRowIndex, 4).SetValue(0, xlStyleInteger)
                                End Select
                            End If
                        Next
                End Select
            End If
            ' Reached both after a full write and when the query returned no rows.
            bStatus = True
        Catch ex As Exception
            ' Any failure is shown with the sheet name in brackets, so the user can tell which
            ' sheet failed when several are generated in turn. Failures include a missing column
            ' in a DataRow, a failed GetData call or a cell write error.
            XtraMessageBox.Show("[GenerateExcelSheets - Sheet " & xlsheetname & "]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            bStatus = False
        Finally
            xlsheet = Nothing
            ' Runs on success and failure alike; the data table is disposed here because this
            ' function obtained it from GetData and keeps no reference after returning.
            If Not IsNothing(dtReportExcel) Then dtReportExcel.Dispose()
        End Try
        ' The caller gets False only through the Catch path; every other path, including unknown
        ' sheet names and empty data, yields True.
        Return bStatus
    End Function
End Class
