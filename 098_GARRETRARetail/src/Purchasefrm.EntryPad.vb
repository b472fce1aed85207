' Builds the purchase entry grid flx_Entry and its totals grid flx_ETotals from an entry pad
' template fetched through _Services. It also opens the size combo on focus and reads an XML
' settings file that shows or hides flx_MRP columns. SetEntryPad first copies the template's flags
' into form-level fields. It then lays out a serial column plus one column per template row,
' appends hidden helper columns the template lacks, attaches editors and adds the entry row. Each
' column added to flx_Entry is matched in count and name in flx_ETotals, so both grids share
' column indexes. Errors are shown in message boxes and not rethrown.
Imports GARRETRA.Common
Imports GARRETRA.Constants
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports System.Xml

Partial Public Class Purchasefrm
    Inherits DevExpress.XtraEditors.XtraForm

#Region "SIZE COMBO BOX METHODS"

    ''' <summary>
    ''' Opening the popup as soon as the combo gets focus shows the size list without an extra
    ''' click.
    ''' </summary>
    Private Sub CMB_SIZE_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMB_SIZE.Enter
        CMB_SIZE.ShowPopup()
    End Sub


    ''' <summary>
    ''' Loads retail.garretra from the application folder as XML and sets the visibility of the
    ''' flx_MRP column named by tag. Load or parse errors are shown in a message and not rethrown.
    ''' </summary>
    Private Sub ReadValue(ByVal tag As String)

        Dim val As String = String.Empty

        ' The settings file must sit in the executable's folder.
        Dim appPath As String = My.Application.Info.DirectoryPath & "\retail.garretra"

        Try

            Dim myDoc As XmlDocument = New XmlDocument()
            Dim xnod As XmlNode

            ' Load throws if the file is missing or is not well-formed XML, and the Catch below
            ' reports it.
            myDoc.Load(appPath)

            ' The walk starts at the root element, and ReadXML recurses from there through every
            ' descendant.
            xnod = myDoc.DocumentElement

            'Now read each Node
            ReadXML(xnod, tag)


        Catch ex As Exception
            XtraMessageBox.Show("[ReadValue]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' Walks the tree depth-first. Only nodes that carry a value, such as text nodes, are tested.
    ''' Element nodes have no value, so Len returns 0 for them and they are only descended into.
    ''' Each call has its own Try, so an error on one node is reported and the caller's loop goes on
    ''' with the next sibling.
    ''' </summary>
    Private Sub ReadXML(ByVal xnod As XmlNode, ByVal TAG As String)

        Dim xChild As XmlNode
        Dim val As String = xnod.Value

        Try

            If Len(val) > 0 Then
                ' The parent's name is upper-cased but TAG is not, so TAG must be passed in upper
                ' case to match. For example, <MRP>NO</MRP> with TAG "MRP" reaches the next line.
                If xnod.ParentNode.LocalName.ToUpper = TAG Then
                    ' Only the exact text "no", in any case, hides the column. Anything else,
                    ' including " no" with spaces, makes it visible, because the value is not
                    ' trimmed.
                    flx_MRP.Cols(TAG).Visible = xnod.Value.ToString.ToUpper <> "NO"
                End If

            End If

            If xnod.HasChildNodes Then
                xChild = xnod.FirstChild
                While IsNothing(xChild) = False
                    ReadXML(xChild, TAG)
                    xChild = xChild.NextSibling
                End While

            End If

        Catch ex As Exception
            XtraMessageBox.Show("[ReadXML]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

#End Region

#Region "GRID METHODS"

    ''' <summary>
    ''' Returns True only when the whole layout completes. It returns False when the template is
    ''' missing, has no columns, or any step throws.
    ''' </summary>
    Private Function SetEntryPad() As Boolean
        SetEntryPad = False

        Dim tmpDtTb As DataTable
        tmpDtTb = New DataTable

        Dim ColNo As Integer = 0

        Try

            tmpDtTb = _Services.GetEPTMasterEntries(_EPTID, _CONN)

            If tmpDtTb.Rows.Count = 0 Then
                MessageBox.Show("Entry Pad Template reference does not exist." & vbCrLf & "The EPT has been removed or Invalid." & vbCrLf & "Set an EPT for this Menu from Menu Point.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                ' The flags are overwritten on each row, so if the template returns several master
                ' rows, the last one wins.
                For Each dr As DataRow In tmpDtTb.Rows
                    REPEAT_PARTY_ACCOUNT = IIf(dr("rep_party_ac") = "1", True, False)

                    ROUNDOFF_NET_AMT = IIf(dr("rndoff_net") = "1", True, False)

                    BARCODE_ENTRY = IIf(dr("barcode") = "1", True, False)

                    SINGLE_ACCOUNT_POSTING = IIf(dr("singlePost") = "1", True, False)

                    ' The posting mode is derived by VALIDATOR from the same row together with the
                    ' current menu type.
                    AC_POSTING = VALIDATOR.AccountPostingMode(dr, _MENU_TYPE)

                Next

                ' The master table is cleared before the variable is pointed at the
                ' column-definition table, which is the first table of the returned set.
                tmpDtTb.Reset()
                tmpDtTb = _Services.GetEPTemplateData(_EPTID, _CONN).Tables(0)

                If tmpDtTb.Rows.Count > 0 Then
                    With flx_Entry
                        ' Redraw stays off during the bulk column changes and is turned back on at
                        ' the end or in the Catch.
                        .Redraw = False
                        ' Leaves only row 0, which receives the column captions below.
                        .Rows.Count = 1
                        ' One column per template row plus the serial column. For example, 5
                        ' template rows give 6 columns, indexes 0 to 5.
                        .Cols.Count = tmpDtTb.Rows.Count + 1

                        .Item(0, ColNo) = "Sr.No"
                        .Cols(ColNo).Name = "SrNo"
                        .Cols(ColNo).DataType = GetType(System.String)
                        .Cols(ColNo).Width = 45

                        ' The totals grid is sized to match once here. After that, every helper
                        ' column below grows both grids by one.
                        flx_ETotals.Cols.Count = .Cols.Count
                        flx_ETotals.Item(0, ColNo) = ""
                        flx_ETotals.Cols(ColNo).Name = .Cols(ColNo).Name
                        flx_ETotals.Cols(ColNo).Width = 45
                        ColNo = ColNo + 1

                        For Each dr As DataRow In tmpDtTb.Rows

                            ' Captions are proper-cased, so "net amount" becomes "Net Amount".
                            .Item(0, ColNo) = StrConv(dr("ColText"), VbStrConv.ProperCase)
                            .Cols(ColNo).Name = dr("ColDBField")

                            flx_ETotals.Cols(ColNo).Name = dr("ColDBField")
                            ' Five template fields are packed in this fixed order, separated by
                            ' "|". Any code that splits UserData depends on this order.
                            .Cols(ColNo).UserData = dr("TrnasID") & "|" & dr("Editable") & "|" & dr("ShowSum") & "|" & dr("ColFormula") & "|" & dr("ShowInBill")


                            .Cols(ColNo).Width = dr("ColWidth_Other")
                            flx_ETotals.Cols(ColNo).Width = dr("ColWidth_Other")

                            ' Columns the template marks as read-only are shaded with _BCKCOLOR.
                            If dr("Editable") = "0" Then
                                .Cols(ColNo).StyleNew.BackColor = _BCKCOLOR
                                .Cols(ColNo).StyleNew.ForeColor = Color.Black
                            End If

                            If dr("colcombo") = "1" Then
                                .Cols(dr("ColDBField")).ComboList = GetColCmbList(dr("ColDBField"))

                            End If

                            ' The same type and decimals are applied to both grids so totals
                            ' format like their columns. Integer.Parse throws on a non-numeric
                            ' decimals value, which aborts the layout through the Catch.
                            SetGrdColDataType(flx_Entry, ColNo, dr("ColDataType"), Integer.Parse(dr("decimals").ToString()))
                            SetGrdColDataType(flx_ETotals, ColNo, dr("ColDataType"), Integer.Parse(dr("decimals").ToString()))

                            ColNo = ColNo + 1
                        Next
                        'ADD ITEM CODE COLUMN
                        .Cols.Count = .Cols.Count + 1
                        ' ITEMCODE is always added. After the loop, ColNo already holds the next
                        ' free index, so there is no increment here. With 6 columns, ColNo is 6
                        ' and ITEMCODE lands at index 6.
                        flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1

                        .Item(0, ColNo) = "ITEMCODE"
                        .Cols(ColNo).Name = "ITEMCODE"
                        .Cols(ColNo).Visible = False

                        flx_ETotals.Item(0, ColNo) = ""
                        flx_ETotals.Cols(ColNo).Name = flx_Entry.Cols(ColNo).Name
                        flx_ETotals.Cols(ColNo).Visible = flx_Entry.Cols(ColNo).Visible

                        ' Each helper column is added only if no column of that name exists yet,
                        ' compared case-insensitively. A template-defined column therefore keeps
                        ' its own settings. From here on ColNo points at the last column added, so
                        ' it is incremented before use.
                        If SearchColumns("ACITEMRATE") = False Then
                            .Cols.Count = .Cols.Count + 1
                            flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                            ColNo = ColNo + 1
                            .Item(0, ColNo) = "ACITEMRATE"
                            .Cols(ColNo).Name = "ACITEMRATE"
                            .Cols(ColNo).Visible = False
                            .Cols(ColNo).DataType = GetType(System.Double)
                            flx_ETotals.Item(0, ColNo) = ""
                            flx_ETotals.Cols(ColNo).Name = .Cols(ColNo).Name
                            flx_ETotals.Cols(ColNo).Visible = .Cols(ColNo).Visible
                        End If

                        'ADD ITCODE As Additional Field
                        If SearchColumns("ITCODE") = False Then
                            .Cols.Count = .Cols.Count + 1
                            flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                            ColNo = ColNo + 1
                            ' The caption "CODE" differs from the name "ITCODE". Lookups by name
                            ' must use ITCODE.
                            .Item(0, ColNo) = "CODE"
                            .Cols(ColNo).Name = "ITCODE"
                            .Cols(ColNo).Visible = False
                            .Cols(ColNo).DataType = GetType(System.String)
                            flx_ETotals.Item(0, ColNo) = ""
                            flx_ETotals.Cols(ColNo).Name = .Cols(ColNo).Name
                            flx_ETotals.Cols(ColNo).Visible = .Cols(ColNo).Visible
                        End If

                        'ADD SIZE DESCRIPTION Additional Field
                        If SearchColumns("SIZEDESC") = False Then
                            .Cols.Count = .Cols.Count + 1
                            flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                            ColNo = ColNo + 1
                            .Item(0, ColNo) = "SIZEDESC"
                            .Cols(ColNo).Name = "SIZEDESC"
                            .Cols(ColNo).Visible = False
                            .Cols(ColNo).DataType = GetType(System.String)
                            flx_ETotals.Item(0, ColNo) = ""
                            flx_ETotals.Cols(ColNo).Name = .Cols(ColNo).Name
                            flx_ETotals.Cols(ColNo).Visible = .Cols(ColNo).Visible
                        End If

                        'ADD ITEM SUB GROUP COLUMN FOR FILTER PURPOSE
                        If SearchColumns("ITM_SUB_GRP") = False Then
                            .Cols.Count = .Cols.Count + 1
                            flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                            ColNo = ColNo + 1
                            .Item(0, ColNo) = "ITM_SUB_GRP"
                            .Cols(ColNo).Name = "ITM_SUB_GRP"
                            .Cols(ColNo).Visible = False
                            .Cols(ColNo).DataType = GetType(System.Int32)
                            flx_ETotals.Item(0, ColNo) = ""
                            flx_ETotals.Cols(ColNo).Name = .Cols(ColNo).Name
                            flx_ETotals.Cols(ColNo).Visible = .Cols(ColNo).Visible
                        End If

                        'ADD SIZE COLUMN FOR FILTER PURPOSE
                        If SearchColumns("SIZEID") = False Then
                            .Cols.Count = .Cols.Count + 1
                            flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                            ColNo = ColNo + 1
                            .Item(0, ColNo) = "SIZEID"
                            .Cols(ColNo).Name = "SIZEID"
                            .Cols(ColNo).Visible = False
                            .Cols(ColNo).DataType = GetType(System.Int32)
                            flx_ETotals.Item(0, ColNo) = ""
                            flx_ETotals.Cols(ColNo).Name = .Cols(ColNo).Name
                            flx_ETotals.Cols(ColNo).Visible = .Cols(ColNo).Visible
                        End If

                        'ADD UBAR BARCODE COLUMN
                        If SearchColumns("UBAR") = False Then
                            .Cols.Count = .Cols.Count + 1
                            flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                            ColNo = ColNo + 1
                            .Item(0, ColNo) = "UBAR"
                            .Cols(ColNo).Name = "UBAR"
                            .Cols(ColNo).Visible = False
                            .Cols(ColNo).DataType = GetType(System.Int32)
                            ' Format "0" displays the value as a whole number with no separators.
                            .Cols(ColNo).Format = "0"
                            flx_ETotals.Item(0, ColNo) = ""
                            flx_ETotals.Cols(ColNo).Name = .Cols(ColNo).Name
                            flx_ETotals.Cols(ColNo).Visible = .Cols(ColNo).Visible
                        End If

                        'ADD RECORD UNIQUE ID
                        If SearchColumns("RECUNIQ") = False Then
                            .Cols.Count = .Cols.Count + 1
                            flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                            ColNo = ColNo + 1
                            .Item(0, ColNo) = "RECUNIQ"
                            .Cols(ColNo).Name = "RECUNIQ"
                            .Cols(ColNo).Visible = False
                            .Cols(ColNo).DataType = GetType(System.Int32)
                            flx_ETotals.Item(0, ColNo) = ""
                            flx_ETotals.Cols(ColNo).Name = .Cols(ColNo).Name
                            flx_ETotals.Cols(ColNo).Visible = .Cols(ColNo).Visible
                        End If

                        'ASSIGN EDITORS TO COLUMNS
                        .Cols("desc1").Editor = txt_GrdEditor
                        'ASSIGN ACCESSIBLE ENTRY FIELDS
                        If SearchColumns("SIZES") = True Then
                            ' SIZES is optional in the template, so CMB_SIZE is attached only when
                            ' such a column exists. The desc1 assignment above expects the
                            ' template to contain desc1.
                            .Cols("SIZES").Editor = CMB_SIZE
                        End If


                        .Redraw = True
                    End With
                    ' Adds the first editable row after the caption row.
                    InsertNewRowAtLast(flx_Entry)

                    SetEntryPad = True
                Else
                    ' Reached when the template has a master record but no column definitions.
                    MessageBox.Show("There is no entry field referred.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    SetEntryPad = False
                End If

            End If

        Catch ex As Exception
            ' Redraw is restored here so a failure part-way through does not leave the grid
            ' frozen.
            flx_Entry.Redraw = True
            SetEntryPad = False
            XtraMessageBox.Show("[SetEntryPad]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' Disposes whichever table tmpDtTb refers to last. Once the layout query has run, that
            ' is the column-definition table.
            tmpDtTb.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Linear scan of flx_Entry's current column names. Both sides are trimmed and upper-cased, and
    ''' the result is False when nothing matches, including when the grid has no columns.
    ''' </summary>
    Private Function SearchColumns(ByVal fldName As String) As Boolean
        SearchColumns = False


        For j As Integer = 0 To flx_Entry.Cols.Count - 1
            If flx_Entry.Cols(j).Name.ToUpper.Trim = fldName.Trim.ToUpper() Then
                SearchColumns = True
                Exit For
            End If
        Next

    End Function

    ''' <summary>
    ''' Builds a pipe-delimited choice list for the column of the same name. For example, values A
    ''' and B give "|A|B|". If the lookup throws, the string built so far is returned after the
    ''' message.
    ''' </summary>
    Private Function GetColCmbList(ByVal pfldName As String) As String
        GetColCmbList = "|"

        Try

            ' The query is made against "btrans" for the current menu type, and each row's value
            ' is read from the column named by pfldName.
            For Each dr As DataRow In _Services.GetColComboList("btrans", pfldName, _CONN, _MENU_TYPE).Rows
                GetColCmbList = GetColCmbList & dr(pfldName).ToString() & "|"
            Next

        Catch ex As Exception
            XtraMessageBox.Show("[GetColCmbList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Function

    ''' <summary>
    ''' Chooses the type from the first three letters of the template's type name, in any case. For
    ''' example, "int" and "integer" give Int32, "double" gives Double, and "tinyint" gives Boolean.
    ''' Any other type, such as "varchar" or "decimal", falls to String and is left-aligned.
    ''' </summary>
    Private Sub SetGrdColDataType(ByVal flxGrd As C1.Win.C1FlexGrid.C1FlexGrid, ByVal mCol As Integer, ByVal mDType As String, ByVal pDecimals As Integer)
        With flxGrd
            Select Case Mid(mDType, 1, 3).ToUpper
                Case "int".ToUpper
                    .Cols(mCol).DataType = GetType(System.Int32)
                    .Cols(mCol).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter

                Case "dou".ToUpper 'For Double Data Type
                    .Cols(mCol).DataType = GetType(System.Double)
                    ' Builds a fixed-decimal format. Decimals 2 give "0.00", and decimals 0 give
                    ' "0.".
                    .Cols(mCol).Format = "0." & Replace(Space(pDecimals), " ", "0")
                    .Cols(mCol).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter

                Case "tin".ToUpper 'For Tiny Int Data Type
                    .Cols(mCol).DataType = GetType(System.Boolean)
                    .Cols(mCol).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter

                Case Else
                    .Cols(mCol).DataType = GetType(System.String)
                    .Cols(mCol).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            End Select
        End With


    End Sub

#End Region

End Class
