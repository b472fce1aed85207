' Builds the Taka inward entry grid (flx_Entry) and its totals grid (flx_ETotals) from an entry
' pad template. It first reads the template's master flags into form-level switches. It then lays
' out one grid column per template column row after a serial column, and appends the helper
' columns the template lacks. The totals grid is kept index-for-index with the entry grid by name,
' type, format, width and mostly visibility. On success a first row is seeded for new entries and
' SetTakaGrd runs. Failures show a warning or go to Exceptions and return False.
#Region "Imports Directives"
Option Explicit On
Imports RaldaDor
Imports GARRETRA.Validators
Imports MySql.Data.MySqlClient
Imports System.Drawing.Drawing2D
#End Region

Partial Public Class frmTakaInward
    Inherits System.Windows.Forms.Form

#Region "Variables declarations/Class Objects"
    '/////////////Entry Pad Column Settings
    '///////////////////////////////End

#End Region
#Region "EntryPad Template Loader/Setup"

    ''' <summary>
    ''' Returns True only when both lookups return rows and the grid build finishes without an
    ''' exception; every other path keeps the initial False.
    ''' </summary>
    Private Function SetEntryPad(ByVal EPadTemplateID As Integer) As Boolean
        SetEntryPad = False
        Dim oDtTable As New DataTable
        oDtTable = Services.GetEPTMasterEntries(EPadTemplateID, conn)
        ' An empty master result stops here with a warning, before either grid is touched.
        If Not oDtTable.Rows.Count > 0 Then
            MessageBox.Show("Entry Pad Template reference does not exist." & vbCrLf & "The EPT has been removed or Invalid." & vbCrLf & _
                            "Set an EPT for this Menu from Menu Point.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
            ' Each pass overwrites the same flags, so if several master rows come back the last
            ' one wins. A flag is True only when its field equals "1"; "0" or any other value
            ' gives False.
            For Each row As DataRow In oDtTable.Rows
                ALLOW_DESPATCH_DETAILS = IIf(row.Item("desp") = "1", True, False)
                SINGLE_ACCOUNT_POSTING = IIf(row.Item("singlePost") = "1", True, False)
                ACCOUNT_AUTO_CASTING = IIf(row.Item("autocating") = "1", True, False)
                REPEAT_PARTY_ACCOUNT = IIf(row.Item("rep_party_ac") = "1", True, False)
                ROUNDOFF_NET_AMT = IIf(row.Item("rndoff_net") = "1", True, False)
                ' Nature is matched after trimming and upper-casing, so " Mill Writeoff" also sets
                ' the write-off flag.
                If row.Item("Nature").ToString.ToUpper.Trim = "MILL WRITEOFF" Then
                    MILL_WRITE_OFF_ENTRY = True
                Else
                    MILL_WRITE_OFF_ENTRY = False
                End If
                ' The posting mode comes from the validator, using both the template row and the
                ' menu type of this form.
                AC_POSTING = validator.AccountPostingMode(row, _mnuType)
            Next
            oDtTable.Dispose()

            ' The second lookup carries the column definitions; only its first table is read.
            Dim ds As DataSet = Services.GetEPTemplateData(EPadTemplateID, conn)
            Dim i As Integer = 0
            oDtTable = ds.Tables(0)
            If oDtTable.Rows.Count > 0 Then
                Dim oRowEPT As DataRow
                Try
                    '/////////////////////////GRID STARTS///////////////////////////////
                    i = 0
                    ' One column per template row plus the serial column: 6 template rows give 7
                    ' columns, indices 0 to 6, with template row k landing at column k. The totals
                    ' grid gets the same count so the indices line up.
                    flx_Entry.Cols.Count = oDtTable.Rows.Count + 1
                    flx_ETotals.Cols.Count = flx_Entry.Cols.Count
                    '////////////////////SET SR COLUMN///////////////////////
                    flx_Entry(0, i) = "Sr.No"
                    flx_Entry.Cols(i).Name = "SrNo"
                    flx_ETotals(0, i) = ""
                    flx_ETotals.Cols(i).Name = flx_Entry.Cols(i).Name
                    '/////////////////////////
                    i += 1
                    For Each oRowEPT In oDtTable.Rows
                        ' Read-only columns are marked only by this back colour; the desc1 check
                        ' further down reads the colour back to decide whether to attach the text
                        ' editor.
                        If oRowEPT.Item("Editable") = "0" Then
                            flx_Entry.Cols(i).StyleNew.BackColor = _bckColor
                            flx_Entry.Cols(i).StyleNew.ForeColor = Color.Black
                        End If
                        ' Row 0 holds the proper-cased caption, while the column Name is the
                        ' database field; later lookups such as SearchColumns and flx_Entry(1,
                        ' "SrNo") go by Name, not caption.
                        flx_Entry(0, i) = StrConv(oRowEPT.Item("ColText"), VbStrConv.ProperCase)
                        flx_Entry.Cols(i).Name = oRowEPT.Item("ColDBField")
                        flx_ETotals.Cols(i).Name = oRowEPT.Item("ColDBField")
                        ' Type and format are set on the entry grid by SetGrdColDataType, then
                        ' copied so totals display the same way.
                        SetGrdColDataType(flx_Entry, i, CStr(oRowEPT.Item("ColDataType")), Integer.Parse(oRowEPT.Item("decimals").ToString))
                        flx_ETotals.Cols(i).DataType = flx_Entry.Cols(i).DataType
                        flx_ETotals.Cols(i).Format = flx_Entry.Cols(i).Format
                        ' UserData packs five fields in a fixed order:
                        ' TrnasID|Editable|ShowSum|ColFormula|ShowInBill. The uid column below
                        ' uses the same shape, "0|0|0||1", with an empty formula, so anything
                        ' splitting this string depends on that order.
                        flx_Entry.Cols(i).UserData = oRowEPT.Item("TrnasID") & "|" & oRowEPT.Item("Editable") & "|" & oRowEPT.Item("ShowSum") & _
                                                     "|" & oRowEPT.Item("ColFormula") & "|" & oRowEPT.Item("ShowInBill")
                        '**********************************************************************************************************************
                        If _ScreenWidth >= 800 And _ScreenWidth < 1000 Then
                            ' Screens from 800 up to 999 pixels wide use the narrow widths; every
                            ' other width, including below 800, uses ColWidth_Other.
                            flx_Entry.Cols(i).Width = oRowEPT.Item("ColWidth_800")
                            flx_ETotals.Cols(i).Width = oRowEPT.Item("ColWidth_800")
                        Else
                            flx_Entry.Cols(i).Width = oRowEPT.Item("ColWidth_Other")
                            flx_ETotals.Cols(i).Width = oRowEPT.Item("ColWidth_Other")
                        End If

                        '**********************************************************************************************************************

                        i += 1
                    Next oRowEPT
                    '//////////////////////////ADD ITEMCODE & TAKA COLUMN///////////////////////
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                    ' After the loop i already points one past the last template column, so
                    ' ItemCode takes that index without incrementing i: with 6 template rows, i is
                    ' 7 and the count grows from 7 to 8. Every later block increments i first.
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    flx_Entry(0, i) = "ItmCode"
                    flx_Entry.Cols(i).Name = "ItemCode"
                    flx_Entry.Cols(i).Visible = False
                    flx_ETotals(0, i) = ""
                    flx_ETotals.Cols(i).Name = flx_Entry.Cols(i).Name
                    flx_ETotals.Cols(i).Visible = flx_Entry.Cols(i).Visible

                    ' Each helper block is skipped when SearchColumns returns True for its name,
                    ' so a template that defines the column keeps its own settings. Otherwise both
                    ' grids grow by one and the new column is hidden.
                    If Not SearchColumns("RateIncVat") Then
                        flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                        flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                        i += 1
                        flx_Entry(0, i) = "INC. VAT"
                        flx_Entry.Cols(i).Name = "RateIncVat"
                        flx_Entry.Cols(i).Visible = False
                        flx_Entry.Cols(i).DataType = GetType(Boolean)
                        flx_ETotals(0, i) = ""
                        flx_ETotals.Cols(i).Name = flx_Entry.Cols(i).Name
                        flx_ETotals.Cols(i).Visible = flx_Entry.Cols(i).Visible
                    End If

                    ' VATPercentage and AcItemRate are typed Double so their cells hold numbers.
                    If Not SearchColumns("VATPercentage") Then
                        flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                        flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                        i += 1
                        flx_Entry(0, i) = "VAT%"
                        flx_Entry.Cols(i).Name = "VATPercentage"
                        flx_Entry.Cols(i).Visible = False
                        flx_Entry.Cols(i).DataType = GetType(Double)
                        flx_ETotals(0, i) = ""
                        flx_ETotals.Cols(i).Name = flx_Entry.Cols(i).Name
                        flx_ETotals.Cols(i).Visible = flx_Entry.Cols(i).Visible
                    End If


                    If Not SearchColumns("AcItemRate") Then
                        flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                        flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                        i += 1
                        flx_Entry(0, i) = "ACTUL RATE"
                        flx_Entry.Cols(i).Name = "AcItemRate"
                        flx_Entry.Cols(i).Visible = False
                        flx_Entry.Cols(i).DataType = GetType(Double)
                        flx_ETotals(0, i) = ""
                        flx_ETotals.Cols(i).Name = flx_Entry.Cols(i).Name
                        flx_ETotals.Cols(i).Visible = flx_Entry.Cols(i).Visible
                    End If

                    ' uid is the only added column given UserData, so code that reads UserData on
                    ' every column finds it filled here too.
                    If Not SearchColumns("uid") Then
                        flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                        flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                        i += 1
                        flx_Entry(0, i) = "uid"
                        flx_Entry.Cols(i).Name = "uid"
                        flx_Entry.Cols(i).DataType = GetType(String)
                        flx_Entry.Cols(i).Visible = False
                        flx_ETotals(0, i) = ""
                        flx_Entry.Cols(i).UserData = "0|0|0||1"
                        flx_ETotals.Cols(i).Name = flx_Entry.Cols(i).Name
                        flx_ETotals.Cols(i).Visible = flx_Entry.Cols(i).Visible
                    End If

                    If Not SearchColumns("TAKA") Then
                        flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                        flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                        i += 1
                        flx_Entry(0, i) = "TAKA"
                        flx_Entry.Cols(i).Name = "TAKA"
                        flx_Entry.Cols(i).Visible = False
                        ' The TAKA, PUR_BILL_ID and OUT_BILL_ID totals cells start at "0", while
                        ' the other helper columns start blank.
                        flx_ETotals(0, i) = "0"
                        flx_ETotals.Cols(i).Name = flx_Entry.Cols(i).Name
                        flx_ETotals.Cols(i).Visible = flx_Entry.Cols(i).Visible
                    End If

                    If Not SearchColumns("PUR_BILL_ID") Then
                        flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                        flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                        i += 1
                        flx_Entry(0, i) = "PUR_BILL_ID"
                        flx_Entry.Cols(i).Name = "PUR_BILL_ID"
                        flx_Entry.Cols(i).Visible = False
                        flx_ETotals(0, i) = "0"
                        flx_ETotals.Cols(i).Name = flx_Entry.Cols(i).Name
                        flx_ETotals.Cols(i).Visible = flx_Entry.Cols(i).Visible
                    End If
                    If Not SearchColumns("OUT_BILL_ID") Then
                        flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                        flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                        i += 1
                        flx_Entry(0, i) = "OUT_BILL_ID"
                        flx_Entry.Cols(i).Name = "OUT_BILL_ID"
                        flx_Entry.Cols(i).Visible = False
                        flx_ETotals(0, i) = "0"
                        flx_ETotals.Cols(i).Name = flx_Entry.Cols(i).Name
                        flx_ETotals.Cols(i).Visible = flx_Entry.Cols(i).Visible
                    End If
                    ' The entry reads each line's lot (the cursor starts on it, F9 takes its
                    ' rolls, the save updates the lot's mill challans), so a pad without one gets it.
                    If Not SearchColumns("LOTNO") Then
                        ' Unlike the other helpers, Lot No is left visible, and its visibility is
                        ' not copied to the totals column.
                        flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                        flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                        i += 1
                        flx_Entry(0, i) = "Lot No"
                        flx_Entry.Cols(i).Name = "LOTNO"
                        flx_Entry.Cols(i).DataType = GetType(String)
                        flx_ETotals(0, i) = ""
                        flx_ETotals.Cols(i).Name = flx_Entry.Cols(i).Name
                    End If
                    ' The grid editor goes on desc1 only when its style colour is not the
                    ' read-only colour set earlier through StyleNew.
                    If flx_Entry.Cols("desc1").Style.BackColor <> _bckColor Then
                        flx_Entry.Cols("desc1").Editor = txt_GrdEditor 'Grid Editor
                    End If
                    ' A new entry gets one data row at index 1, numbered "01." with TAKA set to 1.
                    ' In edit mode no row is added here.
                    If Not EditMode Then
                        flx_Entry.Rows.Add()
                        flx_Entry(1, "SrNo") = "01."
                        flx_Entry(1, "TAKA") = 1
                    End If


                    ' SetTakaGrd runs only after every column, including the helpers, exists.
                    SetTakaGrd()
                    Return True
                    '/////////////////////////
                Catch lException As Exception
                    ' The error is reported under this method's name, and the function then
                    ' returns its initial False.
                    Exceptions(lException.Message, "SetEntryPad")
                Finally
                    ' The Finally block runs on both paths, including after Return True, so the
                    ' dataset is always released.
                    ds.Dispose()
                    oDtTable = Nothing
                    oRowEPT = Nothing
                End Try
            Else
                ' The template has master settings but no column rows, so the grids are left
                ' unchanged and the function returns False.
                MessageBox.Show("Invalid Entry Pad Template reference. Loading failed.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End If
    End Function

#End Region

End Class
