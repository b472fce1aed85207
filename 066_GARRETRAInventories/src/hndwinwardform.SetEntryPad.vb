' Builds the entry grid for this form from an entry pad template identified by EPT_ID. The
' template's master rows set form-wide flags, the account posting mode and the names of the tables
' to read and write. Its column rows then define the columns of flx_Entry, and flx_ETotals is
' rebuilt alongside it so that every column index means the same field in both grids. Hidden
' bookkeeping columns are appended when the template lacks them. The pad counts as ready only when
' a CONQTY column exists; in that case the voucher lister is set and a blank entry row is added.
Imports GARRETRA.Receipts.Handworkreceipt.MySQLDB
Imports GARRETRA.CommonClass
Imports GARRETRA.CommonModule
Imports DevExpress.XtraEditors
Imports GARRETRA.Services
Imports GARRETRA.Validator.Interface
Imports C1.Win.C1FlexGrid
Partial Public Class hndwinwardform

#Region "Touch Action Declarations"

    ''' <summary>
    ''' Returns True only on the full success path. Every failure shows a message or reports through
    ''' Exceptions and returns False, and the Finally block still restores redraw and disposes the
    ''' table.
    ''' </summary>
    Private Function SetEntryPad() As Boolean
        Dim retVal As Boolean = False
        Dim bTable As New DataTable
        Dim i As Integer = 0
        Try
            ' An empty master result means the template is missing or invalid, so the method stops
            ' before touching either grid.
            bTable = Services.GetEPTMasterEntries(EPT_ID, CONN)
            If bTable.Rows.Count = 0 Then
                MessageBox.Show("Entry Pad Template reference does not exist." & vbCrLf & "The EPT has been removed or Invalid." & vbCrLf & "Set an EPT for this Menu from Menu Point.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If

            ' Each row overwrites the same fields, so if the template has several master rows the
            ' last one decides every setting.
            For Each ObjectRow As DataRow In bTable.Rows
                ' Each flag is True only when its column equals "1"; any other value leaves the
                ' feature off.
                REPEAT_PARTY_ACCOUNT = IIf(ObjectRow.Item("rep_party_ac") = "1", True, False)
                ROUNDOFF_NET_AMT = IIf(ObjectRow.Item("rndoff_net") = "1", True, False)
                DISPATCH_DETAILS_SHOW = IIf(ObjectRow.Item("desp") = "1", True, False)
                TRANSACTION_DETAILS_SHOW = IIf(ObjectRow.Item("showtrans") = "1", True, False)
                AUTO_CASTING = IIf(ObjectRow.Item("autocating") = "1", True, False)
                ADDLESS_ENABLE = IIf(ObjectRow.Item("enbleaddless") = "1", True, False)

                ' The posting mode is chosen by the validator from the whole master row together
                ' with the current menu type.
                AC_POSTING = VALIDATOR.AccountPostingMode(ObjectRow, MENU_TYPE)

                ' Table names are upper-cased and trimmed so later comparisons do not depend on
                ' how the template stored them.
                _WRITE_TABLE = ObjectRow.Item("transtype").ToString.ToUpper.Trim
                _READ_TABLE = ObjectRow.Item("trans_get_type").ToString.ToUpper.Trim
                ' Val of "autocating" decides the lister account type: "1" gives Legders, and 0 or
                ' non-numeric text gives General.
                _LISTERACTYPE = IIf(Val(ObjectRow.Item("autocating")) = 0, Acctype.General, Acctype.Legders)

                ' Val lets numeric text such as "1" or "1.0" turn auto add/less on; anything that
                ' does not evaluate to 1 leaves it off.
                AUTO_ADD_LESS = (Val(ObjectRow.Item("CO_AUTO_ADDLESS")) = 1)
            Next

            ' The table variable is reused for the column definitions, so it is cleared first.
            bTable.Reset()
            bTable = Services.GetEPTemplateData(EPT_ID, CONN).Tables(0)
            If bTable.Rows.Count > 0 Then
                With flx_Entry
                    ' Painting is suspended while columns are rebuilt; the Finally block turns it
                    ' back on even if an error occurs.
                    .Redraw = False
                    ' Only the header row is kept, so any previous entry rows are dropped.
                    .Rows.Count = 1
                    ' One column per template row plus the leading Sr.No column. For example, 5
                    ' template rows give 6 columns, indexes 0 to 5.
                    .Cols.Count = bTable.Rows.Count + 1
                    .Item(0, i) = "Sr.No"
                    .Cols(i).Name = "SrNo"
                    .Cols(i).DataType = GetType(System.String)
                    .Cols(i).Width = 45
                    ' The totals grid takes the same column count so its index i always lines up
                    ' with the entry grid.
                    flx_ETotals.Cols.Count = .Cols.Count
                    flx_ETotals.Item(0, i) = ""
                    flx_ETotals.Cols(i).Name = .Cols(i).Name
                    flx_ETotals.Cols(i).Width = 45
                    i += 1
                    For Each bRow As DataRow In bTable.Rows
                        ' StrConv with 1 upper-cases the caption, so "rate" shows as "RATE".
                        .Item(0, i) = StrConv(bRow.Item("ColText"), 1)
                        .Cols(i).Name = bRow.Item("ColDBField")
                        flx_ETotals.Cols(i).Name = bRow.Item("ColDBField")
                        ' Five template fields are packed into a pipe-separated string in a fixed
                        ' order: id, editable, show-sum, formula, show-in-bill, e.g. "3|1|0||1"
                        ' when the formula is empty. Code that splits this string relies on that
                        ' order.
                        .Cols(i).UserData = bRow.Item("TrnasID") & "|" & bRow.Item("Editable") & "|" & bRow.Item("ShowSum") _
                                            & "|" & bRow.Item("ColFormula") & "|" & bRow.Item("ShowInBill")

                        .Cols(i).Width = bRow.Item("ColWidth_Other")
                        flx_ETotals.Cols(i).Width = bRow.Item("ColWidth_Other")

                        ' Read-only columns are marked with _BCKCOLOR in the entry grid only; the
                        ' totals grid keeps its default look.
                        If bRow.Item("Editable") = "0" Then
                            flx_Entry.Cols(i).StyleNew.BackColor = _BCKCOLOR
                        End If
                        ' The list is set on column i, the field flagged as a combo.
                        If bRow.Item("colcombo") = "1" Then
                            ' The drop-down list for a combo column is looked up by its database
                            ' field name.
                            .Cols(i).ComboList = GetColCmbList(bRow.Item("ColDBField"))
                        End If

                        ' Both grids get the same data type and decimals so totals format like
                        ' entries. A "decimals" value that is not an integer makes Integer.Parse
                        ' throw, which ends in the Catch block with False.
                        SetGrdColDataType(flx_Entry, i, bRow.Item("ColDataType"), Integer.Parse(bRow.Item("decimals").ToString()))
                        SetGrdColDataType(flx_ETotals, i, bRow.Item("ColDataType"), Integer.Parse(bRow.Item("decimals").ToString()))

                        i += 1
                    Next
                    ' After the loop i equals the old column count, so adding one column makes
                    ' index i valid. ITEMCODE is always added without checking whether it already
                    ' exists.
                    .Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    .Item(0, i) = "ITEMCODE"
                    .Cols(i).Name = "ITEMCODE"
                    .Cols(i).Visible = False
                    flx_ETotals.Item(0, i) = ""
                    flx_ETotals.Cols(i).Name = flx_Entry.Cols(i).Name
                    flx_ETotals.Cols(i).Visible = flx_Entry.Cols(i).Visible

                    ' Each block below adds its hidden column only when the template did not
                    ' already supply it. Each one grows both grids, advances i, and copies the
                    ' name and visibility to the totals grid, so the blocks' order fixes the order
                    ' of the extra columns.
                    If Not SearchColumns("ITCODE") Then
                        flx_Entry.Cols.Count += 1
                        flx_ETotals.Cols.Count += 1
                        i += 1
                        flx_Entry.Item(0, i) = "CODE"
                        flx_Entry.Cols(i).Name = "ITCODE"
                        flx_Entry.Cols(i).Visible = False
                        flx_Entry.Cols(i).DataType = GetType(System.String)
                        flx_ETotals.Item(0, i) = ""
                        flx_ETotals.Cols(i).Name = flx_Entry.Cols(i).Name
                        flx_ETotals.Cols(i).Visible = flx_Entry.Cols(i).Visible
                    End If

                    If Not SearchColumns("PACK") Then
                        flx_Entry.Cols.Count += 1
                        flx_ETotals.Cols.Count += 1
                        i += 1
                        flx_Entry.Item(0, i) = "PACK"
                        flx_Entry.Cols(i).Name = "PACK"
                        flx_Entry.Cols(i).Visible = False
                        flx_Entry.Cols(i).DataType = GetType(System.Int32)
                        flx_ETotals.Item(0, i) = ""
                        flx_ETotals.Cols(i).Name = flx_Entry.Cols(i).Name
                        flx_ETotals.Cols(i).Visible = flx_Entry.Cols(i).Visible
                    End If

                    If Not SearchColumns("PUR_BILL_ID") Then
                        flx_Entry.Cols.Count += 1
                        flx_ETotals.Cols.Count += 1
                        i += 1
                        flx_Entry.Item(0, i) = "PUR_BILL_ID"
                        flx_Entry.Cols(i).Name = "PUR_BILL_ID"
                        flx_Entry.Cols(i).Visible = False
                        flx_Entry.Cols(i).DataType = GetType(System.Int32)
                        flx_ETotals.Item(0, i) = ""
                        flx_ETotals.Cols(i).Name = flx_Entry.Cols(i).Name
                        flx_ETotals.Cols(i).Visible = flx_Entry.Cols(i).Visible
                    End If

                    If Not SearchColumns("PARTY") Then
                        flx_Entry.Cols.Count += 1
                        flx_ETotals.Cols.Count += 1
                        i += 1
                        flx_Entry.Item(0, i) = "PARTY"
                        flx_Entry.Cols(i).Name = "PARTY"
                        flx_Entry.Cols(i).Visible = False
                        flx_Entry.Cols(i).DataType = GetType(System.String)
                        flx_ETotals.Item(0, i) = ""
                        flx_ETotals.Cols(i).Name = flx_Entry.Cols(i).Name
                        flx_ETotals.Cols(i).Visible = flx_Entry.Cols(i).Visible
                    End If

                    If Not SearchColumns("VOUCHER") Then
                        flx_Entry.Cols.Count += 1
                        flx_ETotals.Cols.Count += 1
                        i += 1
                        flx_Entry.Item(0, i) = "VOUCHER"
                        flx_Entry.Cols(i).Name = "VOUCHER"
                        flx_Entry.Cols(i).Visible = False
                        flx_Entry.Cols(i).DataType = GetType(System.Int32)
                        flx_ETotals.Item(0, i) = ""
                        flx_ETotals.Cols(i).Name = flx_Entry.Cols(i).Name
                        flx_ETotals.Cols(i).Visible = flx_Entry.Cols(i).Visible
                    End If

                    If Not SearchColumns("UID") Then
                        flx_Entry.Cols.Count += 1
                        flx_ETotals.Cols.Count += 1
                        i += 1
                        flx_Entry.Item(0, i) = "UID"
                        flx_Entry.Cols(i).Name = "UID"
                        flx_Entry.Cols(i).Visible = False
                        flx_Entry.Cols(i).DataType = GetType(System.String)
                        flx_ETotals.Item(0, i) = ""
                        flx_ETotals.Cols(i).Name = flx_Entry.Cols(i).Name
                        flx_ETotals.Cols(i).Visible = flx_Entry.Cols(i).Visible
                    End If

                    If Not SearchColumns("VATPERCENTAGE") Then
                        flx_Entry.Cols.Count += 1
                        flx_ETotals.Cols.Count += 1
                        i += 1
                        flx_Entry.Item(0, i) = "VAT%"
                        flx_Entry.Cols(i).Name = "VATPERCENTAGE"
                        flx_Entry.Cols(i).Visible = False
                        flx_Entry.Cols(i).DataType = GetType(System.Double)
                        flx_Entry.Cols(i).Format = "0.000"
                        ' The VAT totals cell starts at 0 rather than an empty string, matching
                        ' its Double type.
                        flx_ETotals.Item(0, i) = 0
                        flx_ETotals.Cols(i).Name = flx_Entry.Cols(i).Name
                        flx_ETotals.Cols(i).Visible = flx_Entry.Cols(i).Visible
                    End If

                    If Not SearchColumns("JCHALLAN") Then
                        flx_Entry.Cols.Count += 1
                        flx_ETotals.Cols.Count += 1
                        i += 1
                        flx_Entry.Item(0, i) = "JCHALLAN"
                        flx_Entry.Cols(i).Name = "JCHALLAN"
                        flx_Entry.Cols(i).Visible = False
                        flx_Entry.Cols(i).DataType = GetType(System.String)
                        flx_ETotals.Item(0, i) = ""
                        flx_ETotals.Cols(i).Name = flx_Entry.Cols(i).Name
                        flx_ETotals.Cols(i).Visible = flx_Entry.Cols(i).Visible
                    End If

                    If Not SearchColumns("ACITEMRATE") Then
                        flx_Entry.Cols.Count += 1
                        flx_ETotals.Cols.Count += 1
                        i += 1
                        flx_Entry.Item(0, i) = "ACITEMRATE"
                        flx_Entry.Cols(i).Name = "ACITEMRATE"
                        flx_Entry.Cols(i).Visible = False
                        flx_Entry.Cols(i).DataType = GetType(System.Double)
                        flx_ETotals.Item(0, i) = ""
                        flx_ETotals.Cols(i).Name = flx_Entry.Cols(i).Name
                        flx_ETotals.Cols(i).Visible = flx_Entry.Cols(i).Visible
                    End If

                    If Not SearchColumns("KFC_ACID") Then
                        flx_Entry.Cols.Count += 1
                        flx_ETotals.Cols.Count += 1
                        i += 1
                        flx_Entry.Item(0, i) = "KFC_ACID"
                        flx_Entry.Cols(i).Name = "KFC_ACID"
                        flx_Entry.Cols(i).Visible = False
                        flx_Entry.Cols(i).DataType = GetType(System.Int32)
                        flx_ETotals.Item(0, i) = ""
                        flx_ETotals.Cols(i).Name = flx_Entry.Cols(i).Name
                        flx_ETotals.Cols(i).Visible = flx_Entry.Cols(i).Visible
                    End If

                    If Not SearchColumns("UBAR") Then
                        flx_Entry.Cols.Count += 1
                        flx_ETotals.Cols.Count += 1
                        i += 1
                        flx_Entry.Item(0, i) = "UBAR"
                        flx_Entry.Cols(i).Name = "UBAR"
                        flx_Entry.Cols(i).Visible = False
                        flx_Entry.Cols(i).DataType = GetType(System.Int32)
                        ' Format "0" shows the value with no decimal places.
                        flx_Entry.Cols(i).Format = "0"
                        flx_ETotals.Item(0, i) = ""
                        flx_ETotals.Cols(i).Name = flx_Entry.Cols(i).Name
                        flx_ETotals.Cols(i).Visible = flx_Entry.Cols(i).Visible
                    End If

                    If Not SearchColumns("RECUNIQ") Then
                        flx_Entry.Cols.Count += 1
                        flx_ETotals.Cols.Count += 1
                        i += 1
                        flx_Entry.Item(0, i) = "RECUNIQ"
                        flx_Entry.Cols(i).Name = "RECUNIQ"
                        flx_Entry.Cols(i).Visible = False
                        flx_Entry.Cols(i).DataType = GetType(System.Int32)
                        flx_Entry.Cols(i).Format = "0"
                        flx_ETotals.Item(0, i) = ""
                        flx_ETotals.Cols(i).Name = flx_Entry.Cols(i).Name
                        flx_ETotals.Cols(i).Visible = flx_Entry.Cols(i).Visible
                    End If

                    ' This assumes the template defines a column named desc1; its cells are edited
                    ' through txt_GrdEditor.
                    flx_Entry.Cols("desc1").Editor = txt_GrdEditor
                    .Redraw = True
                End With

                ' CONQTY is required; without it the grid stays built but the method returns
                ' False, and no lister is set and no row is added.
                If Not SearchColumns("CONQTY") Then
                    MessageBox.Show("Required field Consume Quantity {CONQTY} not found inthe collection." & "Set this field in this EPT.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    retVal = False
                Else
                    ' The voucher lister is set only after all columns exist, and a blank row is
                    ' then added at the end for the first entry.
                    SetVoucherLister()

                    InsertNewRowAtLast(flx_Entry)
                    retVal = True
                End If
            Else
                ' The template has a master entry but no column rows, so no grid is built.
                MessageBox.Show("There is no entry field referred.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                retVal = False
            End If
        Catch ex As Exception
            ' Any exception during loading or grid setup is reported under this method's name and
            ' makes the pad unusable.
            retVal = False
            Exceptions(ex.Message, "SetEntryPad")
        Finally
            flx_Entry.Redraw = True
            ' This disposes whichever table bTable currently refers to, which is the column table
            ' once the second query has run.
            bTable.Dispose()
        End Try
        Return retVal
    End Function

#End Region

End Class
