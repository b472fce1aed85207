' Builds the voucher entry grid flx_entry and its companion totals grid flx_ETotals from an Entry
' Pad Template read through Services over CONN. SetEPTemplate drives the whole load. It copies the
' template's posting flags into SINGLE_ACCOUNT_POSTING and ROUNDOFF_NET_AMT. It then lays out five
' leading columns, one column per template row, and a set of hidden helper columns. When the
' template has an AL_DESC column, it calls LoadAddLess to fill that column's drop-down from
' addless_master. CheckReuiredFileds runs last and gates the result, so only a layout holding
' every required column gets a first blank row and focus.
Imports System.Math
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Validator.Interface
Partial Public Class msform
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when the template exists, the layout builds without an exception and
    ''' CheckReuiredFileds passes; on any other path it returns False and the grid may be left
    ''' partly built. Every step that adds or names a column in flx_entry does the same in
    ''' flx_ETotals, so both grids keep matching column counts and names at each index.
    ''' </summary>
    Private Function SetEPTemplate(ByVal EPadTemplateID As Integer) As Boolean
        Dim RetVal As Boolean = False
        Dim rowEPTdet As DataRow
        Dim tblEPTdet As New DataTable
        Dim mTmp As Integer = 0
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Shrinking to the single fixed row and column clears any layout left by a previously
            ' loaded template before the new one is built.
            flx_entry.Rows.Count = 1
            flx_entry.Rows.Fixed = 1
            flx_entry.Cols.Count = 1
            flx_entry.Cols.Fixed = 1
            tblEPTdet = Services.GetEPTMasterEntries(EPadTemplateID, CONN)
            ' An empty master result means the template id does not resolve. Exit Function still
            ' runs the Finally block, so the table is disposed and the cursor restored.
            If tblEPTdet.Rows.Count <= 0 Then
                MessageBox.Show("Entry Pad Template reference does not exist." & vbCrLf & "The EPT has been removed or Invalid." & vbCrLf &
                                "Set an valid EPT for this Menu from Menu Point.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                RetVal = False
                Exit Function
            End If
            ' Each master row overwrites both flags, so with several rows the last one wins; any
            ' value other than "1" gives False.
            For Each mRow1 As DataRow In tblEPTdet.Rows()
                SINGLE_ACCOUNT_POSTING = IIf(mRow1("singlePost") = "1", True, False)
                ROUNDOFF_NET_AMT = IIf(mRow1("rndoff_net") = "1", True, False)
            Next

            tblEPTdet.Reset()
            ' Each row of the first returned table describes one template column, in the order it
            ' will appear in the grid.
            tblEPTdet = Services.GetEPTemplateData(EPadTemplateID, CONN).Tables(0)
            If tblEPTdet.Rows.Count > 0 Then
                mTmp = 0
                ' Five columns are reserved ahead of the template ones: SrNo, AL_AC_ID,
                ' BILLTRANSID, DESIGN_ID and TRNASID at indices 0 to 4. With 8 template rows the
                ' grid gets 13 columns, and the template columns fill indices 5 to 12.
                flx_entry.Cols.Count = tblEPTdet.Rows.Count + 5
                flx_ETotals.Cols.Count = flx_entry.Cols.Count
                flx_entry(0, mTmp) = "Sr.No"
                flx_entry.Cols(mTmp).Name = "SrNo"
                flx_entry.Cols(mTmp).DataType = GetType(String)
                flx_entry.Cols(mTmp).Width = 45

                flx_ETotals(0, mTmp) = ""
                flx_ETotals.Cols(mTmp).Name = flx_entry.Cols(mTmp).Name
                flx_ETotals.Cols(mTmp).Width = flx_entry.Cols(mTmp).Width

                mTmp += 1
                flx_entry(0, mTmp) = "PARTY ID"
                flx_entry.Cols(mTmp).Name = "AL_AC_ID"
                flx_entry.Cols(mTmp).DataType = GetType(Integer)
                flx_entry.Cols(mTmp).Visible = False

                flx_ETotals(0, mTmp) = ""
                flx_ETotals.Cols(mTmp).Name = flx_entry.Cols(mTmp).Name
                flx_ETotals.Cols(mTmp).Visible = flx_entry.Cols(mTmp).Visible

                mTmp += 1
                flx_entry(0, mTmp) = "BILL ID"
                flx_entry.Cols(mTmp).Name = "BILLTRANSID"
                flx_entry.Cols(mTmp).DataType = GetType(Integer)
                flx_entry.Cols(mTmp).Visible = False

                flx_ETotals(0, mTmp) = ""
                flx_ETotals.Cols(mTmp).Name = flx_entry.Cols(mTmp).Name
                flx_ETotals.Cols(mTmp).Visible = flx_entry.Cols(mTmp).Visible


                mTmp += 1
                flx_entry(0, mTmp) = "OLD_VH"
                flx_entry.Cols(mTmp).Name = "DESIGN_ID" ' old vh no 
                flx_entry.Cols(mTmp).DataType = GetType(Integer)

                flx_ETotals(0, mTmp) = ""
                flx_entry.Cols(mTmp).Visible = False
                flx_ETotals.Cols(mTmp).Name = flx_entry.Cols(mTmp).Name
                flx_ETotals.Cols(mTmp).Visible = flx_entry.Cols(mTmp).Visible

                mTmp += 1
                flx_entry(0, mTmp) = "TRNASID"
                flx_entry.Cols(mTmp).Name = "TRNASID"
                flx_entry.Cols(mTmp).DataType = GetType(String)

                flx_ETotals(0, mTmp) = ""
                flx_entry.Cols(mTmp).Visible = False
                flx_ETotals.Cols(mTmp).Name = flx_entry.Cols(mTmp).Name
                flx_ETotals.Cols(mTmp).Visible = flx_entry.Cols(mTmp).Visible
                mTmp += 1
                For Each rowEPTdet In tblEPTdet.Rows
                    flx_entry(0, mTmp) = StrConv(CStr(rowEPTdet("ColText")), VbStrConv.ProperCase)
                    flx_entry.Cols(mTmp).Name = CStr(rowEPTdet("ColDBField"))
                    flx_ETotals.Cols(mTmp).Name = CStr(rowEPTdet("ColDBField"))
                    ' UserData packs five template settings into one pipe-delimited string in a
                    ' fixed order, TrnasID|Editable|ShowSum|ColFormula|ShowInBill, so anything
                    ' reading it back must split on | in that order.
                    flx_entry.Cols(mTmp).UserData = CStr(rowEPTdet("TrnasID")) & "|" & CStr(rowEPTdet("Editable")) & "|" & CStr(rowEPTdet("ShowSum")) & "|" & CStr(rowEPTdet("ColFormula")) & "|" & rowEPTdet("ShowInBill")
                    ' A SCREENWIDTH from 800 up to 999 uses ColWidth_800. A width of 1000 or more,
                    ' and anything under 800, uses ColWidth_Other.
                    If SCREENWIDTH >= 800 And SCREENWIDTH < 1000 Then
                        flx_entry.Cols(mTmp).Width = CInt(rowEPTdet("ColWidth_800"))
                        flx_ETotals.Cols(mTmp).Width = CInt(rowEPTdet("ColWidth_800"))
                    Else
                        flx_entry.Cols(mTmp).Width = CInt(rowEPTdet("ColWidth_Other"))
                        flx_ETotals.Cols(mTmp).Width = CInt(rowEPTdet("ColWidth_Other"))
                    End If
                    ' Columns marked not editable only get a style change here: BCKCOLOR
                    ' background with black text.
                    If rowEPTdet("Editable") = "0" Then
                        flx_entry.Cols(mTmp).StyleNew.BackColor = BCKCOLOR
                        flx_entry.Cols(mTmp).StyleNew.ForeColor = Color.Black
                    End If
                    If rowEPTdet("colcombo") = "1" Then
                        ' The combo list is looked up by the column's field name, which was
                        ' assigned to this column a few lines above.
                        flx_entry.Cols.Item(rowEPTdet("ColDBField")).ComboList = GetColCmbList(rowEPTdet.Item("ColDBField"))
                    End If
                    ' Both grids get the same data type and decimal count, so a totals cell is
                    ' formatted like the entry column above it.
                    SetGrdColDataType(flx_entry, mTmp, CStr(rowEPTdet("ColDataType")), Integer.Parse(rowEPTdet("decimals").ToString))
                    SetGrdColDataType(flx_ETotals, mTmp, CStr(rowEPTdet("ColDataType")), Integer.Parse(rowEPTdet("decimals").ToString))
                    mTmp += 1
                Next

                ' ACITEMRATE is appended as a hidden column only when the template does not
                ' already define it. After the loop mTmp equals the old column count, so the new
                ' column lands at index mTmp.
                If Me.SearchColumns("ACITEMRATE") = False Then
                    flx_entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    flx_entry(0, mTmp) = "ACTUL RATE"
                    flx_entry.Cols(mTmp).Name = "ACITEMRATE"
                    flx_entry.Cols(mTmp).Visible = False
                    flx_entry.Cols(mTmp).DataType = GetType(Double)
                    flx_entry.Cols(mTmp).Format = "0.000"

                    flx_ETotals(0, mTmp) = 0
                    flx_ETotals.Cols(mTmp).Name = flx_entry.Cols(mTmp).Name
                    flx_ETotals.Cols(mTmp).Visible = flx_entry.Cols(mTmp).Visible
                End If
                ' Reading mTmp back from Cols.Count gives the next free index whether or not
                ' ACITEMRATE was appended, because that branch does not advance mTmp.
                mTmp = flx_entry.Cols.Count
                flx_entry.Cols.Count += 1
                flx_ETotals.Cols.Count += 1
                flx_entry(0, mTmp) = "POST"
                flx_entry.Cols(mTmp).Name = "POST"
                flx_entry.Cols(mTmp).Visible = False
                flx_entry.Cols(mTmp).DataType = GetType(String)
                flx_entry.Cols(mTmp).Format = "0.000"

                flx_ETotals(0, mTmp) = 0
                flx_ETotals.Cols(mTmp).Name = flx_entry.Cols(mTmp).Name
                flx_ETotals.Cols(mTmp).Visible = flx_entry.Cols(mTmp).Visible

                mTmp += 1
                flx_entry.Cols.Count += 1
                flx_ETotals.Cols.Count += 1
                flx_entry(0, mTmp) = "BCD"
                flx_entry.Cols(mTmp).Name = "BCD"
                flx_entry.Cols(mTmp).Visible = False
                flx_entry.Cols(mTmp).DataType = GetType(Integer)
                flx_entry.Cols(mTmp).Format = "0"

                flx_ETotals(0, mTmp) = 0
                flx_ETotals.Cols(mTmp).Name = flx_entry.Cols(mTmp).Name
                flx_ETotals.Cols(mTmp).Visible = flx_entry.Cols(mTmp).Visible

                ' The three hidden columns AL_ID, PARTY_ID and KIND are appended only when the
                ' AL_DESC drop-down could be filled. If it could not, the AL_DESC column is shaded
                ' instead.
                If Me.SearchColumns("AL_DESC") = True Then
                    Dim mALCol As Integer = Me.FindColumn("AL_DESC")
                    If LoadAddLess(mALCol) = True Then
                        mTmp += 1
                        flx_entry.Cols.Count += 1
                        flx_ETotals.Cols.Count += 1
                        flx_entry(0, mTmp) = "AL_ID"
                        flx_entry.Cols(mTmp).Name = "AL_ID"
                        flx_entry.Cols(mTmp).Visible = False
                        flx_entry.Cols(mTmp).DataType = GetType(Integer)
                        flx_entry.Cols(mTmp).Format = "0.000"

                        flx_ETotals(0, mTmp) = 0
                        flx_ETotals.Cols(mTmp).Name = flx_entry.Cols(mTmp).Name
                        flx_ETotals.Cols(mTmp).Visible = flx_entry.Cols(mTmp).Visible

                        mTmp += 1
                        flx_entry.Cols.Count += 1
                        flx_ETotals.Cols.Count += 1
                        flx_entry(0, mTmp) = "PARTY_ID"
                        flx_entry.Cols(mTmp).Name = "PARTY_ID"
                        flx_entry.Cols(mTmp).Visible = False
                        flx_entry.Cols(mTmp).DataType = GetType(Integer)
                        flx_entry.Cols(mTmp).Format = "0.000"

                        flx_ETotals(0, mTmp) = 0
                        flx_ETotals.Cols(mTmp).Name = flx_entry.Cols(mTmp).Name
                        flx_ETotals.Cols(mTmp).Visible = flx_entry.Cols(mTmp).Visible

                        mTmp += 1
                        flx_entry.Cols.Count += 1
                        flx_ETotals.Cols.Count += 1
                        flx_entry(0, mTmp) = "KIND"
                        flx_entry.Cols(mTmp).Name = "KIND"
                        flx_entry.Cols(mTmp).Visible = False
                        flx_entry.Cols(mTmp).DataType = GetType(String)
                        flx_entry.Cols(mTmp).Format = "0.000"

                        flx_ETotals(0, mTmp) = 0
                        flx_ETotals.Cols(mTmp).Name = flx_entry.Cols(mTmp).Name
                        flx_ETotals.Cols(mTmp).Visible = flx_entry.Cols(mTmp).Visible
                    Else
                        flx_entry.Cols(mALCol).StyleNew.BackColor = BCKCOLOR
                        flx_entry.Cols(mALCol).StyleNew.ForeColor = Color.Black
                    End If

                End If
            End If

            ' Custom editors are attached only when the template supplies these columns; a
            ' negative FindColumn result means the name is absent.
            If FindColumn("DESC1") >= 0 Then
                flx_entry.Cols("DESC1").Editor = txt_GrdEditor
            End If

            If FindColumn("BILLDT") >= 0 Then
                flx_entry.Cols("BILLDT").Editor = mtex_vhdt
            End If
            Services.SetFlexGridAppearance(Me, Color.Empty, 0, TextAlignEnum.CenterCenter, False)
            ' A first row is inserted and the cursor placed on PARTY only after the
            ' required-column check passes, and that check guarantees PARTY exists.
            If CheckReuiredFileds() = True Then
                RetVal = True
                InsertNewRow(False)
                flx_entry.Row = 1
                flx_entry.Col = flx_entry.Cols("PARTY").Index
            Else
                RetVal = False
            End If
        Catch ex As Exception
            ' Any exception is reported through Exceptions with the method name, and the load
            ' counts as failed.
            RetVal = False
            Exceptions(ex.Message, "SetEPTemplate")
        Finally
            ' Finally runs on every exit path, including the early Exit Function when the template
            ' is not found.
            tblEPTdet.Dispose()
            Me.Cursor = Cursors.Default
        End Try
        Return RetVal
    End Function

    ''' <summary>
    ''' Fills the drop-down list of the given flx_entry column from addless_master and returns True
    ''' only when at least one description is found. The list always starts with NONE; descriptions
    ''' A and B give "NONE|A|B|", with a trailing separator.
    ''' </summary>
    Private Function LoadAddLess(ByVal mColIndex As Integer) As Boolean
        Dim RetVal As Boolean = False
        Dim lStr As String = "select ALDescptn from addless_master order by ALDescptn;"
        Dim mDt As New DataTable
        Dim mData As String = "NONE|"
        Try
            mDt = Services.ExecuteQuery(lStr, CONN).Tables(0)
            If mDt.Rows.Count > 0 Then
                For Each mROW As DataRow In mDt.Rows()
                    mData &= mROW("ALDescptn") & "|"
                Next
                flx_entry.Cols(mColIndex).ComboList = mData
                RetVal = True
            Else
                ' With no rows the list is cleared and False is returned. SetEPTemplate then skips
                ' the AL helper columns and shades AL_DESC.
                flx_entry.Cols(mColIndex).ComboList = ""
            End If

        Catch ex As Exception
            RetVal = False
            Exceptions(ex.Message, "LoadAddLess")
        End Try
        Return RetVal
    End Function
    ''' <summary>
    ''' Collects one line per missing required column and shows them all in a single warning.
    ''' VOUCHER, PARTY, DESIGN_IMG and BILLDT are always required. GROSSAMT, VATPERCENTAGE, VATAMT
    ''' and DISAMT are required only when the template has AL_DESC.
    ''' </summary>
    Private Function CheckReuiredFileds() As Boolean
        Dim RetVal As Boolean = False
        Dim lStr As String = ""
        Try
            If FindColumn("VOUCHER") < 0 Then
                lStr += "Voucher Number [Filed Name {VOUCHER}]" + vbCrLf
            End If

            If FindColumn("PARTY") < 0 Then
                lStr += "Party Name [Filed Name {PARTY}]" & vbCrLf
            End If

            If FindColumn("DESIGN_IMG") < 0 Then
                lStr += "Bill Number [Filed Name {DESIGN_IMG}]" & vbCrLf
            End If

            If FindColumn("BILLDT") < 0 Then
                lStr += "Bill Date [Filed Name {BILLDT}]" & vbCrLf
            End If

            If SearchColumns("AL_DESC") = True Then
                If FindColumn("GROSSAMT") < 0 Then
                    lStr += "Gross Amount [Filed Name {GROSSAMT}]" & vbCrLf
                End If

                If FindColumn("VATPERCENTAGE") < 0 Then
                    lStr += "Add/Less Rate [Filed Name {VATPERCENTAGE}]" & vbCrLf
                End If

                If FindColumn("VATAMT") < 0 Then
                    lStr += "Add/Less Amount [Filed Name {VATAMT}]" & vbCrLf
                End If

                If FindColumn("DISAMT") < 0 Then
                    lStr += "On Amount [Filed Name {DISAMT}]" & vbCrLf
                End If

            End If
            ' Returns True only when no line was collected. For example, a template lacking PARTY
            ' and BILLDT lists both in one message and returns False.
            If lStr.Trim.Length > 0 Then
                MessageBox.Show("Could not load this EPT for this Account Only Purchase Entry." & vbCrLf & "The following required fields missing." & vbCrLf & vbCrLf &
                                lStr & vbCrLf & "Set the fields first in this EPT and try to load again.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                RetVal = False
            Else
                RetVal = True
            End If
        Catch ex As Exception
            ' An exception during the checks also returns False, so SetEPTemplate will not insert
            ' a row.
            RetVal = False
            Exceptions(ex.Message, "CheckReuiredFileds")
        End Try
        Return RetVal
    End Function
End Class
