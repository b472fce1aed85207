' Builds the columns of the purchase-return entry grid (flx_Entry) and its totals grid
' (flx_ETotals) from an entry pad template, and sets the form's posting flags from the template's
' master entries. SetEntryPad first reads the master entries, then turns each template column row
' into a grid column, then appends hidden working columns. The two grids are kept at the same
' column count and names, so a column index means the same field in both. UserData on each entry
' column holds a five-field pipe string that mirrors the template's TrnasID, Editable, ShowSum,
' ColFormula and ShowInBill values. SetTakaGrd is called only after every column exists.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Imports Garretra.Enums

Partial Public Class pReturnTaka
    Inherits System.Windows.Forms.Form


#Region "Methods"


    ''' <summary>
    ''' Returns True only when both template lookups succeed and the whole column build runs without
    ''' an exception; every other path yields False.
    ''' </summary>
    Private Function SetEntryPad(ByVal EPadTemplateID As Integer) As Boolean

        Dim bStatus As Boolean = False
        'Retrieve EPad for given Sub Company
        Dim dtAssigned As New DataTable

        ' Master entries come back as a DataTable; an empty table means the template id has no
        ' assignment, and the method stops before touching either grid.
        dtAssigned = Services.GetEPTMasterEntries(EPadTemplateID, conn)

        'if no rows returned i.e. no master entries assigned
        If dtAssigned.Rows.Count <= 0 Then
            MessageBox.Show("Entry Pad Template reference does not exist." & vbCrLf & _
                        "The EPT may be removed or Invalid." & vbCrLf & _
                        "Set an EPT for this Menu from Menu Point.", _
                        My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Nothing converted to a Boolean return value is False, so the caller sees a failed
            ' load.
            Return Nothing
        End If

        'get the default values from master for this entry pad
        For Each dr As DataRow In dtAssigned.Rows
            ALLOW_DESPATCH_DETAILS = IIf(dr.Item("desp") = "1", True, False)
            ACCOUNT_AUTO_CASTING = IIf(dr.Item("autocating") = "1", True, False)
            REPEAT_PARTY_ACCOUNT = IIf(dr.Item("rep_party_ac") = "1", True, False)
            ROUNDOFF_NET_AMT = IIf(dr.Item("rndoff_net") = "1", True, False)
            ' The posting mode is chosen by the validator from this row together with the form's
            ' menu type.
            AC_POSTING = validator.AccountPostingMode(dr, _mnuType)
        Next

        ' Display Entry for Template 
        dtAssigned.Dispose()
        ' Only the first table of the returned DataSet is read; each of its rows describes one
        ' visible template column.
        Dim ds As DataSet = Services.GetEPTemplateData(EPadTemplateID, conn)

        Dim c As Integer = 0

        Dim dt As DataTable = ds.Tables.Item(0)
        Dim dr1 As DataRow
        ' An empty template table skips the build and shows the invalid-reference message below,
        ' leaving bStatus False.
        If dt.Rows.Count > 0 Then
            ' Add the columns
            Try

                c = 0
                ' One extra column is reserved for the serial number at index 0, so a template
                ' with 5 rows gives 6 columns, with template columns at indices 1 to 5.
                flx_Entry.Cols.Count = dt.Rows.Count + 1
                flx_ETotals.Cols.Count = flx_Entry.Cols.Count

                flx_Entry(0, c) = "Sr.No"
                flx_Entry.Cols(c).Name = "SrNo"
                flx_Entry.Cols(c).DataType = GetType(String)
                ' The fixed columns reuse the five-field UserData layout of the template columns,
                ' here not editable, no sum, no formula, shown in bill.
                flx_Entry.Cols(c).UserData = "0|0|0|0|1"
                flx_ETotals(0, c) = ""
                flx_ETotals.Cols(c).Name = flx_Entry.Cols(c).Name

                c += 1

                ' c walks from 1 upward, one column per template row, so after the loop c equals
                ' Cols.Count and points one past the last column.
                For Each dr1 In dt.Rows
                    ' Header text is put into proper case, so "net amount" is shown as "Net
                    ' Amount"; the database field name becomes the column name used for lookups by
                    ' name.
                    flx_Entry(0, c) = StrConv(dr1.Item("ColText"), VbStrConv.ProperCase)
                    flx_Entry.Cols(c).Name = dr1.Item("ColDBField")
                    flx_ETotals.Cols(c).Name = dr1.Item("ColDBField")
                    ' The fields are joined with "|" in a fixed order, and later readers of
                    ' UserData depend on that order.
                    flx_Entry.Cols(c).UserData = dr1.Item("TrnasID") & "|" & dr1.Item("Editable") & "|" & dr1.Item("ShowSum") & "|" & dr1.Item("ColFormula") & "|" & dr1.Item("ShowInBill")
                    ' Screens from 800 up to 999 pixels wide use the narrow widths; every other
                    ' width, including under 800, uses ColWidth_Other. Both grids get the same
                    ' width so totals stay aligned under their columns.
                    If _ScreenWidth >= 800 And _ScreenWidth < 1000 Then
                        flx_Entry.Cols(c).Width = dr1.Item("ColWidth_800")
                        flx_ETotals.Cols(c).Width = dr1.Item("ColWidth_800")
                    Else
                        flx_Entry.Cols(c).Width = dr1.Item("ColWidth_Other")
                        flx_ETotals.Cols(c).Width = dr1.Item("ColWidth_Other")
                    End If
                    ' Read-only template columns are painted with the form's background colour to
                    ' mark them as not editable.
                    If dr1.Item("Editable") = "0" Then
                        flx_Entry.Cols(c).StyleNew.BackColor = _bckColor
                    End If

                    ' decimals is parsed as an integer, so a non-numeric value throws and ends the
                    ' build through the Catch below.
                    SetGrdColDataType(flx_Entry, c, dr1.Item("ColDataType"), Integer.Parse(dr1.Item("decimals").ToString))
                    SetGrdColDataType(flx_ETotals, c, dr1.Item("ColDataType"), Integer.Parse(dr1.Item("decimals").ToString))
                    c += 1

                Next

                ' Because c already equals the old count, growing the grid by one makes index c
                ' valid without incrementing c for the item code column.
                flx_Entry.Cols.Count += 1
                flx_ETotals.Cols.Count += 1

                ' ItemCode is always added and hidden; it is not guarded like the columns that
                ' follow.
                flx_Entry(0, c) = "ItmCode"
                flx_Entry.Cols(c).Name = "ItemCode"

                flx_Entry.Cols(c).Visible = False
                flx_Entry.Cols(c).DataType = GetType(Int32)
                flx_Entry.Cols(c).UserData = "0|0|0|0|1"

                flx_ETotals(0, c) = ""
                flx_ETotals.Cols(c).Name = flx_Entry.Cols(c).Name
                flx_ETotals.Cols(c).Visible = flx_Entry.Cols(c).Visible

                ' Each block below appends a hidden column only when SearchColumns returns False
                ' for its name. Each one grows both grids by one and then advances c, so c keeps
                ' indexing the newest column.
                If Not SearchColumns("RateIncVat") Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    c += 1

                    flx_Entry(0, c) = "INC. VAT"
                    flx_Entry.Cols(c).Name = "RateIncVat"
                    flx_Entry.Cols(c).Visible = False
                    flx_Entry.Cols(c).DataType = GetType(Boolean)
                    flx_Entry.Cols(c).UserData = "0|0|0|0|0"
                    flx_ETotals(0, c) = ""
                    flx_ETotals.Cols(c).Name = flx_Entry.Cols(c).Name
                    flx_ETotals.Cols(c).Visible = flx_Entry.Cols(c).Visible
                End If

                If Not SearchColumns("DESG") Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    c += 1

                    flx_Entry(0, c) = "DESG"
                    flx_Entry.Cols(c).Name = "DESG"
                    flx_Entry.Cols(c).Visible = False
                    flx_Entry.Cols(c).DataType = GetType(String)
                    flx_ETotals(0, c) = ""
                    flx_ETotals.Cols(c).Name = flx_Entry.Cols(c).Name
                    flx_ETotals.Cols(c).Visible = flx_Entry.Cols(c).Visible
                End If

                If Not SearchColumns("GRPNAME") Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    c += 1

                    flx_Entry(0, c) = "GRPNAME"
                    flx_Entry.Cols(c).Name = "GRPNAME"
                    flx_Entry.Cols(c).Visible = False
                    flx_Entry.Cols(c).DataType = GetType(String)
                    flx_ETotals(0, c) = ""
                    flx_ETotals.Cols(c).Name = flx_Entry.Cols(c).Name
                    flx_ETotals.Cols(c).Visible = flx_Entry.Cols(c).Visible
                End If

                If Not SearchColumns("QNAME") Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    c += 1

                    flx_Entry(0, c) = "QNAME"
                    flx_Entry.Cols(c).Name = "QNAME"
                    flx_Entry.Cols(c).Visible = False
                    flx_Entry.Cols(c).DataType = GetType(String)
                    flx_ETotals(0, c) = ""
                    flx_ETotals.Cols(c).Name = flx_Entry.Cols(c).Name
                    flx_ETotals.Cols(c).Visible = flx_Entry.Cols(c).Visible
                End If

                If Not SearchColumns("DESIGN_IMG") Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    c += 1

                    flx_Entry(0, c) = "DESIGN_IMG"
                    flx_Entry.Cols(c).Name = "DESIGN_IMG"
                    flx_Entry.Cols(c).Visible = False
                    flx_Entry.Cols(c).DataType = GetType(String)
                    flx_ETotals(0, c) = ""
                    flx_ETotals.Cols(c).Name = flx_Entry.Cols(c).Name
                    flx_ETotals.Cols(c).Visible = flx_Entry.Cols(c).Visible
                End If

                ' The rate and VAT columns are numeric with three decimals, and their totals cell
                ' starts at 0 instead of an empty string.
                If Not SearchColumns("VATPercentage") Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    c += 1

                    flx_Entry(0, c) = "VAT%"
                    flx_Entry.Cols(c).Name = "VATPercentage"
                    flx_Entry.Cols(c).Visible = False
                    flx_Entry.Cols(c).DataType = GetType(Double)
                    flx_Entry.Cols(c).Format = "0.000"
                    flx_Entry.Cols(c).UserData = "0|0|0|0|0"
                    flx_ETotals(0, c) = 0
                    flx_ETotals.Cols(c).Name = flx_Entry.Cols(c).Name
                    flx_ETotals.Cols(c).Visible = flx_Entry.Cols(c).Visible
                End If

                If Not SearchColumns("AcItemRate") Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    c += 1

                    flx_Entry(0, c) = "ACTUL RATE"
                    flx_Entry.Cols(c).Name = "AcItemRate"
                    flx_Entry.Cols(c).Visible = False
                    flx_Entry.Cols(c).DataType = GetType(Double)
                    flx_Entry.Cols(c).Format = "0.000"
                    flx_ETotals(0, c) = 0
                    flx_Entry.Cols(c).UserData = "0|0|0|0|1"
                    flx_ETotals.Cols(c).Name = flx_Entry.Cols(c).Name
                    flx_ETotals.Cols(c).Visible = flx_Entry.Cols(c).Visible
                End If

                If Not SearchColumns("TAKA") Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    c += 1

                    flx_Entry(0, c) = "TAKA"
                    flx_Entry.Cols(c).Name = "TAKA"
                    flx_Entry.Cols(c).DataType = GetType(Int32)
                    flx_Entry.Cols(c).Visible = False
                    flx_ETotals(0, c) = ""
                    flx_Entry.Cols(c).UserData = "0|0|0|0|1"
                    flx_ETotals.Cols(c).Name = flx_Entry.Cols(c).Name
                    flx_ETotals.Cols(c).Visible = flx_Entry.Cols(c).Visible
                End If

                If Not SearchColumns("uid") Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    c += 1

                    flx_Entry(0, c) = "uid"
                    flx_Entry.Cols(c).Name = "uid"
                    flx_Entry.Cols(c).DataType = GetType(String)
                    flx_Entry.Cols(c).Visible = False
                    flx_ETotals(0, c) = ""
                    flx_Entry.Cols(c).UserData = "0|0|0|0|1"
                    flx_ETotals.Cols(c).Name = flx_Entry.Cols(c).Name
                    flx_ETotals.Cols(c).Visible = flx_Entry.Cols(c).Visible
                End If

                If Not SearchColumns("PUR_BILL_ID") Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    c += 1

                    flx_Entry(0, c) = "PUR_BILL_ID"
                    flx_Entry.Cols(c).Name = "PUR_BILL_ID"
                    flx_Entry.Cols(c).DataType = GetType(Int32)
                    flx_Entry.Cols(c).Visible = False
                    flx_ETotals(0, c) = ""
                    flx_Entry.Cols(c).UserData = "0|0|0|0|1"
                    flx_ETotals.Cols(c).Name = flx_Entry.Cols(c).Name
                    flx_ETotals.Cols(c).Visible = flx_Entry.Cols(c).Visible
                End If

                ' The lot and return-quantity columns leave the formula field of UserData empty,
                ' as in "0|0|0||1", so the string still splits into five parts.
                If Not SearchColumns("LOTNO") Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    c += 1

                    flx_Entry(0, c) = "LOTNO"
                    flx_Entry.Cols(c).Name = "LOTNO"
                    flx_Entry.Cols(c).DataType = GetType(System.String)
                    flx_Entry.Cols(c).Visible = False
                    flx_ETotals(0, c) = ""
                    flx_Entry.Cols(c).UserData = "0|0|0||1"
                    flx_ETotals.Cols(c).Name = flx_Entry.Cols(c).Name
                    flx_ETotals.Cols(c).Visible = flx_Entry.Cols(c).Visible
                End If


                If Not SearchColumns("RPCS") Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    c += 1

                    flx_Entry(0, c) = "RPCS"
                    flx_Entry.Cols(c).Name = "RPCS"
                    flx_Entry.Cols(c).DataType = GetType(Int32)
                    flx_Entry.Cols(c).Visible = False
                    flx_ETotals(0, c) = ""
                    flx_Entry.Cols(c).UserData = "0|0|0||0"
                    flx_ETotals.Cols(c).Name = flx_Entry.Cols(c).Name
                    flx_ETotals.Cols(c).Visible = flx_Entry.Cols(c).Visible
                End If

                If Not SearchColumns("RQTY") Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    c += 1

                    flx_Entry(0, c) = "RQTY"
                    flx_Entry.Cols(c).Name = "RQTY"
                    flx_Entry.Cols(c).DataType = GetType(Double)
                    flx_Entry.Cols(c).Visible = False
                    flx_ETotals(0, c) = ""
                    flx_Entry.Cols(c).UserData = "0|0|0||0"
                    flx_ETotals.Cols(c).Name = flx_Entry.Cols(c).Name
                    flx_ETotals.Cols(c).Visible = flx_Entry.Cols(c).Visible
                End If

                If Not SearchColumns("RSHORT") Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    c += 1

                    flx_Entry(0, c) = "RSHORT"
                    flx_Entry.Cols(c).Name = "RSHORT"
                    flx_Entry.Cols(c).DataType = GetType(Double)
                    flx_Entry.Cols(c).Visible = False
                    flx_ETotals(0, c) = ""
                    flx_Entry.Cols(c).UserData = "0|0|0||0"
                    flx_ETotals.Cols(c).Name = flx_Entry.Cols(c).Name
                    flx_ETotals.Cols(c).Visible = flx_Entry.Cols(c).Visible
                End If

                If Not SearchColumns("IN_BILL_ID") Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    c += 1

                    flx_Entry(0, c) = "IN_BILL_ID"
                    flx_Entry.Cols(c).Name = "IN_BILL_ID"
                    flx_Entry.Cols(c).DataType = GetType(Int32)
                    flx_Entry.Cols(c).Visible = False
                    flx_ETotals(0, c) = ""
                    flx_Entry.Cols(c).UserData = "0|0|0||0"
                    flx_ETotals.Cols(c).Name = flx_Entry.Cols(c).Name
                    flx_ETotals.Cols(c).Visible = flx_Entry.Cols(c).Visible
                End If




                ' PARTY_ID is appended only when SearchColumns reports PARTY as True and PARTY_ID
                ' as False.
                If SearchColumns("PARTY") Then
                    If Not SearchColumns("PARTY_ID") Then
                        flx_Entry.Cols.Count += 1
                        flx_ETotals.Cols.Count += 1
                        c += 1

                        flx_Entry(0, c) = "PARTY_ID"
                        flx_Entry.Cols(c).Name = "PARTY_ID"
                        flx_Entry.Cols(c).DataType = GetType(Int32)
                        flx_Entry.Cols(c).Visible = False
                        flx_ETotals(0, c) = ""
                        flx_Entry.Cols(c).UserData = "0|0|0||0"
                        flx_ETotals.Cols(c).Name = flx_Entry.Cols(c).Name
                        flx_ETotals.Cols(c).Visible = flx_Entry.Cols(c).Visible
                    End If
                End If


                ' The textbox editor is attached by column name after all columns exist; an
                ' exception here, like any other in this Try, is reported and the method returns
                ' False.
                flx_Entry.Cols("desc1").Editor = Me.txt_GrdEditor

                ' In new-entry mode a first data row is added below the header row, so it is row
                ' 1, starting with serial "01." and a TAKA count of 1; edit mode leaves the rows
                ' for loaded data.
                If EditMode = False Then

                    flx_Entry.Rows.Add()

                    flx_Entry(1, "SrNo") = "01."
                    flx_Entry(1, "TAKA") = 1

                End If


                ' SetTakaGrd runs last, once both grids have their final columns.
                SetTakaGrd()

                bStatus = True
            Catch ex As Exception
                ' Errors are passed to the form's Exceptions handler with the method name, and
                ' bStatus stays False.
                Exceptions(ex.Message, "SetEntryPad")
            Finally
                ' The DataSet is disposed whether or not the build succeeded; the master DataTable
                ' was already disposed before the template was read.
                ds.Dispose()
                dt = Nothing
                dr1 = Nothing
            End Try
        Else
            ' Reached when the template query returns no column rows; no columns have been changed
            ' at this point.
            MessageBox.Show("Invalid Entry Pad Template reference. Loading failed.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

        ' Success is reported only through bStatus, which is set to True as the last step inside
        ' the Try.
        Return bStatus
    End Function


#End Region

End Class
