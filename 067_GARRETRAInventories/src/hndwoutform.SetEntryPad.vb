' Builds the item entry grid (flx_Entry) and its companion totals grid (flx_ETotals) from the
' entry pad template identified by EPT_ID, and sets the form-level flags that the rest of the form
' reads. SetEntryPad first reads the template's master entries into those flags, then reads the
' template's column rows and creates one grid column per row after a fixed Sr.No column. It keeps
' both grids' column counts, names and widths aligned index by index. It then appends hidden
' helper columns for fields the template lacks, and finishes by setting up the voucher lister and
' adding a blank row. GetColCmbList turns stored values into a pipe-delimited combo list and
' depends on _WRITE_TABLE, which the master-entry loop sets.
Imports GARRETRA.Common
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient

Partial Public Class hndwoutform
    Inherits System.Windows.Forms.Form

#Region " New SetEntryPad "
    Private Function SetEntryPad() As Boolean
        ' Starts as False so the empty-master exit, the empty-template branch and the exception
        ' path all report failure to the caller.
        SetEntryPad = False
        Dim DTTemp As New DataTable
        Dim clmCount As Integer = 0
        Try
            ' With no master rows the message is shown and the function exits with False; the
            ' Finally block still runs and disposes this table.
            DTTemp = Services.GetEPTMasterEntries(EPT_ID, CONN)
            If DTTemp.Rows.Count = 0 Then
                MessageBox.Show("Entry Pad Template reference does not exist." & vbCrLf &
                            "The EPT has been removed or Invalid." & vbCrLf &
                            "Set an EPT for this Menu from Menu Point.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Function
            End If
            ' Each pass overwrites the same fields, so if the query returns several rows, the last
            ' row's values are the ones kept.
            For Each DR As DataRow In DTTemp.Rows
                ' Only the exact text "1" gives True for this flag and for ROUNDOFF_NET_AMT; any
                ' other value gives False.
                REPEAT_PARTY_ACCOUNT = IIf(DR("rep_party_ac") = "1", True, False)
                ROUNDOFF_NET_AMT = IIf(DR("rndoff_net") = "1", True, False)
                _WRITE_TABLE = DR("transtype").ToString.ToUpper.Trim()
                _READ_TABLE = DR("trans_get_type").ToString.ToUpper.Trim()
                ' Any non-zero numeric value selects the trading party accounts (Val("2") too), while
                ' a non-numeric value makes Val return 0 and gives NONE (every account).
                _LISTERACTYPE = IIf(Val(DR("autocating")) = 0, Enumerations.ACCOUNTTYPES.NONE, Enumerations.ACCOUNTTYPES.TRADE_PARTY_ACCOUNTS)
                listerType = DR("nature").ToString.ToUpper.Trim()
                SUBLISTMODE = DR("TR_SALE_SUBLST_MODE")
                SUBLISTCALCULATIONMODE = DR("TR_SALE_SUBLST_CAL_MODE")
                ' Unlike autocating, only a numeric value of exactly 1 turns dispatch details on,
                ' so Val("2") gives False here.
                dispatchDetails = IIf(Val(DR("desp")) = 1, True, False)
            Next
            ' Reset clears the master table before the variable is pointed at the template table,
            ' so the Finally block disposes only that second table.
            DTTemp.Reset()
            DTTemp = Me.Services.GetEPTemplateData(EPT_ID, CONN).Tables(0)
            If DTTemp.Rows.Count > 0 Then
                With flx_Entry
                    ' Painting is suspended while columns are rebuilt; the Finally block turns it
                    ' back on even when an exception stops the build.
                    .Redraw = False
                    ' Keeps only row 0, which holds the captions written through Item(0, col)
                    ' below; any earlier entry rows are dropped.
                    .Rows.Count = 1
                    ' One column per template row plus Sr.No, for example 5 template rows give 6
                    ' columns, indexes 0 to 5.
                    .Cols.Count = DTTemp.Rows.Count + 1
                    .Item(0, clmCount) = "Sr.No"
                    .Cols.Item(clmCount).Name = "SrNo"
                    .Cols(clmCount).DataType = GetType(String)
                    .Cols.Item(clmCount).Width = 45
                    ' The totals grid is sized to match, so the same index in both grids refers to
                    ' the same field throughout this method.
                    flx_ETotals.Cols.Count = .Cols.Count
                    flx_ETotals.Item(0, clmCount) = ""
                    flx_ETotals.Cols.Item(clmCount).Name = .Cols.Item(clmCount).Name
                    flx_ETotals.Cols.Item(clmCount).Width = 45
                    clmCount += 1
                    For Each DR As DataRow In DTTemp.Rows
                        .Item(0, clmCount) = StrConv(DR("ColText"), VbStrConv.ProperCase)
                        .Cols.Item(clmCount).Name = DR("ColDBField")
                        flx_ETotals.Cols.Item(clmCount).Name = DR("ColDBField")
                        ' Packs five template attributes into one pipe-delimited string in a fixed
                        ' order: TrnasID, Editable, ShowSum, ColFormula, ShowInBill. Anything that
                        ' splits it relies on that order.
                        .Cols(clmCount).UserData = DR("TrnasID") & "|" & DR("Editable") & "|" & DR("ShowSum") & "|" & DR("ColFormula") & "|" & DR("ShowInBill")
                        .Cols.Item(clmCount).Width = DR("ColWidth_Other")
                        flx_ETotals.Cols.Item(clmCount).Width = DR("ColWidth_Other")
                        ' Columns marked "0" get the _BCKCOLOR shading on the entry grid only; the
                        ' totals grid is left unshaded.
                        If DR("Editable") = "0" Then
                            flx_Entry.Cols(clmCount).StyleNew.BackColor = _BCKCOLOR
                        End If
                        If DR("colcombo") = "1" Then
                            ' The column is looked up by the name assigned a few lines above, so
                            ' this must stay after the Name assignment.
                            .Cols.Item(DR("ColDBField")).StyleNew.ComboList = GetColCmbList(DR("ColDBField"))
                        End If
                        ' The same data type and decimal count go to both grids, so totals format
                        ' like the column they sum.
                        SetGrdColDataType(flx_Entry, clmCount, DR("ColDataType"), Integer.Parse(DR("decimals").ToString))
                        SetGrdColDataType(flx_ETotals, clmCount, DR("ColDataType"), Integer.Parse(DR("decimals").ToString))
                        clmCount += 1
                    Next
                    ' After the loop clmCount equals the template row count plus one, which is the
                    ' old column count. For 5 rows, clmCount is 6 and the grids grow to 7 columns,
                    ' so the new column is at index 6.
                    .Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    .Item(0, clmCount) = "ITEMCODE"
                    .Cols.Item(clmCount).Name = "ITEMCODE"
                    .Cols(clmCount).Visible = False
                    flx_ETotals.Item(0, clmCount) = ""
                    flx_ETotals.Cols.Item(clmCount).Name = flx_Entry.Cols.Item(clmCount).Name
                    flx_ETotals.Cols(clmCount).Visible = flx_Entry.Cols(clmCount).Visible
                    ' Each following block runs only when the template has no column of that name.
                    ' It grows both grids, then advances clmCount, so clmCount always points at
                    ' the newest, last column. Each added column is hidden in both grids.
                    If SearchColumns("ITCODE") = False Then
                        flx_Entry.Cols.Count += 1
                        flx_ETotals.Cols.Count += 1
                        clmCount += 1
                        flx_Entry.Item(0, clmCount) = "CODE"
                        flx_Entry.Cols.Item(clmCount).Name = "ITCODE"
                        flx_Entry.Cols(clmCount).Visible = False
                        flx_Entry.Cols(clmCount).DataType = GetType(String)
                        flx_ETotals.Item(0, clmCount) = ""
                        flx_ETotals.Cols.Item(clmCount).Name = flx_Entry.Cols.Item(clmCount).Name
                        flx_ETotals.Cols(clmCount).Visible = flx_Entry.Cols(clmCount).Visible
                    End If
                    If SearchColumns("PACK") = False Then
                        flx_Entry.Cols.Count += 1
                        flx_ETotals.Cols.Count += 1
                        clmCount += 1
                        flx_Entry.Item(0, clmCount) = "PACK"
                        flx_Entry.Cols.Item(clmCount).Name = "PACK"
                        flx_Entry.Cols(clmCount).Visible = False
                        flx_Entry.Cols(clmCount).DataType = GetType(Integer)
                        flx_ETotals.Item(0, clmCount) = ""
                        flx_ETotals.Cols.Item(clmCount).Name = flx_Entry.Cols.Item(clmCount).Name
                        flx_ETotals.Cols(clmCount).Visible = flx_Entry.Cols(clmCount).Visible
                    End If
                    If SearchColumns("PUR_BILL_ID") = False Then
                        flx_Entry.Cols.Count += 1
                        flx_ETotals.Cols.Count += 1
                        clmCount += 1
                        flx_Entry.Item(0, clmCount) = "PUR_BILL_ID"
                        flx_Entry.Cols.Item(clmCount).Name = "PUR_BILL_ID"
                        flx_Entry.Cols(clmCount).Visible = False
                        flx_Entry.Cols(clmCount).DataType = GetType(Integer)
                        flx_ETotals.Item(0, clmCount) = ""
                        flx_ETotals.Cols.Item(clmCount).Name = flx_Entry.Cols.Item(clmCount).Name
                        flx_ETotals.Cols(clmCount).Visible = flx_Entry.Cols(clmCount).Visible
                    End If
                    If SearchColumns("PARTY") = False Then
                        flx_Entry.Cols.Count += 1
                        flx_ETotals.Cols.Count += 1
                        clmCount += 1
                        flx_Entry.Item(0, clmCount) = "PARTY"
                        flx_Entry.Cols.Item(clmCount).Name = "PARTY"
                        flx_Entry.Cols(clmCount).Visible = False
                        flx_Entry.Cols(clmCount).DataType = GetType(String)
                        flx_ETotals.Item(0, clmCount) = ""
                        flx_ETotals.Cols.Item(clmCount).Name = flx_Entry.Cols.Item(clmCount).Name
                        flx_ETotals.Cols(clmCount).Visible = flx_Entry.Cols(clmCount).Visible
                    End If
                    If (SearchColumns("VATPERCENTAGE") = False) Then
                        flx_Entry.Cols.Count += 1
                        flx_ETotals.Cols.Count += 1
                        clmCount += 1
                        flx_Entry.Item(0, clmCount) = "VAT%"
                        flx_Entry.Cols.Item(clmCount).Name = "VATPERCENTAGE"
                        flx_Entry.Cols(clmCount).Visible = False
                        flx_Entry.Cols(clmCount).DataType = GetType(Double)
                        flx_Entry.Cols(clmCount).Format = "0.000"
                        ' The totals cell for the VAT column gets the number 0, while the other
                        ' helper columns get an empty string.
                        flx_ETotals.Item(0, clmCount) = 0
                        flx_ETotals.Cols.Item(clmCount).Name = flx_Entry.Cols.Item(clmCount).Name
                        flx_ETotals.Cols(clmCount).Visible = flx_Entry.Cols(clmCount).Visible
                    End If
                    If SearchColumns("VOUCHER") = False Then
                        flx_Entry.Cols.Count += 1
                        flx_ETotals.Cols.Count += 1
                        clmCount += 1
                        flx_Entry.Item(0, clmCount) = "VOUCHER"
                        flx_Entry.Cols.Item(clmCount).Name = "VOUCHER"
                        flx_Entry.Cols(clmCount).Visible = False
                        flx_Entry.Cols(clmCount).DataType = GetType(Integer)
                        flx_ETotals.Item(0, clmCount) = ""
                        flx_ETotals.Cols.Item(clmCount).Name = flx_Entry.Cols.Item(clmCount).Name
                        flx_ETotals.Cols(clmCount).Visible = flx_Entry.Cols(clmCount).Visible
                    End If
                    If SearchColumns("JCHALLAN") = False Then
                        flx_Entry.Cols.Count += 1
                        flx_ETotals.Cols.Count += 1
                        clmCount += 1
                        flx_Entry.Item(0, clmCount) = "JCHALLAN"
                        flx_Entry.Cols.Item(clmCount).Name = "JCHALLAN"
                        flx_Entry.Cols(clmCount).Visible = False
                        flx_Entry.Cols(clmCount).DataType = GetType(String)
                        flx_ETotals.Item(0, clmCount) = ""
                        flx_ETotals.Cols.Item(clmCount).Name = flx_Entry.Cols.Item(clmCount).Name
                        flx_ETotals.Cols(clmCount).Visible = flx_Entry.Cols(clmCount).Visible
                    End If
                    If SearchColumns("UID") = False Then
                        flx_Entry.Cols.Count += 1
                        flx_ETotals.Cols.Count += 1
                        clmCount += 1
                        flx_Entry.Item(0, clmCount) = "UID"
                        flx_Entry.Cols.Item(clmCount).Name = "UID"
                        flx_Entry.Cols(clmCount).Visible = False
                        flx_Entry.Cols(clmCount).DataType = GetType(String)
                        flx_ETotals.Item(0, clmCount) = ""
                        flx_ETotals.Cols.Item(clmCount).Name = flx_Entry.Cols.Item(clmCount).Name
                        flx_ETotals.Cols(clmCount).Visible = flx_Entry.Cols(clmCount).Visible
                    End If
                    If SearchColumns("DESIGN_ID") = False Then
                        flx_Entry.Cols.Count += 1
                        flx_ETotals.Cols.Count += 1
                        clmCount += 1
                        flx_Entry.Item(0, clmCount) = "DESIGN_ID"
                        flx_Entry.Cols.Item(clmCount).Name = "DESIGN_ID"
                        flx_Entry.Cols(clmCount).Visible = False
                        flx_Entry.Cols(clmCount).DataType = GetType(Integer)
                        flx_ETotals.Item(0, clmCount) = ""
                        flx_ETotals.Cols.Item(clmCount).Name = flx_Entry.Cols.Item(clmCount).Name
                        flx_ETotals.Cols(clmCount).Visible = flx_Entry.Cols(clmCount).Visible
                    End If
                    If SearchColumns("ACITEMRATE") = False Then
                        flx_Entry.Cols.Count += 1
                        flx_ETotals.Cols.Count += 1
                        clmCount += 1
                        flx_Entry.Item(0, clmCount) = "ACITEMRATE"
                        flx_Entry.Cols.Item(clmCount).Name = "ACITEMRATE"
                        flx_Entry.Cols(clmCount).Visible = False
                        flx_Entry.Cols(clmCount).DataType = GetType(Double)
                        flx_ETotals.Item(0, clmCount) = ""
                        flx_ETotals.Cols.Item(clmCount).Name = flx_Entry.Cols.Item(clmCount).Name
                        flx_ETotals.Cols(clmCount).Visible = flx_Entry.Cols(clmCount).Visible
                    End If
                    ' Use a text box as the default editor of desc1 (Narration)
                    flx_Entry.Cols("desc1").Editor = txt_GrdEditor
                    ' Turned back on here for the success path; the Finally block repeats this for
                    ' the failure paths.
                    .Redraw = True
                End With
                ' Runs only after all columns exist, since the lister setup and the new row work
                ' on the finished column layout.
                Me.SetVoucherLister()
                Me.InsertNewRowAtLast()
                SetEntryPad = True
            Else
                ' Reached when the master entries exist but the template defines no columns; the
                ' grids are left unchanged.
                MessageBox.Show("There is no entry field referred.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                SetEntryPad = False
            End If
        Catch ex As Exception
            ' Any exception during either read or the column build ends here. It is reported
            ' through Exceptions with the method name, and the caller gets False.
            SetEntryPad = False
            Exceptions(ex.Message, "SetEntryPad")
        Finally
            flx_Entry.Redraw = True
            ' Disposes whichever table DTTemp refers to at this point, which is the template table
            ' once the second read has run.
            DTTemp.Dispose()
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Builds a string that starts and ends with "|" and has one value per returned row in between,
    ''' e.g. rows X and Y give "|X|Y|". With no rows, the result is just "|".
    ''' </summary>
    Private Function GetColCmbList(ByVal pfldName As String) As String
        ' This is also the value returned when the lookup throws before any row is added; after a
        ' failure midway through, the partial string built so far is returned.
        GetColCmbList = "|"
        Try
            ' The lookup is keyed by _WRITE_TABLE and MENU_TYPE, so this must run after
            ' SetEntryPad's master loop has set _WRITE_TABLE.
            With Services.GetColComboList(_WRITE_TABLE, pfldName, CONN, MENU_TYPE)
                For Each dr As DataRow In .Rows
                    ' Reads the result column that has the same name as the field, so each
                    ' returned table must contain a column named pfldName.
                    GetColCmbList = GetColCmbList & dr.Item(pfldName).ToString() & "|"
                Next dr
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "GetColCmbList")
        End Try
    End Function

End Class
