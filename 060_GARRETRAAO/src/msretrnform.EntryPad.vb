' Builds the entry-pad grid from a template stored in the database, then checks it has the columns
' that entry needs. SetEPTemplate reads the template's master flags into SINGLE_ACCOUNT_POSTING
' and ROUNDOFF_NET_AMT. It then lays out five fixed leading columns plus one column per template
' row, and mirrors each column's name, width and type onto flx_ETotals so both grids share column
' indexes. Helpers set column types and formats, build combo lists and look up columns by name.
' Only after the required-column check passes is the first row inserted and focus put on PARTY.
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Validator.Interface
Imports MySql.Data.MySqlClient
Partial Public Class msretrnform
    Inherits System.Windows.Forms.Form

    '==================================================================
    'FB 102 2017 to upgrade single account vry less code[15 lines less]
    '==================================================================
    'FB 687
    'end FB 102 2017


#Region "ENTRY PAD"

    ''' <summary>
    ''' Returns True only when CheckReuiredFileds passes. Any exception is passed to Exceptions and
    ''' the function returns False.
    ''' </summary>
    Private Function SetEPTemplate(ByVal EPadTemplateID As Integer) As Boolean
        SetEPTemplate = False
        Dim dt As New DataTable
        Dim col As Integer = 0
        Try
            Cursor = Cursors.WaitCursor
            ' Shrinking both counts to one fixed row and column drops the previous template's
            ' layout before the new one is built.
            flx_entry.Rows.Count = 1
            flx_entry.Rows.Fixed = 1
            flx_entry.Cols.Count = 1
            flx_entry.Cols.Fixed = 1

            dt = Services.GetEPTMasterEntries(EPadTemplateID, CONN)
            If dt.Rows.Count <= 0 Then
                MessageBox.Show("Entry Pad Template reference does not exist." & vbCrLf & "The EPT has been removed or Invalid." & vbCrLf & "Set an valid EPT for this Menu from Menu Point.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                SetEPTemplate = False
            Else
                'single account posting
                '===================================================================================
                'FB #102 Single Account Posting
                'Description :single account posting is a new concept for top management to reduce 
                '             the No. of voucher entries in their account in the month[15 line less]
                '===================================================================================
                For Each drA As DataRow In dt.Rows
                    ' Each master row overwrites both flags, so with several rows the last one
                    ' decides. A flag is set only when its field equals "1".
                    SINGLE_ACCOUNT_POSTING = IIf(drA("singlePost") = "1", True, False)
                    'FB 687
                    ROUNDOFF_NET_AMT = IIf(drA("rndoff_net") = "1", True, False)
                    '====================================================================================
                Next
                'end single account posting
                dt.Reset()
                ' Each row returned here becomes one visible or hidden entry column, in the order
                ' the rows come back.
                dt = Services.GetEPTemplateData(EPadTemplateID, CONN).Tables(0)
                If dt.Rows.Count > 0 Then
                    col = 0
                    ' The extra 5 hold SrNo, AL_AC_ID, BILLTRANSID, DESIGN_ID and TRNASID. For
                    ' example, 8 template rows give 13 columns: indexes 0 to 4 are fixed and 5 to
                    ' 12 come from the template. The totals grid gets the same count so its
                    ' indexes match.
                    flx_entry.Cols.Count = dt.Rows.Count + 5
                    flx_ETotals.Cols.Count = flx_entry.Cols.Count

                    flx_entry(0, col) = "Sr.No" : flx_entry.Cols(col).Name = "SrNo"
                    flx_entry.Cols(col).DataType = GetType(System.String)
                    flx_entry.Cols(col).Width = 45
                    flx_ETotals.Item(0, col) = ""
                    flx_ETotals.Cols(col).Name = flx_entry.Cols(col).Name
                    flx_ETotals.Cols(col).Width = flx_entry.Cols(col).Width

                    col += 1

                    flx_entry(0, col) = "PARTY ID" : flx_entry.Cols(col).Name = "AL_AC_ID"
                    flx_entry.Cols(col).DataType = GetType(System.Int32)
                    flx_entry.Cols(col).Visible = False
                    flx_ETotals.Item(0, col) = "" : flx_ETotals.Cols(col).Name = flx_entry.Cols(col).Name
                    flx_ETotals.Cols(col).Visible = flx_entry.Cols(col).Visible

                    col += 1

                    flx_entry(0, col) = "BILL ID" : flx_entry.Cols(col).Name = "BILLTRANSID"
                    flx_entry.Cols(col).DataType = GetType(System.Int32)
                    flx_entry.Cols(col).Visible = False
                    flx_ETotals.Item(0, col) = "" : flx_ETotals.Cols(col).Name = flx_entry.Cols(col).Name
                    flx_ETotals.Cols(col).Visible = flx_entry.Cols(col).Visible

                    col += 1
                    flx_entry(0, col) = "OLD_VH" : flx_entry.Cols(col).Name = "DESIGN_ID"
                    flx_entry.Cols(col).DataType = GetType(System.Int32)
                    flx_ETotals.Item(0, col) = "" : flx_entry.Cols(col).Visible = False
                    flx_ETotals.Cols(col).Name = flx_entry.Cols(col).Name
                    flx_ETotals.Cols(col).Visible = flx_entry.Cols(col).Visible

                    col += 1
                    flx_entry(0, col) = "TRNASID" : flx_entry.Cols(col).Name = "TRNASID"
                    flx_entry.Cols(col).DataType = GetType(System.String)
                    flx_ETotals.Item(0, col) = "" : flx_entry.Cols(col).Visible = False
                    flx_ETotals.Cols(col).Name = flx_entry.Cols(col).Name
                    flx_ETotals.Cols(col).Visible = flx_entry.Cols(col).Visible

                    col += 1

                    For Each dr As DataRow In dt.Rows
                        flx_entry(0, col) = StrConv(dr.Item("ColText"), VbStrConv.ProperCase)
                        flx_entry.Cols(col).Name = dr.Item("ColDBField")
                        flx_ETotals.Cols(col).Name = dr.Item("ColDBField")
                        ' Five template fields are packed into UserData in the order
                        ' TrnasID|Editable|ShowSum|ColFormula|ShowInBill. Anything that splits
                        ' this string on "|" depends on that order.
                        flx_entry.Cols(col).UserData = dr.Item("TrnasID") & "|" & dr.Item("Editable") & "|" & dr.Item("ShowSum") & "|" & dr.Item("ColFormula") & "|" & dr.Item("ShowInBill")

                        ' The ColWidth_800 widths apply only for SCREENWIDTH from 800 to 999.
                        ' Widths below 800 and from 1000 up both use ColWidth_Other.
                        If (SCREENWIDTH >= 800 And SCREENWIDTH < 1000) Then
                            flx_entry.Cols(col).Width = dr.Item("ColWidth_800")
                            flx_ETotals.Cols(col).Width = dr.Item("ColWidth_800")
                        Else
                            flx_entry.Cols(col).Width = dr.Item("ColWidth_Other")
                            flx_ETotals.Cols(col).Width = dr.Item("ColWidth_Other")
                        End If

                        ' A field value of "0" only recolours the column here. This code sets no
                        ' lock on editing.
                        If dr("Editable") = "0" Then
                            flx_entry.Cols(col).StyleNew.BackColor = BCKCOLOR
                            flx_entry.Cols(col).StyleNew.ForeColor = Color.Black
                        End If
                        If dr("colcombo") = "1" Then
                            ' The column is addressed by its name, which was set to ColDBField
                            ' just above, so this is the same column as index col.
                            flx_entry.Cols(dr("ColDBField")).ComboList = GetColCmbList(dr.Item("ColDBField"))
                        End If
                        'set data type
                        SetGrdColDataType(flx_entry, col, dr.Item("ColDataType"), Integer.Parse(dr.Item("decimals").ToString))
                        ' The totals grid gets the same type, format and alignment, so its sums
                        ' display like the entry column.
                        SetGrdColDataType(flx_ETotals, col, dr.Item("ColDataType"), Integer.Parse(dr.Item("decimals").ToString))
                        col += 1
                    Next

                    ' ACITEMRATE is added as a hidden trailing column only when the template does
                    ' not define it. After the loop, col equals the old column count. With 13
                    ' columns, col is 13, the count becomes 14, and the new column is index 13.
                    If Not SearchColumns("ACITEMRATE") Then
                        flx_entry.Cols.Count += 1
                        flx_ETotals.Cols.Count += 1
                        flx_entry(0, col) = "ACTUL RATE" : flx_entry.Cols(col).Name = "ACITEMRATE"
                        flx_entry.Cols(col).Visible = False
                        flx_entry.Cols(col).DataType = GetType(System.Double)
                        flx_entry.Cols(col).Format = "0.000"
                        flx_ETotals.Item(0, col) = 0 : flx_ETotals.Cols(col).Name = flx_entry.Cols(col).Name
                        flx_ETotals.Cols(col).Visible = flx_entry.Cols(col).Visible

                    End If
                End If
            End If
            'FB 45 Set Particuar column to Item Name Editor and set Control
            If Not FindColumn("DESC1") < 0 Then
                ' These editors are attached only when the template defines the column, since
                ' indexing a missing name would fail.
                flx_entry.Cols("DESC1").Editor = Me.txt_GrdEditor
            End If
            'FB 45 Set Bill Data Date Colum for set 
            If Not FindColumn("BILLDT") < 0 Then
                flx_entry.Cols("BILLDT").Editor = Me.mtex_vhdt
            End If

            'Check All Required Fileds 
            If CheckReuiredFileds() Then
                ' A new row is inserted and focus placed on PARTY only on this path, because the
                ' check has just confirmed that PARTY exists.
                SetEPTemplate = True
                InsertNewRow(False)
                flx_entry.Row = 1
                flx_entry.Col = flx_entry.Cols("PARTY").Index
            Else
                SetEPTemplate = False

            End If

        Catch ex As Exception
            SetEPTemplate = False
            Exceptions(ex.Message, "SetEPTemplate")
        Finally
            ' This runs on every path, including the exception path, so the cursor is always
            ' restored.
            dt.Dispose()
            Cursor = Cursors.Default
        End Try
    End Function
    ''' <summary>
    ''' Collects every missing required column into one message instead of stopping at the first. It
    ''' returns True only when VOUCHER, PARTY, DESIGN_IMG and BILLDT are all found in flx_entry.
    ''' </summary>
    Private Function CheckReuiredFileds() As Boolean
        CheckReuiredFileds = False
        Dim RField As String = ""
        Try
            If FindColumn("VOUCHER") < 0 Then RField = RField & "Voucher Number [Filed Name {VOUCHER}]" & vbNewLine
            If FindColumn("PARTY") < 0 Then RField = RField & "Party Name [Filed Name {PARTY}]" & vbNewLine
            If FindColumn("DESIGN_IMG") < 0 Then RField = RField & "Bill Number [Filed Name {DESIGN_IMG}]" & vbNewLine
            If FindColumn("BILLDT") < 0 Then RField = RField & "Bill Date [Filed Name {BILLDT}]" & vbNewLine
            If RField.Trim.Length > 0 Then
                MessageBox.Show("Could not load this EPT for this Account Only Purchase Entry." & vbNewLine & "The following required fields missing." & vbNewLine & vbNewLine & RField & vbNewLine & "Set the fields first in this EPT and try to load again.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                CheckReuiredFileds = False
            Else
                CheckReuiredFileds = True
            End If

        Catch ex As Exception
            CheckReuiredFileds = False
            Exceptions(ex.Message, "CheckReuiredFileds")
        End Try
    End Function
    ''' <summary>
    ''' Does a case-insensitive linear scan of flx_entry column names and returns the first matching
    ''' index. It returns -1 when nothing matches or when the scan throws.
    ''' </summary>
    Private Function FindColumn(ByVal sColName As String) As Integer
        FindColumn = -1
        Try
            Dim GrdEnry As C1.Win.C1FlexGrid.C1FlexGrid = flx_entry
            With GrdEnry
                For i = 0 To .Cols.Count - 1
                    If .Cols(i).Name.ToUpper = sColName.ToUpper Then
                        FindColumn = i
                        Exit For
                    End If
                Next
            End With

        Catch ex As Exception
            Exceptions(ex.Message, "FindColumn")
        End Try
    End Function
    ''' <summary>
    ''' Picks the type from the first three letters of mDType, ignoring case: "int…" gives Int32,
    ''' "dou…" gives Double, "tin…" gives Boolean, and anything else falls back to String. Numbers
    ''' are right-aligned, Booleans centred and text left-aligned.
    ''' </summary>
    Private Sub SetGrdColDataType(ByVal flxGrd As C1.Win.C1FlexGrid.C1FlexGrid, ByVal mCol As Integer, ByVal mDType As String, ByVal pDecimals As Integer)
        With flxGrd
            Select Case Mid(mDType, 1, 3).ToUpper
                Case "int".ToUpper
                    .Cols(mCol).DataType = GetType(System.Int32)
                    .Cols(mCol).Format = "0"
                    .Cols(mCol).StyleNew.TextAlign = TextAlignEnum.RightCenter

                Case "dou".ToUpper
                    .Cols(mCol).DataType = GetType(System.Double)
                    ' Builds one zero per decimal place. For pDecimals 2, Space(2) becomes two
                    ' zeros, giving "0.00". For 0 the format is "0.".
                    .Cols(mCol).Format = "0." & Replace(Space(pDecimals), " ", "0")
                    .Cols(mCol).StyleNew.TextAlign = TextAlignEnum.RightCenter
                Case "tin".ToUpper
                    .Cols(mCol).DataType = GetType(System.Boolean)
                    .Cols(mCol).StyleNew.TextAlign = TextAlignEnum.CenterCenter
                Case Else
                    .Cols(mCol).DataType = GetType(System.String)
                    .Cols(mCol).StyleNew.TextAlign = TextAlignEnum.LeftCenter
            End Select
        End With

    End Sub
    ''' <summary>
    ''' Starts with a leading "|" so the first combo entry is blank, then appends each value
    ''' followed by "|". For values A and B the result is "|A|B|". On an error the list built so far
    ''' is returned.
    ''' </summary>
    Private Function GetColCmbList(ByVal pfldName As String) As String
        GetColCmbList = "|"
        Try

            For Each drr As DataRow In Services.GetColComboList("btrans", pfldName, CONN, MENU_TYPE).Rows
                GetColCmbList = GetColCmbList & drr.Item(pfldName).ToString() & "|"
            Next


        Catch ex As Exception
            Exceptions(ex.Message, "GetColCmbList")
        End Try
    End Function
#End Region
#Region "Search Column and Delete last row in templates of Purchase Entry with Ac Bill"

    ''' <summary>
    ''' Unlike FindColumn, this trims both names before comparing, returns only found or not found,
    ''' and has no error handling.
    ''' </summary>
    Private Function SearchColumns(fldName As String) As Boolean
        SearchColumns = False
        For i As Integer = 0 To flx_entry.Cols.Count - 1
            If flx_entry.Cols(i).Name.ToUpper.Trim = fldName.Trim.ToUpper Then
                SearchColumns = True
                Exit For
            End If
        Next
    End Function

#End Region
End Class
