' Builds the column layout of the order-entry grid flx_Entry and its companion totals grid
' flx_ETotals from the entry pad template identified by _eptId. It first reads the template's
' master row into form-level settings such as REPEAT_PARTY_ACCOUNT, AC_POSTING and PRINTMODE. It
' then creates a serial-number column, one column per template field and a set of hidden columns.
' Column counts, names and widths are kept in step between the two grids so that one index J
' refers to the same field in both. The function returns True only when both template queries
' return rows and no exception occurs.
Imports C1.Win.C1FlexGrid

Partial Public Class SalesOrderEntryForm
    Inherits System.Windows.Forms.Form

#Region "Declaration"
#End Region
#Region "Windows Constructors"
#End Region
#Region "Variable"

#End Region
    ''' <summary>
    ''' Expects _eptId and CONN to be set before it is called. A False result means the grid layout
    ''' may be missing or only partly built.
    ''' </summary>
    Private Function SetEntryPad() As Boolean

        ' Starts as False so that the Exit Function on a missing template and the empty-template
        ' branch both report failure without setting the result again.
        SetEntryPad = False
        ' Created before the Try so the Finally block can dispose TMP_DATA on every path, even
        ' when the service call throws.
        Dim TMP_DATA As New DataTable
        ' J is the column index currently being written, shared by both grids.
        Dim J As Integer = 0
        Try
            TMP_DATA = Services.GetEPTMasterEntries(_eptId, CONN)
            ' No master rows means the template has been removed or is invalid. The user is told
            ' to reassign it and the function returns False.
            If TMP_DATA.Rows.Count = 0 Then
                MessageBox.Show("Entry Pad Template reference does not exist." & vbNewLine & "The EPT has been removed or Invalid." & vbNewLine & "Set an EPT for this Menu from Menu Point.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Function
            Else
                ' Each assignment overwrites the form-level setting, so if several master rows
                ' come back, the last row's values are the ones kept.
                For Each ROW As DataRow In TMP_DATA.Rows
                    ' Flags are stored as the string "1". Any other value, including "0", maps to
                    ' False.
                    REPEAT_PARTY_ACCOUNT = IIf(ROW!rep_party_ac = "1", True, False)
                    ROUNDOFF_NET_AMT = IIf(ROW!rndoff_net = "1", True, False)
                    DISPATCH_DETAILS_SHOW = IIf(ROW!desp = "1", True, False)
                    TRANSACTION_DETAILS_SHOW = IIf(ROW!showtrans = "1", True, False)
                    AUTO_CASTING = IIf(ROW!autocating = "1", True, False)
                    ADDLESS_ENABLE = IIf(ROW!enbleaddless = "1", True, False)
                    ' The posting mode depends on both the template row and the current MENU_TYPE,
                    ' so the same template can post differently under different menus.
                    AC_POSTING = VALIDATOR.AccountPostingMode(ROW, MENU_TYPE)
                    ' Stored in upper case with surrounding spaces removed.
                    PRINTMODE = ROW("PRNMODE").ToString.ToUpper.Trim()
                Next

                ' The second query returns one row per template field. Only its first table is
                ' used, and it is kept in the form-level _EPT_DTBLE.
                _EPT_DTBLE = Services.GetEPTemplateData(_eptId, CONN).Tables(0)
                If _EPT_DTBLE.Rows.Count > 0 Then
                    With flx_Entry
                        ' Turns off repainting while many columns are reshaped. The Catch block
                        ' turns it back on if layout fails partway.
                        .Redraw = False
                        ' Leaves only the header row, which clears any data rows from an earlier
                        ' layout.
                        .Rows.Count = 1
                        ' Makes one column per template field plus the Sr.No column at index 0.
                        ' For example, 5 template rows give 6 columns at indices 0 to 5.
                        .Cols.Count = _EPT_DTBLE.Rows.Count + 1
                        .Item(0, J) = "Sr.No"
                        .Cols(J).Name = "SrNo"
                        CType(.Cols(J), RowCol).DataType = GetType(String)
                        .Cols(J).Width = 45

                        ' The totals grid gets the same count, so a column index means the same
                        ' field in both grids.
                        flx_ETotals.Cols.Count = .Cols.Count
                        flx_ETotals.Item(0, J) = ""
                        flx_ETotals.Cols(J).Name = .Cols(J).Name
                        flx_ETotals.Cols(J).Width = 45


                        ' Moves J to 1, the first template-driven column.
                        J += 1
                        For Each R As DataRow In _EPT_DTBLE.Rows
                            ' The header comes from ColText in proper case, so "net amount"
                            ' becomes "Net Amount".
                            .Item(0, J) = StrConv(R("ColText"), VbStrConv.ProperCase)
                            ' Columns are named after ColDBField, and later code looks them up by
                            ' that name, as the combo list and the desc1 editor do.
                            .Cols(J).Name = R("ColDBField")
                            flx_ETotals.Cols(J).Name = R("ColDBField")
                            'store column info as bits like trnasid| editable| showsum| formula, showinbill 
                            CType(.Cols(J), RowCol).UserData = R("TrnasID") & "|" & R("Editable") & "|" & R("ShowSum") & "|" & R("ColFormula") & "|" & R("ShowInBill")
                            ' The same width is applied to both grids so the totals line up under
                            ' the entry columns.
                            .Cols(J).Width = R("ColWidth_Other")
                            flx_ETotals.Cols(J).Width = R("ColWidth_Other")
                            ' Read-only fields are shaded with _BCKCOLOR and shown in black text.
                            If R("Editable") = "0" Then
                                CType(.Cols(J), RowCol).StyleNew.BackColor = _BCKCOLOR
                                CType(.Cols(J), RowCol).StyleNew.ForeColor = Color.Black
                            End If

                            ' When colcombo is "1", a drop-down list built by GetColCmbList is
                            ' attached. The column is found by the name set just above.
                            If R("colcombo") = "1" Then
                                .Cols(R("ColDBField")).ComboList = GetColCmbList(R("ColDBField"))
                            End If
                            ' Applies the data type and decimal places to both grids. The decimals
                            ' value is parsed with Integer.Parse, so a non-numeric value throws
                            ' and the function returns False through the Catch block.
                            SetGrdColDataType(flx_Entry, J, R("ColDataType"), Integer.Parse(R("decimals").ToString))
                            SetGrdColDataType(flx_ETotals, J, R("ColDataType"), Integer.Parse(R("decimals").ToString))

                            ' After the loop, J equals the template row count plus one, which is
                            ' one past the last column.
                            J += 1
                        Next
                        ' Grows both grids by one so the current J becomes a valid index. With 5
                        ' template rows, J is 6 and the count becomes 7.
                        .Cols.Count = .Cols.Count + 1
                        flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                        .Item(0, J) = "ITEMCODE"
                        .Cols(J).Name = "ITEMCODE"
                        ' ITEMCODE is always added and hidden, so it holds data without being
                        ' shown.
                        CType(.Cols(J), RowCol).Visible = False

                        flx_ETotals.Item(0, J) = ""
                        flx_ETotals.Cols(J).Name = flx_Entry.Cols(J).Name
                        ' The totals column copies the entry column's visibility so hidden fields
                        ' stay hidden in both grids.
                        CType(flx_ETotals.Cols(J), RowCol).Visible = CType(flx_Entry.Cols(J), RowCol).Visible

                        ' Each block from here on adds its hidden column only when the template
                        ' has not already supplied one with that name, which avoids duplicate
                        ' names. Each block grows both grids by one, moves J forward, and then
                        ' names, hides and types the new column. The final column count therefore
                        ' depends on the template.
                        If Not SearchColumns(flx_Entry, "ITCODE") Then
                            flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                            flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                            J += 1
                            flx_Entry.Item(0, J) = "CODE"
                            flx_Entry.Cols(J).Name = "ITCODE"
                            CType(flx_Entry.Cols(J), RowCol).Visible = False
                            CType(flx_Entry.Cols(J), RowCol).DataType = GetType(String)

                            flx_ETotals.Item(0, J) = ""
                            flx_ETotals.Cols(J).Name = flx_Entry.Cols(J).Name
                            CType(flx_ETotals.Cols(J), RowCol).Visible = CType(flx_Entry.Cols(J), RowCol).Visible
                        End If

                        If Not SearchColumns(flx_Entry, "PACK") Then
                            flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                            flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                            J += 1
                            flx_Entry.Item(0, J) = "PACK"
                            flx_Entry.Cols(J).Name = "PACK"
                            CType(flx_Entry.Cols(J), RowCol).Visible = False
                            ' PACK is typed as Int32, unlike the string-typed ITCODE column.
                            CType(flx_Entry.Cols(J), RowCol).DataType = GetType(Int32)

                            flx_ETotals.Item(0, J) = ""
                            flx_ETotals.Cols(J).Name = flx_Entry.Cols(J).Name
                            CType(flx_ETotals.Cols(J), RowCol).Visible = CType(flx_Entry.Cols(J), RowCol).Visible
                        End If

                        If Not SearchColumns(flx_Entry, "PUR_BILL_ID") Then
                            flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                            flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                            J += 1
                            flx_Entry.Item(0, J) = "PUR_BILL_ID"
                            flx_Entry.Cols(J).Name = "PUR_BILL_ID"
                            CType(flx_Entry.Cols(J), RowCol).Visible = False
                            CType(flx_Entry.Cols(J), RowCol).DataType = GetType(Int32)

                            flx_ETotals.Item(0, J) = ""
                            flx_ETotals.Cols(J).Name = flx_Entry.Cols(J).Name
                            CType(flx_ETotals.Cols(J), RowCol).Visible = CType(flx_Entry.Cols(J), RowCol).Visible
                        End If

                        '*******************************

                        '***** Party 
                        If Not SearchColumns(flx_Entry, "PARTY") Then
                            ' PARTY is a hidden string column, added the same way.
                            flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                            flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                            J += 1
                            flx_Entry.Item(0, J) = "PARTY"
                            flx_Entry.Cols(J).Name = "PARTY"
                            CType(flx_Entry.Cols(J), RowCol).Visible = False
                            CType(flx_Entry.Cols(J), RowCol).DataType = GetType(String)

                            flx_ETotals.Item(0, J) = ""
                            flx_ETotals.Cols(J).Name = flx_Entry.Cols(J).Name
                            CType(flx_ETotals.Cols(J), RowCol).Visible = CType(flx_Entry.Cols(J), RowCol).Visible
                        End If
                        '***** Voucher
                        If Not SearchColumns(flx_Entry, "VOUCHER") Then
                            ' VOUCHER is held as Int32.
                            flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                            flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                            J += 1
                            flx_Entry.Item(0, J) = "VOUCHER"
                            flx_Entry.Cols(J).Name = "VOUCHER"
                            CType(flx_Entry.Cols(J), RowCol).Visible = False
                            CType(flx_Entry.Cols(J), RowCol).DataType = GetType(Int32)

                            flx_ETotals.Item(0, J) = ""
                            flx_ETotals.Cols(J).Name = flx_Entry.Cols(J).Name
                            CType(flx_ETotals.Cols(J), RowCol).Visible = CType(flx_Entry.Cols(J), RowCol).Visible
                        End If
                        '*******************************
                        '*****UID
                        If Not SearchColumns(flx_Entry, "UID") Then
                            ' UID is kept as a hidden string column.
                            flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                            flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                            J += 1
                            flx_Entry.Item(0, J) = "UID"
                            flx_Entry.Cols(J).Name = "UID"
                            CType(flx_Entry.Cols(J), RowCol).Visible = False
                            CType(flx_Entry.Cols(J), RowCol).DataType = GetType(String)

                            flx_ETotals.Item(0, J) = ""
                            flx_ETotals.Cols(J).Name = flx_Entry.Cols(J).Name
                            CType(flx_ETotals.Cols(J), RowCol).Visible = CType(flx_Entry.Cols(J), RowCol).Visible
                        End If
                        '*******************************
                        '*****JCHALLAN
                        If Not SearchColumns(flx_Entry, "JCHALLAN") Then
                            ' JCHALLAN is a hidden string column.
                            flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                            flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                            J += 1
                            flx_Entry.Item(0, J) = "JCHALLAN"
                            flx_Entry.Cols(J).Name = "JCHALLAN"
                            CType(flx_Entry.Cols(J), RowCol).Visible = False
                            CType(flx_Entry.Cols(J), RowCol).DataType = GetType(String)

                            flx_ETotals.Item(0, J) = ""
                            flx_ETotals.Cols(J).Name = flx_Entry.Cols(J).Name
                            CType(flx_ETotals.Cols(J), RowCol).Visible = CType(flx_Entry.Cols(J), RowCol).Visible
                        End If
                        '*******************************
                        '*****CONPCS
                        If Not SearchColumns(flx_Entry, "CONPCS") Then
                            flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                            flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                            J += 1
                            flx_Entry.Item(0, J) = "CONPCS"
                            flx_Entry.Cols(J).Name = "CONPCS"
                            CType(flx_Entry.Cols(J), RowCol).Visible = False
                            ' CONPCS holds whole numbers, while CONQTY below is typed Double.
                            CType(flx_Entry.Cols(J), RowCol).DataType = GetType(Int32)

                            flx_ETotals.Item(0, J) = ""
                            flx_ETotals.Cols(J).Name = flx_Entry.Cols(J).Name
                            CType(flx_ETotals.Cols(J), RowCol).Visible = CType(flx_Entry.Cols(J), RowCol).Visible
                        End If
                        '*****CONQTY
                        If Not SearchColumns(flx_Entry, "CONQTY") Then
                            flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                            flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                            J += 1
                            flx_Entry.Item(0, J) = "CONQTY"
                            flx_Entry.Cols(J).Name = "CONQTY"
                            CType(flx_Entry.Cols(J), RowCol).Visible = False
                            CType(flx_Entry.Cols(J), RowCol).DataType = GetType(Double)

                            flx_ETotals.Item(0, J) = ""
                            flx_ETotals.Cols(J).Name = flx_Entry.Cols(J).Name
                            CType(flx_ETotals.Cols(J), RowCol).Visible = CType(flx_Entry.Cols(J), RowCol).Visible
                        End If
                        '*** Provision to klick Btran of the BILL against which a Debit/Credit Note is created
                        If Not SearchColumns(flx_Entry, "BTRANID") Then
                            ' The same add-if-absent pattern applies. BTRANID is typed as String,
                            ' not as a number.
                            flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                            flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                            J += 1
                            flx_Entry.Item(0, J) = "BTRANID"
                            flx_Entry.Cols(J).Name = "BTRANID"
                            CType(flx_Entry.Cols(J), RowCol).Visible = False
                            CType(flx_Entry.Cols(J), RowCol).DataType = GetType(String)

                            flx_ETotals.Item(0, J) = ""
                            flx_ETotals.Cols(J).Name = flx_Entry.Cols(J).Name
                            CType(flx_ETotals.Cols(J), RowCol).Visible = CType(flx_Entry.Cols(J), RowCol).Visible
                        End If

                        '*** For getting the SIZE description when size is selected while billing
                        If Not SearchColumns(flx_Entry, "SIZEDESC") Then
                            ' SIZEDESC is the last hidden column added, so J ends at the grid's
                            ' final column index.
                            flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                            flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                            J += 1
                            flx_Entry.Item(0, J) = "SIZEDESC"
                            flx_Entry.Cols(J).Name = "SIZEDESC"
                            CType(flx_Entry.Cols(J), RowCol).Visible = False
                            CType(flx_Entry.Cols(J), RowCol).DataType = GetType(String)

                            flx_ETotals.Item(0, J) = ""
                            flx_ETotals.Cols(J).Name = flx_Entry.Cols(J).Name
                            CType(flx_ETotals.Cols(J), RowCol).Visible = CType(flx_Entry.Cols(J), RowCol).Visible
                        End If

                        ' Routes editing of the template's desc1 column through txt_GrdEditor
                        ' instead of the grid's built-in editor. A template without a desc1 column
                        ' makes this line throw, which leads to a False result.
                        CType(.Cols("desc1"), RowCol).Editor = txt_GrdEditor

                        ' Repainting resumes only once every column in both grids exists.
                        .Redraw = True
                    End With
                    ' These calls run only after the layout is complete, so they work with the
                    ' final set of columns.
                    SetItemSubLister()
                    InsertNewRowAtLast(flx_Entry)

                    ' True is returned only from here, after layout, sub-lister setup and row
                    ' insertion have all finished without error.
                    SetEntryPad = True
                Else
                    ' The template exists but defines no entry fields. The grid is left as it was,
                    ' since Redraw was never turned off on this path.
                    MessageBox.Show("There is no entry field referred.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    SetEntryPad = False
                End If
            End If
        Catch ex As Exception
            ' An exception may stop the layout midway, so repainting is turned back on to keep the
            ' grid from staying frozen.
            flx_Entry.Redraw = True
            SetEntryPad = False
            ' Passes the error message and this method's name to Exceptions.
            Exceptions(ex.Message, "SetEntryPad")
        Finally
            ' Finally also runs after the Exit Function on a missing template. _EPT_DTBLE is not
            ' disposed because the form keeps it.
            TMP_DATA.Dispose()
        End Try

    End Function

End Class
