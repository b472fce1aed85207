' Builds the order entry grid and its matching totals grid from an entry pad template chosen by
' EPT_ID. SetEntryPad first reads the template's master row into form-level flags, then creates
' one grid column per template field, then appends hidden helper columns. Each column is created
' in flx_Entry and in flx_ETotals at the same index, with the same name and width, so the two
' grids stay aligned column for column. GetColCmbList supplies drop-down values for fields flagged
' as combos, and the final calls prepare the voucher lister and a blank entry row.
Imports MySql.Data.MySqlClient
Partial Public Class porderform
    Inherits System.Windows.Forms.Form

#Region "Variables"
#End Region

    ''' <summary>
    ''' Returns True only when both the master entry and at least one template field are found and
    ''' the grids are built. Otherwise it shows a message or logs the exception and returns False.
    ''' Callers should treat False as meaning the grid is unusable.
    ''' </summary>
    Private Function SetEntryPad() As Boolean

        Dim retval As Boolean = False
        Dim DT As New DataTable
        Dim row_cnt As Integer = 0

        Try
            ' With no master rows the user is told to assign a template, and the method returns
            ' False without touching either grid.
            DT = Services.GetEPTMasterEntries(EPT_ID, CONN)
            If DT.Rows.Count = 0 Then
                MessageBox.Show("Entry Pad Template reference does not exist." + vbNewLine + "The EPT has been removed or Invalid." + vbNewLine + "Set an EPT for this Menu from Menu Point.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else

                ' Each flag is overwritten on every pass, so if several master rows come back, the
                ' values from the last row are the ones kept. A flag is True only for the exact
                ' value "1"; any other value, including "0", gives False.
                For Each row As DataRow In DT.Rows
                    REPEAT_PARTY_ACCOUNT = IIf(row("rep_party_ac") = "1", True, False)
                    ROUNDOFF_NET_AMT = IIf(row("rndoff_net") = "1", True, False)
                    DISPATCH_DETAILS_SHOW = IIf(row("desp") = "1", True, False)
                    TRANSACTION_DETAILS_SHOW = IIf(row("showtrans") = "1", True, False)
                    AUTO_CASTING = IIf(row("autocating") = "1", True, False)
                    ADDLESS_ENABLE = IIf(row("enbleaddless") = "1", True, False)
                    ' Upper-cased here so that later comparisons against this value do not depend
                    ' on the case stored in the database.
                    DATA_GET_TABLE = row("trans_get_type").ToString.ToUpper()
                Next

                ' Clears the master table before the variable is pointed at the first table of the
                ' template data set.
                DT.Reset()
                DT = Services.GetEPTemplateData(EPT_ID, CONN).Tables(0)

                If DT.Rows.Count > 0 Then

                    With flx_Entry
                        ' Painting is suspended while columns are rebuilt. The Catch block turns
                        ' it back on so a failure part-way does not leave the grid frozen.
                        .Redraw = False

                        ' Keeping only one row drops any data rows from a previous build and
                        ' leaves just the header row.
                        .Rows.Count = 1
                        ' One column per template field plus the serial number column at index 0.
                        ' For example, 5 template rows give 6 columns (0 to 5), and row_cnt ends
                        ' at 6, ready for the first appended column.
                        .Cols.Count = DT.Rows.Count + 1
                        ' row_cnt is used as a column index throughout, not as a row index; row 0
                        ' is the header row.
                        .SetData(0, row_cnt, "Sr.No")
                        .Cols(row_cnt).Name = "SrNo"
                        .Cols(row_cnt).DataType = GetType(String)
                        .Cols(row_cnt).Width = 45

                        ' The totals grid is resized to match before any column is named, so the
                        ' same indexes exist in both grids.
                        flx_ETotals.Cols.Count = .Cols.Count
                        flx_ETotals.SetData(0, row_cnt, "")
                        flx_ETotals.Cols(row_cnt).Name = .Cols(row_cnt).Name
                        flx_ETotals.Cols(row_cnt).Width = 45

                        row_cnt = row_cnt + 1

                        For Each row As DataRow In DT.Rows

                            ' Header text is shown in proper case, while the column Name keeps the
                            ' raw database field name used for lookups.
                            .SetData(0, row_cnt, StrConv(row("ColText"), VbStrConv.ProperCase))
                            .Cols(row_cnt).Name = row("ColDBField")
                            flx_ETotals.Cols(row_cnt).Name = row("ColDBField")

                            ' Packs five template settings into one string in this fixed order:
                            ' TrnasID, Editable, ShowSum, ColFormula, ShowInBill, separated by
                            ' "|". For example, "3|1|0||1" has an empty formula. Any reader of
                            ' this string depends on that order.
                            .Cols(row_cnt).UserData = row("TrnasID") & "|" & row("Editable") & "|" & row("ShowSum") & "|" & row("ColFormula") & "|" & row("ShowInBill")
                            .Cols(row_cnt).Width = row("ColWidth_Other")
                            flx_ETotals.Cols(row_cnt).Width = row("ColWidth_Other")

                            ' Read-only fields get the _BCKCOLOR background with black text;
                            ' editable fields keep the default style.
                            If row("Editable") = "0" Then
                                .Cols(row_cnt).StyleNew.BackColor = _BCKCOLOR
                                .Cols(row_cnt).StyleNew.ForeColor = Color.Black
                            End If

                            If row("colcombo") = "1" Then
                                ' The combo column is looked up by name rather than by row_cnt;
                                ' both refer to the column just named above.
                                .Cols(row("ColDBField")).ComboList = GetColCmbList(row("ColDBField"))
                            End If

                            ' The same type and decimal setting is applied to both grids so totals
                            ' display like the entry column. Parse throws if "decimals" is not an
                            ' integer, which ends in the Catch block.
                            SetGrdColDataType(flx_Entry, row_cnt, row("ColDataType"), Int32.Parse(row("decimals").ToString))
                            SetGrdColDataType(flx_ETotals, row_cnt, row("ColDataType"), Int32.Parse(row("decimals").ToString))

                            row_cnt = row_cnt + 1
                        Next

                        ' ITEMCODE is always appended, even if the template already has a column
                        ' with that name. It stays hidden in both grids.
                        .Cols.Count = .Cols.Count + 1
                        flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                        .SetData(0, row_cnt, "ITEMCODE")
                        .Cols(row_cnt).Name = "ITEMCODE"
                        .Cols(row_cnt).Visible = False
                        flx_ETotals.SetData(0, row_cnt, "")
                        flx_ETotals.Cols(row_cnt).Name = flx_Entry.Cols(row_cnt).Name
                        flx_ETotals.Cols(row_cnt).Visible = flx_Entry.Cols(row_cnt).Visible

                        ' Each helper block below runs only when SearchColumns returns False for
                        ' its name. row_cnt advances only inside a block, so it always indexes the
                        ' most recently added column. The order of the blocks decides the order of
                        ' the hidden columns.
                        If Not SearchColumns("ITCODE") Then
                            flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                            flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                            row_cnt = row_cnt + 1
                            flx_Entry.SetData(0, row_cnt, "CODE")
                            flx_Entry.Cols(row_cnt).Name = "ITCODE"
                            flx_Entry.Cols(row_cnt).Visible = False
                            flx_Entry.Cols(row_cnt).DataType = GetType(String)
                            flx_ETotals.SetData(0, row_cnt, "")
                            flx_ETotals.Cols(row_cnt).Name = flx_Entry.Cols(row_cnt).Name
                            flx_ETotals.Cols(row_cnt).Visible = flx_Entry.Cols(row_cnt).Visible
                        End If

                        If Not SearchColumns("PACK") Then
                            flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                            flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                            row_cnt = row_cnt + 1
                            flx_Entry.SetData(0, row_cnt, "PACK")
                            flx_Entry.Cols(row_cnt).Name = "PACK"
                            flx_Entry.Cols(row_cnt).Visible = False
                            flx_Entry.Cols(row_cnt).DataType = GetType(Integer)
                            flx_ETotals.SetData(0, row_cnt, "")
                            flx_ETotals.Cols(row_cnt).Name = flx_Entry.Cols(row_cnt).Name
                            flx_ETotals.Cols(row_cnt).Visible = flx_Entry.Cols(row_cnt).Visible
                        End If

                        If Not SearchColumns("PUR_BILL_ID") Then
                            flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                            flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                            row_cnt = row_cnt + 1
                            flx_Entry.SetData(0, row_cnt, "PUR_BILL_ID")
                            flx_Entry.Cols(row_cnt).Name = "PUR_BILL_ID"
                            flx_Entry.Cols(row_cnt).Visible = False
                            flx_Entry.Cols(row_cnt).DataType = GetType(Integer)
                            flx_ETotals.SetData(0, row_cnt, "")
                            flx_ETotals.Cols(row_cnt).Name = flx_Entry.Cols(row_cnt).Name
                            flx_ETotals.Cols(row_cnt).Visible = flx_Entry.Cols(row_cnt).Visible
                        End If

                        If Not SearchColumns("GRPNAME") Then
                            flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                            flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                            row_cnt = row_cnt + 1
                            flx_Entry.SetData(0, row_cnt, "GRPNAME")
                            flx_Entry.Cols(row_cnt).Name = "GRPNAME"
                            flx_Entry.Cols(row_cnt).Visible = False
                            flx_Entry.Cols(row_cnt).DataType = GetType(String)
                            flx_ETotals.SetData(0, row_cnt, "")
                            flx_ETotals.Cols(row_cnt).Name = flx_Entry.Cols(row_cnt).Name
                            flx_ETotals.Cols(row_cnt).Visible = flx_Entry.Cols(row_cnt).Visible
                        End If
                        If Not SearchColumns("QNAME") Then
                            flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                            flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                            row_cnt = row_cnt + 1
                            flx_Entry.SetData(0, row_cnt, "QNAME")
                            flx_Entry.Cols(row_cnt).Name = "QNAME"
                            flx_Entry.Cols(row_cnt).Visible = False
                            flx_Entry.Cols(row_cnt).DataType = GetType(String)
                            flx_ETotals.SetData(0, row_cnt, "")
                            flx_ETotals.Cols(row_cnt).Name = flx_Entry.Cols(row_cnt).Name
                            flx_ETotals.Cols(row_cnt).Visible = flx_Entry.Cols(row_cnt).Visible
                        End If
                        If Not SearchColumns("PARTY") Then
                            flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                            flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                            row_cnt = row_cnt + 1
                            flx_Entry.SetData(0, row_cnt, "PARTY")
                            flx_Entry.Cols(row_cnt).Name = "PARTY"
                            flx_Entry.Cols(row_cnt).Visible = False
                            flx_Entry.Cols(row_cnt).DataType = GetType(String)
                            flx_ETotals.SetData(0, row_cnt, "")
                            flx_ETotals.Cols(row_cnt).Name = flx_Entry.Cols(row_cnt).Name
                            flx_ETotals.Cols(row_cnt).Visible = flx_Entry.Cols(row_cnt).Visible
                        End If

                        If Not SearchColumns("ITM_SUB_GRP") Then
                            flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                            flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                            row_cnt = row_cnt + 1
                            flx_Entry.SetData(0, row_cnt, "ITM_SUB_GRP")
                            flx_Entry.Cols(row_cnt).Name = "ITM_SUB_GRP"
                            flx_Entry.Cols(row_cnt).Visible = False
                            flx_Entry.Cols(row_cnt).DataType = GetType(Integer)
                            ' A format of "0" shows the sub-group id as a whole number with no
                            ' decimals.
                            flx_Entry.Cols(row_cnt).Format = "0"
                            flx_ETotals.SetData(0, row_cnt, "")
                            flx_ETotals.Cols(row_cnt).Name = flx_Entry.Cols(row_cnt).Name
                            flx_ETotals.Cols(row_cnt).Visible = flx_Entry.Cols(row_cnt).Visible
                        End If

                        If Not SearchColumns("AcItemRate") Then
                            flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                            flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                            row_cnt = row_cnt + 1
                            flx_Entry.SetData(0, row_cnt, "ACTUL RATE")
                            flx_Entry.Cols(row_cnt).Name = "AcItemRate"
                            flx_Entry.Cols(row_cnt).Visible = False
                            flx_Entry.Cols(row_cnt).DataType = GetType(Double)
                            flx_Entry.Cols(row_cnt).Format = "0.000"
                            ' Unlike the other helper columns, the rate and VAT totals start at 0
                            ' instead of an empty string.
                            flx_ETotals.SetData(0, row_cnt, 0)
                            flx_ETotals.Cols(row_cnt).Name = flx_Entry.Cols(row_cnt).Name
                            flx_ETotals.Cols(row_cnt).Visible = flx_Entry.Cols(row_cnt).Visible

                        End If
                        If Not SearchColumns("VATPERCENTAGE") Then
                            flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                            flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                            row_cnt = row_cnt + 1
                            flx_Entry.SetData(0, row_cnt, "VAT%")
                            flx_Entry.Cols(row_cnt).Name = "VATPERCENTAGE"
                            flx_Entry.Cols(row_cnt).Visible = False
                            flx_Entry.Cols(row_cnt).DataType = GetType(Double)
                            flx_Entry.Cols(row_cnt).Format = "0.000"
                            flx_ETotals.SetData(0, row_cnt, 0)
                            flx_ETotals.Cols(row_cnt).Name = flx_Entry.Cols(row_cnt).Name
                            flx_ETotals.Cols(row_cnt).Visible = flx_Entry.Cols(row_cnt).Visible
                        End If
                        If Not SearchColumns("VOUCHER") Then
                            flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                            flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                            row_cnt = row_cnt + 1
                            flx_Entry.SetData(0, row_cnt, "VOUCHER")
                            flx_Entry.Cols(row_cnt).Name = "VOUCHER"
                            flx_Entry.Cols(row_cnt).Visible = False
                            flx_Entry.Cols(row_cnt).DataType = GetType(Integer)
                            flx_ETotals.SetData(0, row_cnt, "")
                            flx_ETotals.Cols(row_cnt).Name = flx_Entry.Cols(row_cnt).Name
                            flx_ETotals.Cols(row_cnt).Visible = flx_Entry.Cols(row_cnt).Visible
                        End If


                        ' Assumes the template defines a column named "desc1"; that column uses
                        ' txt_GrdEditor as its cell editor.
                        flx_Entry.Cols("desc1").Editor = txt_GrdEditor

                        .Redraw = True
                    End With

                    ' Runs only after both grids are fully built, then adds an empty last row so
                    ' entry can start right away.
                    SetVoucherLister()
                    InsertNewRowAtLast(flx_Entry)
                    retval = True
                Else
                    ' The master entry exists but has no fields, so the grid is left as it was and
                    ' False is returned.
                    MessageBox.Show("There is no entry field referred.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    retval = False
                End If
            End If
        Catch ex As Exception
            retval = False
            flx_Entry.Redraw = True
            ' The message and the method name are passed to the shared exception handler; the
            ' function still returns False.
            Exceptions(ex.Message, "SetEntryPad")
        Finally
            ' Runs on every path, and disposes whichever table DT refers to at that moment.
            DT.Dispose()
        End Try
        Return retval
    End Function

    ''' <summary>
    ''' Returns the field's values from the "btrans" source for the current MENU_TYPE as one
    ''' "|"-separated list that starts with "|". For example, values A and B give "|A|B|". If a
    ''' failure occurs, the values gathered so far are returned, at least "|".
    ''' </summary>
    Private Function GetColCmbList(ByVal pfldName As String) As String
        GetColCmbList = "|"
        Try
            For Each r As DataRow In Services.GetColComboList("btrans", pfldName, CONN, MENU_TYPE).Rows
                ' The value is read from the result column named the same as the requested field,
                ' so the service must return that column name.
                GetColCmbList = GetColCmbList & r(pfldName).ToString() & "|"
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "GetColCmbList")
        End Try
    End Function

End Class
