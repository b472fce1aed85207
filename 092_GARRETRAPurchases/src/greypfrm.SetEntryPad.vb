' Loads an entry pad template by its ID and shapes the purchase entry form from it. First the
' template's master rows set form-level posting, print and style flags, together with the default
' weight in numedt_we. Then each structure row becomes one column of flx_Entry, and the same
' column is mirrored by name, position, width and type in flx_ETotals, the totals grid. Hidden
' helper columns are then appended, and SetVoucherLister and SetTakaGrd run only after the columns
' exist. The function returns True only when the structure table has rows and no exception occurs
' while the grids are built.
Imports GARRETRA.Listers.Product
Imports GARRETRA.Validator.Interface
Imports GARRETRA.Common.CommonInfo
Imports C1.Win.C1FlexGrid
Imports System.Runtime.InteropServices
Imports GARRETRA.Common
Imports GARRETRA.Common.GlobalVar
Imports GARRETRA.Common.StaticFunctions
Partial Public Class greypfrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns False straight away, with a warning, when the template has no master rows; in that
    ''' case the grids are not touched.
    ''' </summary>
    Private Function SetEntryPad(ByVal EPadTemplateID As Integer) As Boolean
        Dim _result As Boolean = False
        ' Resets the weight box first, so that it holds a non-zero value only when the
        ' group-weight options below fill it in.
        numedt_we.Value = 0
        Dim _dtblEntrypadMaster As New DataTable
        _dtblEntrypadMaster = Services.GetEPTMasterEntries(EPadTemplateID, conn)
        If Not _dtblEntrypadMaster.Rows.Count > 0 Then
            MessageBox.Show("Entry Pad Template reference does not exist." + ControlChars.NewLine + _
                            "The EPT has been removed or Invalid." + ControlChars.NewLine + _
                            "Set an EPT for this Menu from Menu Point.", My.Application.Info.Title, _
                            MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If
        ' Every master row is applied in turn and each assignment overwrites the one before, so if
        ' several rows come back the last row's values win.
        For Each _razDr As DataRow In _dtblEntrypadMaster.Rows
            ' The flag columns are compared with the string "1"; "0", any other text or a blank
            ' all give False.
            ALLOW_DESPATCH_DETAILS = IIf(_razDr("desp") = "1", True, False) 'get Whether despatch detail entry enabled or not 
            SINGLE_ACCOUNT_POSTING = IIf(_razDr("singlePost") = "1", True, False)
            ACCOUNT_AUTO_CASTING = IIf(_razDr("autocating") = "1", True, False)
            REPEAT_PARTY_ACCOUNT = IIf(_razDr("rep_party_ac") = "1", True, False)
            ROUNDOFF_NET_AMT = IIf(_razDr("rndoff_net") = "1", True, False)
            _GET_DATA_TBLE = _razDr("trans_get_type").ToString.ToUpper
            AC_POSTING = validator.AccountPostingMode(_razDr, _mnuType)
            PRINTMODE = _razDr("PRNMODE").ToString.ToUpper.Trim
            ' Val reads only the leading numeric part of the text and gives 0 for non-numeric
            ' text, so "1" or "1.0" turns AUTO_ADD_LESS on while "" or "Y" leaves it off.
            AUTO_ADD_LESS = Val(_razDr("CO_AUTO_ADDLESS")) = 1
            ' The EPT style comes from the application options, not from the template row. When
            ' TR_GRP_WEIGHT_PARTY_WSE is "0", numedt_we is prefilled with
            ' Val(TR_GRP_WEIGHT_IDEAL); otherwise it stays at the 0 set above.
            If APP_OPTION.TR_GRP_WEIGHT_EBLE = "1" Then
                ENUMEPTSTYLE = EPTStyleEnum.CalWeight
                If APP_OPTION.TR_GRP_WEIGHT_PARTY_WSE = "0" Then
                    numedt_we.Value = Val(APP_OPTION.TR_GRP_WEIGHT_IDEAL)
                End If
            Else
                ENUMEPTSTYLE = EPTStyleEnum.Normal
            End If
        Next
        _dtblEntrypadMaster.Dispose()

        ' Each row of Tables(0) in this dataset describes one visible template column, in display
        ' order.
        Dim _dsetEntrypadStructure As DataSet = Services.GetEPTemplateData(EPadTemplateID, conn)
        Dim _razColCount As Integer = 0
        'grid color---------------------------------------------
        Dim _razGridStyle As C1.Win.C1FlexGrid.CellStyle = flx_Entry.Styles.Add("NonEditable")
        Dim _dtblEntrypad As DataTable = _dsetEntrypadStructure.Tables(0)
        Dim _razDataRow As DataRow
        If _dtblEntrypad.Rows.Count > 0 Then
            _razGridStyle.BackColor = _bckColor
            _razGridStyle.ForeColor = Color.Black
            Try
                _razColCount = 0
                ' One column per template row plus column 0 for the serial number. For example, 6
                ' template rows give 7 columns, indexed 0 to 6, and the totals grid is sized to
                ' match.
                flx_Entry.Cols.Count = _dtblEntrypad.Rows.Count + 1
                flx_ETotals.Cols.Count = flx_Entry.Cols.Count

                ' Row 0 is the header row, so Item(0, col) sets the caption.
                flx_Entry.Item(0, _razColCount) = "Sr.No"
                flx_Entry.Cols(_razColCount).Name = "SrNo"
                flx_Entry.Cols(_razColCount).DataType = GetType(String)

                flx_ETotals.Item(0, _razColCount) = ""
                flx_ETotals.Cols(_razColCount).Name = flx_Entry.Cols(_razColCount).Name

                _razColCount += 1
                For Each _razDataRow In _dtblEntrypad.Rows 'outer loop for Master
                    ' ProperCase turns a caption such as "NET AMOUNT" into "Net Amount".
                    flx_Entry.Item(0, _razColCount) = StrConv(_razDataRow("ColText"), VbStrConv.ProperCase)
                    ' The column is named after its database field, and the code below finds
                    ' columns by that name ("desc1", "SrNo", "TAKA"). Both grids get the same name
                    ' so that a column can be matched between them.
                    flx_Entry.Cols(_razColCount).Name = _razDataRow("ColDBField")
                    flx_ETotals.Cols(_razColCount).Name = _razDataRow("ColDBField") 'totals flex has the same column structured as entry flex in name and position
                    ' Packs five template settings into one string in a fixed order,
                    ' TrnasID|Editable|ShowSum|ColFormula|ShowInBill, for example
                    ' "3|1|1|qty*rate|1". Anything that splits this on "|" relies on that order.
                    flx_Entry.Cols(_razColCount).UserData = _razDataRow("TrnasID") & "|" & _razDataRow("Editable") & "|" & _razDataRow("ShowSum") & "|" & _razDataRow("ColFormula") & "|" & _razDataRow("ShowInBill")
                    ' Only widths from 800 to 999 use ColWidth_800. Every other width, such as 640
                    ' or 1280, uses ColWidth_Other.
                    If _ScreenWidth >= 800 And _ScreenWidth < 1000 Then
                        flx_Entry.Cols(_razColCount).Width = _razDataRow("ColWidth_800")
                        flx_ETotals.Cols(_razColCount).Width = _razDataRow("ColWidth_800")
                    Else
                        flx_Entry.Cols(_razColCount).Width = _razDataRow("ColWidth_Other")
                        flx_ETotals.Cols(_razColCount).Width = _razDataRow("ColWidth_Other")
                    End If

                    ' For a column marked non-editable, only the background colour is set here.
                    If _razDataRow("Editable") = "0" Then
                        flx_Entry.Cols(_razColCount).StyleNew.BackColor = _bckColor
                    End If

                    ' The combo list is looked up by the column's database field name, and the
                    ' column is reached by name rather than by index.
                    If _razDataRow("colcombo") = "1" Then
                        flx_Entry.Cols(_razDataRow("ColDBField")).ComboList = GetColCmbList(_razDataRow("ColDBField"))
                    End If

                    ' Both grids get the same data type and number of decimals. Integer.Parse
                    ' throws when "decimals" is not whole-number text, which sends control to the
                    ' Catch block and leaves the result False.
                    SetGrdColDataType(flx_Entry, _razColCount, _razDataRow("ColDataType"), Integer.Parse(_razDataRow("decimals").ToString()))
                    SetGrdColDataType(flx_ETotals, _razColCount, _razDataRow("ColDataType"), Integer.Parse(_razDataRow("decimals").ToString()))
                    _razColCount += 1
                Next

                ' When the loop ends, the counter equals the previous column count, so growing
                ' both grids by one puts ItemCode exactly at the counter. For example, with 7
                ' columns the counter is 7 and ItemCode lands at index 7.
                flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                flx_Entry.Item(0, _razColCount) = "ItmCode"
                flx_Entry.Cols(_razColCount).Name = "ItemCode"
                flx_Entry.Cols(_razColCount).Visible = False
                flx_Entry.Cols(_razColCount).DataType = GetType(Integer)

                flx_ETotals.Item(0, _razColCount) = ""
                flx_ETotals.Cols(_razColCount).Name = flx_Entry.Cols(_razColCount).Name
                flx_ETotals.Cols(_razColCount).Visible = flx_Entry.Cols(_razColCount).Visible
                ' Each helper column below is appended only when SearchColumns returns False for
                ' its name. Here the counter is incremented before use, unlike ItemCode, which
                ' used the counter as the loop left it. All helpers go after the template columns,
                ' so the template columns keep their positions.
                If SearchColumns("RateIncVat") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    _razColCount += 1
                    flx_Entry.Item(0, _razColCount) = "INC. VAT"
                    flx_Entry.Cols(_razColCount).Name = "RateIncVat"
                    flx_Entry.Cols(_razColCount).Visible = False
                    ' Declared Boolean and hidden; the same hidden empty column is mirrored in the
                    ' totals grid to keep both grids aligned.
                    flx_Entry.Cols(_razColCount).DataType = GetType(Boolean)

                    flx_ETotals.Item(0, _razColCount) = ""
                    flx_ETotals.Cols(_razColCount).Name = flx_Entry.Cols(_razColCount).Name
                    flx_ETotals.Cols(_razColCount).Visible = flx_Entry.Cols(_razColCount).Visible
                End If
                If SearchColumns("VATPercentage") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    _razColCount += 1
                    flx_Entry.Item(0, _razColCount) = "VAT%"
                    flx_Entry.Cols(_razColCount).Name = "VATPercentage"
                    flx_Entry.Cols(_razColCount).Visible = False
                    ' VAT% is stored as Double, so fractional rates such as 12.5 are kept.
                    flx_Entry.Cols(_razColCount).DataType = GetType(Double)

                    flx_ETotals.Item(0, _razColCount) = ""
                    flx_ETotals.Cols(_razColCount).Name = flx_Entry.Cols(_razColCount).Name
                    flx_ETotals.Cols(_razColCount).Visible = flx_Entry.Cols(_razColCount).Visible
                End If
                If SearchColumns("DESG") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    _razColCount += 1
                    flx_Entry.Item(0, _razColCount) = "DESG"
                    flx_Entry.Cols(_razColCount).Name = "DESG"
                    flx_Entry.Cols(_razColCount).Visible = False
                    flx_Entry.Cols(_razColCount).DataType = GetType(String)

                    flx_ETotals.Item(0, _razColCount) = ""
                    flx_ETotals.Cols(_razColCount).Name = flx_Entry.Cols(_razColCount).Name
                    flx_ETotals.Cols(_razColCount).Visible = flx_Entry.Cols(_razColCount).Visible
                End If
                If SearchColumns("GRPNAME") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    _razColCount += 1
                    flx_Entry.Item(0, _razColCount) = "GRPNAME"
                    flx_Entry.Cols(_razColCount).Name = "GRPNAME"
                    flx_Entry.Cols(_razColCount).Visible = False
                    flx_Entry.Cols(_razColCount).DataType = GetType(String)

                    flx_ETotals.Item(0, _razColCount) = ""
                    flx_ETotals.Cols(_razColCount).Name = flx_Entry.Cols(_razColCount).Name
                    flx_ETotals.Cols(_razColCount).Visible = flx_Entry.Cols(_razColCount).Visible
                End If
                If SearchColumns("QNAME") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    _razColCount += 1
                    flx_Entry.Item(0, _razColCount) = "QNAME"
                    flx_Entry.Cols(_razColCount).Name = "QNAME"
                    flx_Entry.Cols(_razColCount).Visible = False
                    flx_Entry.Cols(_razColCount).DataType = GetType(String)

                    flx_ETotals.Item(0, _razColCount) = ""
                    flx_ETotals.Cols(_razColCount).Name = flx_Entry.Cols(_razColCount).Name
                    flx_ETotals.Cols(_razColCount).Visible = flx_Entry.Cols(_razColCount).Visible
                End If
                If SearchColumns("DESIGN_IMG") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    _razColCount += 1
                    flx_Entry.Item(0, _razColCount) = "DESIGN_IMG"
                    flx_Entry.Cols(_razColCount).Name = "DESIGN_IMG"
                    flx_Entry.Cols(_razColCount).Visible = False
                    flx_Entry.Cols(_razColCount).DataType = GetType(String)

                    flx_ETotals.Item(0, _razColCount) = ""
                    flx_ETotals.Cols(_razColCount).Name = flx_Entry.Cols(_razColCount).Name
                    flx_ETotals.Cols(_razColCount).Visible = flx_Entry.Cols(_razColCount).Visible
                End If
                If SearchColumns("AcItemRate") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    _razColCount += 1
                    flx_Entry.Item(0, _razColCount) = "ACTUL RATE"
                    flx_Entry.Cols(_razColCount).Name = "AcItemRate"
                    flx_Entry.Cols(_razColCount).Visible = False
                    flx_Entry.Cols(_razColCount).DataType = GetType(Double)

                    flx_ETotals.Item(0, _razColCount) = ""
                    flx_ETotals.Cols(_razColCount).Name = flx_Entry.Cols(_razColCount).Name
                    flx_ETotals.Cols(_razColCount).Visible = flx_Entry.Cols(_razColCount).Visible
                End If
                If SearchColumns("TAKA") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    _razColCount += 1
                    flx_Entry.Item(0, _razColCount) = "TAKA"
                    flx_Entry.Cols(_razColCount).Name = "TAKA"
                    ' TAKA must exist by name, either from the template or from here, because row
                    ' 1's TAKA is set to 1 below.
                    flx_Entry.Cols(_razColCount).DataType = GetType(Integer)
                    flx_Entry.Cols(_razColCount).Visible = False
                    flx_ETotals.Item(0, _razColCount) = ""
                    flx_ETotals.Cols(_razColCount).Name = flx_Entry.Cols(_razColCount).Name
                    flx_ETotals.Cols(_razColCount).Visible = flx_Entry.Cols(_razColCount).Visible
                End If
                If SearchColumns("WTSHRT") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    _razColCount += 1
                    flx_Entry.Item(0, _razColCount) = "WTSHRT"
                    flx_Entry.Cols(_razColCount).Name = "WTSHRT"
                    ' WTSHRT is Double, unlike the Integer TAKA count before it.
                    flx_Entry.Cols(_razColCount).DataType = GetType(Double)
                    flx_Entry.Cols(_razColCount).Visible = False
                    flx_ETotals.Item(0, _razColCount) = ""
                    flx_ETotals.Cols(_razColCount).Name = flx_Entry.Cols(_razColCount).Name
                    flx_ETotals.Cols(_razColCount).Visible = flx_Entry.Cols(_razColCount).Visible
                End If
                If SearchColumns("TAKATRANSID") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    _razColCount += 1
                    flx_Entry.Item(0, _razColCount) = "TAKATRANSID"
                    flx_Entry.Cols(_razColCount).Name = "TAKATRANSID"
                    ' Like UID below, this stays hidden in both grids; only its type differs.
                    flx_Entry.Cols(_razColCount).DataType = GetType(Integer)
                    flx_Entry.Cols(_razColCount).Visible = False
                    flx_ETotals.Item(0, _razColCount) = ""
                    flx_ETotals.Cols(_razColCount).Name = flx_Entry.Cols(_razColCount).Name
                    flx_ETotals.Cols(_razColCount).Visible = flx_Entry.Cols(_razColCount).Visible
                End If
                If SearchColumns("UID") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    _razColCount += 1
                    flx_Entry.Item(0, _razColCount) = "UID"
                    flx_Entry.Cols(_razColCount).Name = "UID"
                    flx_Entry.Cols(_razColCount).DataType = GetType(String)
                    flx_Entry.Cols(_razColCount).Visible = False
                    flx_ETotals.Item(0, _razColCount) = ""
                    flx_ETotals.Cols(_razColCount).Name = flx_Entry.Cols(_razColCount).Name
                    flx_ETotals.Cols(_razColCount).Visible = flx_Entry.Cols(_razColCount).Visible
                End If

                ' Attaches the form's text editor to the column named "desc1", so the template
                ' must supply a field with that name.
                flx_Entry.Cols("desc1").Editor = txt_GrdEditor

                ' For a new entry, one row is added after the header, so row 1 is the first data
                ' row, numbered "01." with TAKA set to 1. In edit mode no row is added here.
                If EditMode = False Then
                    flx_Entry.Rows.Add() '' add row so there is always an extra row 
                    flx_Entry.Item(1, "SrNo") = "01."
                    flx_Entry.Item(1, "TAKA") = 1
                End If
                ' Called only after both grids have their full column set, so these setups can
                ' find the columns by name.
                SetVoucherLister()
                SetTakaGrd()
                _result = True
            Catch ex As Exception
                ' Any failure in the grid build is reported with this method's name. The result
                ' stays False, and the lister and taka setup are skipped if the error came before
                ' them.
                Exceptions(ex.Message, "SetEntryPad")
            Finally
                ' The Finally block runs on both success and failure, so the structure dataset is
                ' always released.
                _dsetEntrypadStructure.Dispose()
                _dtblEntrypad = Nothing
                _razDataRow = Nothing
            End Try
        Else
            ' When the structure table has no rows, nothing is built and the function returns
            ' False.
            MessageBox.Show("Invalid Entry Pad Template reference. Loading failed.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
        ' True only when the Try block reached its last step.
        Return _result
    End Function

End Class
