' Loads a saved sale return or credit note back into the form for editing. LoadBillMaster fills
' the header boxes, the two misc grids and the amount fields from the bill's master row, then
' reserves the bill for edit mode and sets the window title. LoadBillTransactions rebuilds
' flx_Entry from the detail rows, placing each data column in the grid column of the same name
' found by CompareEPTColumns, then reruns the formulas on every row. Both report success as a
' Boolean and send any exception to Exceptions instead of throwing.
Imports MySql.Data.MySqlClient
Imports RaldaDor.Services.Fetch
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.DateAndTime
Imports GARRETRA.Common
Imports C1.Win.C1FlexGrid
Imports System.Drawing
Imports GARRETRA.Listers
Imports GARRETRA.Validations
Imports GARRETRA.BusinessEntities
Imports GARRETRA.BusinessEntities.Masters
Imports GARRETRA.Masters.Items
Imports GARRETRA.Listers.Items
Imports GARRETRA.Listers.Product
Imports GARRETRA.Common.CommonUtilities
Imports GARRETRA.Listers.Customer
Imports GARRETRA.Users.Manager
Imports GARRETRA.Printing.PrintSampleManager
Imports System.Data.SqlClient

Partial Public Class salereturnfrm
    Inherits System.Windows.Forms.Form

#Region "Fetch  Bill Record"

    ''' <summary>
    ''' Returns True only if the master table has at least one row; an empty table leaves the form
    ''' untouched and returns False. If several rows come back, each overwrites the same controls,
    ''' so the last row wins and a reservation is made for each row.
    ''' </summary>
    Private Function LoadBillMaster(ByVal BillTransID As Integer) As Boolean
        Dim RetVal As Boolean = False
        Dim ds As New DataSet
        ' The query uses the current _mnuType, which the loop below then replaces with the bill's
        ' own MenuType.
        ds = Services.LoadBillMaster(BillTransID, _mnuType, _
                                                conn)
        Dim tblItems As New DataTable
        tblItems = ds.Tables(0)
        Dim RowItem As DataRow
        Try

            For Each RowItem In tblItems.Rows

                ' Numeric fields fall back to 0 on null and text fields to an empty string, so no
                ' control receives DBNull.
                txt_VucherNo.Text = IIf(IsDBNull(RowItem("VoucherNo")), 0, RowItem("VoucherNo"))
                txt_MainAc.Text = IIf(IsDBNull(RowItem("MnuAcName")), "", RowItem("MnuAcName"))
                txt_MainAc.Tag = IIf(IsDBNull(RowItem("mnuAcTransID")), 0, RowItem("mnuAcTransID"))
                ' Keeps the main account's ID and name in form fields as well as in the text box.
                _mnuMasterAcID = txt_MainAc.Tag
                _mnuAccountName = txt_MainAc.Text
                _mnuType = IIf(IsDBNull(RowItem("MenuType")), 0, RowItem("MenuType"))
                txt_Account.Text = IIf(IsDBNull(RowItem("AcName")), "", RowItem("AcName"))
                txt_Account.Tag = IIf(IsDBNull(RowItem("AcTrnasID")), 0, RowItem("AcTrnasID"))
                txt_Bill.Text = IIf(IsDBNull(RowItem("Bill")), "", RowItem("Bill"))
                txt_Bill.Tag = IIf(IsDBNull(RowItem("TrnasID")), 0, RowItem("TrnasID"))
                txt_Challan.Text = IIf(IsDBNull(RowItem("Challn")), "", RowItem("Challn"))
                txtmsk_Date.Text = IIf(IsDBNull(RowItem("BillDate")), "", RowItem("BillDate"))

                TXT_REFDT.Text = IIf(IsDBNull(RowItem("chdt")), "", RowItem("chdt"))

                ' flx_Misc holds transport details by fixed cell positions: row 0 has LR number,
                ' LR date, case number and transporter; row 1 has weight, freight, number of cases
                ' and destination.
                flx_Misc(0, 7) = IIf(IsDBNull(RowItem("TrnsName")), "", RowItem("TrnsName"))

                flx_Misc_Defalt(1, 1) = IIf(IsDBNull(RowItem("HasteDesc")), "", RowItem("HasteDesc"))

                flx_Misc(0, 1) = IIf(IsDBNull(RowItem("LRNumber")), 0, RowItem("LRNumber"))
                flx_Misc(0, 3) = IIf(IsDBNull(RowItem("LRDate")), "", RowItem("LRDate"))
                flx_Misc(0, 5) = IIf(IsDBNull(RowItem("CaseNo")), "", RowItem("CaseNo"))
                flx_Misc(1, 5) = IIf(IsDBNull(RowItem("NoOfCases")), 0, RowItem("NoOfCases"))
                flx_Misc(1, 1) = IIf(IsDBNull(RowItem("Weight")), "", RowItem("Weight"))
                flx_Misc(1, 3) = IIf(IsDBNull(RowItem("Freight")), "", RowItem("Freight"))
                flx_Misc(1, 7) = IIf(IsDBNull(RowItem("Destination")), "", RowItem("Destination"))

                flx_Misc_Defalt(2, 1) = IIf(IsDBNull(RowItem("Dhara")), "", RowItem("Dhara"))
                flx_Misc_Defalt(3, 1) = IIf(IsDBNull(RowItem("PayDays")), "", RowItem("PayDays"))
                flx_Misc_Defalt(5, 1) = IIf(IsDBNull(RowItem("Remarks")), "", RowItem("Remarks"))
                flx_Misc_Defalt(4, 1) = IIf(IsDBNull(RowItem("DeliveryAC")), "", RowItem("DeliveryAC"))
                ''16-12-2019
                flx_Misc_Defalt.Rows(4).UserData = IIf(IsDBNull(RowItem("DeliveryID")), 0, RowItem("DeliveryID"))

                ' In flx_Misc_Defalt the shown text sits in column 1, while the IDs for broker
                ' (row 0) and delivery account (row 4) go in that row's UserData.
                flx_Misc_Defalt(0, 1) = IIf(IsDBNull(RowItem("brokername")), "", RowItem("brokername"))
                flx_Misc_Defalt.Rows(0).UserData = IIf(IsDBNull(RowItem("brokerid")), 0, RowItem("brokerid"))
                ' Checked only when RCM is present and equals "1"; null or any other value clears
                ' it.
                RcmCheckBox.Checked = (Not IsDBNull(RowItem("RCM")) AndAlso RowItem("RCM") = "1")

                ' A null tariff number becomes a single space, not an empty string.
                TXT_TARIF.Text = IIf(IsDBNull(RowItem("TARIFNO")), Space(1), RowItem("TARIFNO"))

                ' ToString turns DBNull into an empty string, so a null or blank INV_TYPE selects
                ' the combo's first entry.
                If RowItem("INV_TYPE").ToString.Trim.Length = 0 Then

                    cmb_invtype.SelectedIndex = 0

                Else

                    cmb_invtype.Text = IIf(IsDBNull(RowItem("INV_TYPE")), "Regular", RowItem("INV_TYPE"))

                End If
                txt_sbill.Text = IIf(IsDBNull(RowItem("rg_billno")), "", RowItem("rg_billno"))
                txt_sbill.Tag = IIf(IsDBNull(RowItem("rgbillids")), "", RowItem("rgbillids"))

                SHOW_ITEM_LISTER = False
                SHOW_ITEM_LISTER = True
                lbl_NetAmount.Text = "Amount : " & Format(Val(IIf(IsDBNull(RowItem("NetAmount")), 0, RowItem("NetAmount"))), "#0.00")

                ' Rounds through Format before Val, so 1234.567 is stored as 1234.57, matching the
                ' label.
                NET_AMOUNT = Val(Format(Val(IIf(IsDBNull(RowItem("NetAmount")), 0, RowItem("NetAmount"))), "#0.00"))
                ACTUAL_NET_AMOUNT = Val(Format(Val(IIf(IsDBNull(RowItem("ActualNetAmount")), 0, RowItem("ActualNetAmount"))), "#0.00"))

                RetVal = True


                ' The reservation uses the bill's transaction ID from txt_Bill.Tag and the
                ' MenuType just read. RetVal is already True here, so an exception from this call
                ' or the title still leaves the function returning True.
                Me.Tag = Services.AddEditModeResevation(txt_Bill.Tag, _
                                My.Computer.Name, _DSerial, _UserID, _mnuType, _CompanyID, conn)

                Select Case _mnuType


                    ' Menu types 901 to 999 are titled as a credit note; all others as a sale
                    ' return.
                    Case 901 To 999
                        'Lager Debit Credit Note

                        Me.Text = "Edit Credit Note of " & txt_MainAc.Text & " [Voucher " & txt_VucherNo.Text & "]"

                    Case Else


                        Me.Text = "Edit Sale Retutn Entry of " & txt_MainAc.Text & " [Voucher " & txt_VucherNo.Text & "]"



                End Select
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "LoadBillMaster")
        Finally
            ds.Dispose()
            tblItems.Dispose()
            RowItem = Nothing
        End Try
        Return RetVal
    End Function

    ''' <summary>
    ''' Returns True only when every row loaded and the totals pass finished without an exception.
    ''' </summary>
    Private Function LoadBillTransactions(ByVal BillTransID As Integer) As Boolean
        Dim RetVal As Boolean = False
        Dim ds As New DataSet
        ds = Services.LoadBillTransactions(BillTransID, _
                                                conn, "")

        Dim tblItems As New DataTable
        tblItems = ds.Tables(0)
        Dim RowItem As DataRow
        Dim Column As DataColumn
        Dim RowIndex, ColIndex As Integer
        Dim FlxGrd As C1FlexGrid
        RowIndex = 0
        ColIndex = 0
        Try


            ShowProcess(True, "Loading Bill Transaction")

            FlxGrd = flx_Entry
            FlxGrd.Redraw = False
            ' Keeps only row 0, the header, and drops rows from any earlier load. RowIndex starts
            ' at 0 and rises once per added row, so the first detail row goes to grid row 1.
            FlxGrd.Rows.Count = 1

            For Each RowItem In tblItems.Rows

                FlxGrd.Rows.Add()

                RowIndex = RowIndex + 1


                For Each Column In tblItems.Columns

                    ' Data columns with no grid column of the same name return -1 and are skipped.
                    ColIndex = CompareEPTColumns(flx_Entry, Column.ColumnName)

                    If ColIndex >= 0 Then
                        If Column.ColumnName.ToUpper = "SrNo".ToUpper Then

                            ' Serial numbers are zero-padded and dotted: 7 becomes "07." and 12
                            ' becomes "12.". A null serial is shown as 0.
                            FlxGrd(RowIndex, ColIndex) = If(IsDBNull(RowItem(Column.ColumnName)), CObj(0), IIf(RowItem(Column.ColumnName) < 10, "0" & RowItem(Column.ColumnName) & ".", RowItem(Column.ColumnName) & "."))

                        ElseIf IsDate(RowItem(Column.ColumnName)) Then

                            ' Any value that reads as a date drops its time part; a date value is
                            ' shown as its short date, other text keeps its first 10 characters.
                            ' This test comes before the QTY, PCS and RATE checks, so it takes
                            ' priority.
                            FlxGrd(RowIndex, ColIndex) = If(TypeOf RowItem(Column.ColumnName) Is Date, CDate(RowItem(Column.ColumnName)).ToShortDateString(), Mid(RowItem(Column.ColumnName), 1, 10))

                        ElseIf Column.ColumnName.ToUpper = "QTY".ToUpper Then
                            ' QTY, PCS and RATE are also copied into XQTY, XPCS and XRATE, keeping
                            ' a second copy of each value as loaded.
                            FlxGrd(RowIndex, "XQTY") = (IIf(IsDBNull(RowItem(Column.ColumnName)), 0, RowItem(Column.ColumnName)))
                            FlxGrd(RowIndex, ColIndex) = (IIf(IsDBNull(RowItem(Column.ColumnName)), 0, RowItem(Column.ColumnName)))
                        ElseIf Column.ColumnName.ToUpper = "PCS".ToUpper Then
                            FlxGrd(RowIndex, "XPCS") = (IIf(IsDBNull(RowItem(Column.ColumnName)), 0, RowItem(Column.ColumnName)))
                            FlxGrd(RowIndex, ColIndex) = (IIf(IsDBNull(RowItem(Column.ColumnName)), 0, RowItem(Column.ColumnName)))
                        ElseIf Column.ColumnName.ToUpper = "RATE".ToUpper Then
                            FlxGrd(RowIndex, "XRATE") = (IIf(IsDBNull(RowItem(Column.ColumnName)), 0, RowItem(Column.ColumnName)))
                            FlxGrd(RowIndex, ColIndex) = (IIf(IsDBNull(RowItem(Column.ColumnName)), 0, RowItem(Column.ColumnName)))
                        Else
                            FlxGrd(RowIndex, ColIndex) = (IIf(IsDBNull(RowItem(Column.ColumnName)), 0, RowItem(Column.ColumnName)))
                        End If
                    End If
                Next Column
            Next
            ' Drawing is turned back on before the totals pass, and the Finally block does it
            ' again so an exception cannot leave the grid frozen.
            FlxGrd.Redraw = True
            'UPDATE TOTAL WITH GST
            Dim I As Integer
            ' Each data row is evaluated only after all rows are filled, so the formulas see
            ' complete rows.
            For I = 1 To FlxGrd.Rows.Count - 1
                Call EvaluatateFormulaAndTotals(I)
            Next
            RetVal = True
            FlxGrd = Nothing
        Catch ex As Exception
            Exceptions(ex.Message, "LoadBillTransactions")
        Finally
            flx_Entry.Redraw = True
            ds.Dispose()
            tblItems.Dispose()
            RowItem = Nothing
        End Try
        Return RetVal
    End Function


    ''' <summary>
    ''' Matches ColumnName against each grid column's Name, ignoring case, and returns the first
    ''' match scanning left to right. Returns -1 when nothing matches or an exception occurs.
    ''' </summary>
    Private Function CompareEPTColumns(ByVal FlxGrd As C1FlexGrid, ByVal ColumnName As String) As Integer
        Dim RetVal As Integer = -1

        Try
            Dim ColIndex As Integer
            Dim Flx As C1FlexGrid
            Flx = FlxGrd
            For ColIndex = 0 To Flx.Cols.Count - 1
                If ColumnName.ToUpper = Flx.Cols.Item(ColIndex).Name.ToUpper Then
                    RetVal = ColIndex
                    Exit For
                End If
            Next
            Flx = Nothing
        Catch ex As Exception
            Exceptions(ex.Message, "CompareEPTColumns")
        End Try

        Return RetVal
    End Function

#End Region

End Class
