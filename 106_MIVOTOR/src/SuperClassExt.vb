' Turns SuperClass into a generic data-entry form driven by its child controls: TextGet, SL_LIST,
' SLGrid, AddLessGrid and BSAccBin. On load it registers these controls, wires their focus and
' validation handlers, and opens oMainCursor on cSaveToTbl, filtered by the module code. The base
' class's button events set Madd (0 browse, 1 add, 2 edit). Display, save and delete then walk the
' controls to read or write the header row, detail-grid rows, add/less rows and journal entries.
' nEntryId links all of these. Lookups for linked fields are built as SQL with single-letter table
' aliases and picked through Searchgrid.
Partial Public Class SuperClassExt
    Inherits SuperClass
    ''' <summary>
    ''' Id of the header record in hand. It is 0 after Add, comes from GetnewId when a new record is
    ''' saved, and is read from cBaseIdFldName on display. Grid rows, add/less rows and journal
    ''' points are all saved and deleted under this value.
    ''' </summary>
    Private nEntryId As Integer
    ''' <summary>
    ''' TextGet and SL_LIST controls found directly on the form at load, in Me.Controls order.
    ''' Controls inside group boxes are not added, so they never take the first focus.
    ''' </summary>
    Private aTextGet As New ArrayList
    ''' <summary>
    ''' Save-to field picked at load from the registered TextGets. Spec lists it as the first column
    ''' and uses it to find the picked row again in oMainCursor.
    ''' </summary>
    Private BaseFldName As String
    ''' <summary>
    ''' Next free slot in the field array being built. SaveData keeps advancing it through nested
    ''' group boxes, so it must be 0 before each new array is started.
    ''' </summary>
    Private SaveCtr As Integer
    Private nAscCode As Integer = 69
    ''' <summary>
    ''' These are compared with UCase(TypeName(control)), so they must stay upper case and match the
    ''' control class names exactly.
    ''' </summary>
    Public gTEXTGET As String = "TEXTGET", gSLLIST As String = "SL_LIST" _
    , gSLGRID As String = "SLGRID", gADDLESSGRID As String = "ADDLESSGRID", gBSACCBIN As String = "BSACCBIN"
    ''' <summary>
    ''' Leaf-menu tooltip texts under the MASTER menu. GetMasterMenuList rebuilds the list before
    ''' each master-form search.
    ''' </summary>
    Private aMasterMenu As ArrayList
    ''' <summary>
    ''' OpenSGForm copies these settings onto the form it creates, as its base level, table name and
    ''' base field.
    ''' </summary>
    Public cSubBaseTblId As String = "", cSubBaseTblName As String = "", cSubBaseLvl As String = ""
    ''' <summary>
    ''' OpenSGForm copies these onto every top-level SLGrid of the created form, as SourceTbl and
    ''' SrcLnkFld.
    ''' </summary>
    Public cSubSrcTbl As String = "", cSubSrcLnkFld As String = ""
    ''' <summary>
    ''' OpenSGForm copies these onto the same grids, as SaveToTbl, SaveToFld and SaveLnkFld.
    ''' </summary>
    Public cSubSaveToTbl As String = "", cSubSaveToFld As String = "", cSubSaveToLnkFld As String = ""
    Public oFooterDGV As New System.Windows.Forms.DataGridView
    ''' <summary>
    ''' Filled once at load with the form's SLGrids and AddLessGrids. GridTotal walks these lists,
    ''' not Me.Controls.
    ''' </summary>
    Private aGrid As New ArrayList, aAddless As New ArrayList

    ''' <summary>
    ''' ClearMain resets the form. Cargo is then zeroed on top-level TextGets because Cargo holds
    ''' the linked id that SaveData writes for LINKLIST fields, so an id from the previous record
    ''' would otherwise be saved with the next one.
    ''' </summary>
    Sub ClearForm()
        Dim oObject As Object
        ClearMain(Me)
        For Each oObject In Me.Controls
            If UCase(TypeName(oObject)) = gTEXTGET Then
                CType(oObject, TextGet).Cargo = 0
            End If
        Next
        oMsgBott.Text = ""
    End Sub

    ''' <summary>
    ''' Focuses the first registered control whose TabIndex is 0. When the form was opened as an
    ''' online master with a non-blank cDefValue, that control is also prefilled with the text typed
    ''' in the calling form. If no control has TabIndex 0, nothing is focused.
    ''' </summary>
    Private Sub SetFocusOnFirstObject()
        Dim nCtr As Integer
        For nCtr = 0 To UBound(aTextGet.ToArray)
            If UCase(TypeName(aTextGet.Item(nCtr))) = gTEXTGET Then
                If CType(aTextGet.Item(nCtr), TextGet).TabIndex = 0 Then
                    CType(aTextGet.Item(nCtr), TextGet).SetFocus(True)
                    If Alltrim(cDefValue) <> "" AndAlso mOnLine Then CType(aTextGet.Item(nCtr), TextGet).SetValue = cDefValue
                    Exit For
                End If
            ElseIf UCase(TypeName(aTextGet.Item(nCtr))) = gSLLIST Then
                If CType(aTextGet.Item(nCtr), SL_LIST).TabIndex = 0 Then
                    CType(aTextGet.Item(nCtr), SL_LIST).SetFocus()
                    If Alltrim(cDefValue) <> "" AndAlso mOnLine Then CType(aTextGet.Item(nCtr), SL_LIST).SetValue = cDefValue
                    Exit For
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Madd = 1 marks add mode for AutoExecuteSave and the validators. nEntryId is zeroed before
    ''' LoadAddLess runs, so each add/less grid loads for an entry id of 0 rather than for the last
    ''' record shown.
    ''' </summary>
    Private Sub SuperClassExt_Click_Add() Handles Me.Click_Add
        Madd = 1
        nEntryId = 0
        ShowEditButtons()
        EnableMain(Me)
        ClearForm()
        For Each oObject As Control In Me.Controls
            If UCase(TypeName(oObject)) = gADDLESSGRID Then
                LoadAddLess(oObject)
            End If
        Next
        ' Totals are recomputed after the clear, so footers and gross/final amounts start from the
        ' emptied grids.
        GridTotal()
        SetFocusOnFirstObject()
    End Sub

    Private Sub SuperClassExt_Click_Cancel() Handles Me.Click_Cancel
        AutoCancel()
    End Sub

    Private Sub SuperClassExt_Click_Delete() Handles Me.Click_Delete
        AutoDelete()
    End Sub

    ''' <summary>
    ''' nEntryId is kept from the last AutoDisplay. In edit mode AutoExecuteSave deletes and
    ''' rewrites the children of that id.
    ''' </summary>
    Private Sub SuperClassExt_Click_Edit() Handles Me.Click_Edit
        Madd = 2
        ShowEditButtons()
        EnableMain(Me)
        SetFocusOnFirstObject()
    End Sub

    Private Sub SuperClassExt_Click_Save() Handles Me.Click_Save
        SaveCtr = 0
        AutoExecuteSave()
    End Sub

    ''' <summary>
    ''' Builds a listing of the base table and lets the user pick a row to jump to. The base table
    ''' is aliased by a quoted 0. Each LINKLIST TextGet is left-joined to its source table under a
    ''' quoted counter alias ("1", "2", ...) and shows the source's default field under the
    ''' control's label. Example: base field Code, a plain Name labelled "Name", and a linked Group
    ''' gives: Select Code, "0".Name As [Name], "1".GrpName As [Group] From Items "0" Left Join
    ''' Groups "1" On "1".Id = "0".GroupId Order By 1.
    ''' </summary>
    Private Sub SuperClassExt_Click_Spec() Handles Me.Click_Spec
        Dim cFields As String = "", oTmpCursor As sqlCursor, aFieldList As New ArrayList
        Dim nRetVal As Integer, oTxt As TextGet, oObject As Object, cJoin As String = "", nTblCtr As Integer, cTblAlias As String
        ' Chr(34) is a double quote, so the alias is written as a quoted identifier, "0".
        Dim cZeroAlias As String = Chr(34) & "0" & Chr(34)
        aFieldList.Clear()
        For Each oObject In Me.Controls
            If UCase(TypeName(oObject)) = gTEXTGET Then
                oTxt = CType(oObject, TextGet)
                If oTxt.Whn <> Whn.LINKLIST Then

                    ' The base field is skipped here because it is always placed first in the
                    ' select list.
                    If UCase(Alltrim(oTxt.cSaveToFld)) <> UCase(Alltrim(BaseFldName)) Then
                        If Alltrim(oTxt.LabelText) <> "" Then
                            cFields &= cZeroAlias & "." & oTxt.cSaveToFld & " As [" & Alltrim(oTxt.LabelText) & "], "
                        Else
                            cFields &= cZeroAlias & "." & oTxt.cSaveToFld & ", "
                        End If
                    End If
                Else
                    nTblCtr += 1
                    cTblAlias = Chr(34) & Alltrim(Str(nTblCtr, 14, 0)) & Chr(34)
                    cFields &= cTblAlias & "." & oTxt.SourceTblDefFld & " As [" & Alltrim(oTxt.LabelText) & "], "
                    cJoin &= " Left Join " & oTxt.SourceTbl & " " & cTblAlias & " On " & cTblAlias & "." & oTxt.SourcTblIdFld & " = " & cZeroAlias & "." & oTxt.SaveToFld
                End If
            End If
        Next
        aFieldList.Add(1)
        If Alltrim(cFields) <> "" Then
            ' Drops the trailing ", " and puts a leading comma in its place, because the base
            ' field comes before this list in the select.
            cFields = ", " & Strings.Left(cFields, Len(cFields) - 2)
        End If
        cFields = " Select " & BaseFldName & cFields & " From " & cSaveToTbl & " " & cZeroAlias & " " & cJoin
        ' AddModCondition looks at the query built so far, finds no WHERE, and adds " where <mod
        ' field> = <mod code>". Order By 1 sorts by the base field.
        cFields &= AddModCondition(cFields) & " Order By 1 "
        oTmpCursor = odDatabase.SqlCursor(cFields)
        nRetVal = Searchgrid(oTmpCursor, 1, 1, "Select Data From List", 25, 75, aFieldList, "", False, "")
        If nRetVal > 0 Then
            cFields = BaseFldName & " = " & V2C(oTmpCursor(BaseFldName))
            ' The picked row is found in oMainCursor by its base field value.
            Dim nRec As Integer
            ' Linear search of oMainCursor for the picked base-field value. If no row matches, the
            ' loop ends with the cursor on its last record; an empty cursor is never moved.
            For nRec = 1 To oMainCursor.RecordCount
                oMainCursor.MoveTo(nRec)
                If V2C(oMainCursor(BaseFldName)) = V2C(oTmpCursor(BaseFldName)) Then Exit For
            Next
            ' Called with oMainCursor left on the matched row.
            RecordSet()
        End If
        Donil(oTmpCursor)
    End Sub

    Private Sub SuperClassExt_DisplayData() Handles Me.DisplayData
        AutoDisplay()
    End Sub

    ''' <summary>
    ''' Order matters here. The button lists are filled, buttons are created and shown, and controls
    ''' are disabled. Only then are controls registered and oMainCursor opened, because an online
    ''' open goes straight into Add, which needs the registered controls.
    ''' </summary>
    Private Sub SuperClassExt_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        oMsgBott.TextAlign = ContentAlignment.MiddleLeft
        If mAddBtn = ShowAddBtn.YES Then
            aMainButtons.Add("ADD")
        End If

        If mEditBtn = ShowEditBtn.YES Then
            aMainButtons.Add("EDIT")
        End If

        If mDelBtn = ShowDelBtn.YES Then
            aMainButtons.Add("DELETE")
        End If

        If mSpecBtn = ShowSpecBtn.YES Then
            aMainButtons.Add("SPEC")
        End If

        If mPrintBtn = ShowPrintBtn.YES Then
            aMainButtons.Add("PRINT")
        End If

        ' EXIT is always the last main button, whatever flags are set. The edit-mode set is always
        ' OK then CANCEL.
        aMainButtons.Add("EXIT")
        aEditButtons.Clear()
        aEditButtons.Add("OK")
        aEditButtons.Add("CANCEL")

        ' Sequence of calls, add buttons, show buttons,
        '   cancel to set up buttons and disable controls

        Madd = 0
        AddMainButtons()
        AddEditButtons()
        ShowMainButtons()
        DisableMain(Me)

        ' Both lists are emptied so a second Load does not register controls twice.
        aTextGet.Clear()
        aGrid = New ArrayList

        AddHandler Me.KeyDown, AddressOf Me.MdiChildKeyDown

        ' Initialize all TextGet Controls and SL_List
        Dim oObject As Object
        ' Only top-level controls are visited. Controls inside a group box get no validation or
        ' focus handlers from this loop.
        For Each oObject In Me.Controls

            If UCase(TypeName(oObject)) = gTEXTGET Then

                ' This will add all the textgets to the array

                Dim oTxt As TextGet = CType(oObject, TextGet)
                aTextGet.Add(oTxt)
                ' Records which TextGets carry the gross and final amounts. The add/less grids and
                ' GridTotal work from these.
                If oTxt.ObjType = TextGet.DOCLIST.GROSSAMT Then
                    oGrossAmt = oTxt
                ElseIf oTxt.ObjType = TextGet.DOCLIST.FINALAMT Then
                    oFinalAmt = oTxt
                End If
                ' Validating runs AutoValidate (required, unique, date and master checks); gaining
                ' focus runs AutoWhn (help text, lookup, auto number).
                AddHandler CType(oObject, TextGet).Validating, AddressOf AutoValidate
                ' If the Textget GotFocus Event is called run the sub 
                'AutoWhen 
                AddHandler CType(oObject, TextGet).xGotFocus, AddressOf AutoWhn

            ElseIf UCase(TypeName(oObject)) = gSLLIST Then
                aTextGet.Add(CType(oObject, SL_LIST))
                ' When the list gets the focus
                '   run the subroutine SlListWhn
                AddHandler CType(oObject, SL_LIST).xGotFocus, AddressOf SlListWhn
            ElseIf UCase(TypeName(oObject)) = gBSACCBIN Then
                ' The accounting bin stays hidden. PostAccounting only reads the field names it
                ' holds.
                CType(oObject, BSAccBin).Visible = False
            ElseIf UCase(TypeName(oObject)) = gADDLESSGRID Then
                Dim oAddless As AddLessGrid
                ' The amount controls may be found later in this same loop, so these assignments
                ' are repeated after the loop for every add/less grid.
                oAddless = oObject
                oAddless.oFinalAmt = oFinalAmt
                oAddless.oGrossAmt = oGrossAmt
                AddHandler CType(oObject, AddLessGrid).Enter, AddressOf AutoAddLessWhn
                aAddless.Add(oObject)
            ElseIf UCase(TypeName(oObject)) = gSLGRID Then

                ' The grid's columns are copied out, a hidden read-only numeric LINKEDID column is
                ' appended, and all columns are added back in order. LINKEDID therefore ends up as
                ' the last column. GetGridTotalAmount relies on this when it reads the column
                ' before it.
                Dim aGridCol As New ArrayList(), oSlGrid As SLGrid, nCtr As Integer
                Dim oLinkId As SlGridCol

                oSLGrid = oObject
                aGridCol.Clear()
                For nCtr = 0 To oSlGrid.ColumnCount - 1
                    aGridCol.Add(oSlGrid.Columns.Item(nCtr))
                Next
                oLinkId = New SlGridCol
                oLinkId.GridCellType = SlGridCol.COLTYPE.NUMERIC
                oLinkId.Field = "LINKEDID"
                oLinkId.HeaderText = "LINKEID"
                oLinkId.ReadOnly = True
                ' Fourteen digit positions with no decimals, so a linked id displays as a whole
                ' number.
                oLinkId.Format = "#############0"
                oLinkId.HeaderText = "LINKEDID"
                oLinkId.HeaderCaption = "LINKEDID"
                oLinkId.DummyCOl = "Y"
                oLinkId.Visible = False
                aGridCol.Add(oLinkId)
                oSlGrid.Columns.Clear()
                For nCtr = 0 To UBound(aGridCol.ToArray)
                    oSlGrid.AddCol(CType(aGridCol.Item(nCtr), SlGridCol), nCtr)
                    ' A grid column marked GROSSAMT replaces any gross-amount TextGet found
                    ' earlier, so the add/less grids then read the gross amount from the grid.
                    If aGridCol.Item(nCtr).ObjType = DOCLIST.GROSSAMT Then
                        oGrossAmt = aGridCol.Item(nCtr)
                    End If
                Next
                ' With StandardTab off, Tab moves between cells of the grid instead of leaving it.
                CType(oObject, SLGrid).StandardTab = False
                ' Two KeyDown handlers are attached, GridColWhn and GridKeyBoard, so both run for
                ' every key pressed in the grid.
                AddHandler CType(oObject, SLGrid).KeyDown, AddressOf GridColWhn
                AddHandler CType(oObject, SLGrid).CellValidating, AddressOf GridColVld
                AddHandler CType(oObject, SLGrid).Validating, AddressOf GridVld
                AddHandler CType(oObject, SLGrid).KeyDown, AddressOf GridKeyBoard
                CType(oObject, SLGrid).CreateFooter()
                aGrid.Add(CType(oObject, SLGrid))
            End If
        Next

        ' Second pass so each add/less grid gets the final gross and final amount controls,
        ' including ones registered after it in the loop above.
        For nCtr As Integer = 0 To UBound(aAddless.ToArray)
            Dim oAddless As AddLessGrid
            oAddless = aAddless.Item(nCtr)
            oAddless.oFinalAmt = oFinalAmt
            oAddless.oGrossAmt = oGrossAmt
        Next

        ' Find the base field name
        For nCtr As Integer = 0 To UBound(aTextGet.ToArray)
            If UCase(TypeName(aTextGet.Item(nCtr))) = gTEXTGET Then
                ' The first TextGet that either has TabIndex 0 or is not a DOCNO control becomes
                ' the base field. If no TextGet qualifies, BaseFldName stays unset.
                If CType(aTextGet.Item(nCtr), TextGet).TabIndex = 0 _
                Or CType(aTextGet.Item(nCtr), TextGet).ControlType <> TextGet.DOCLIST.DOCNO Then
                    BaseFldName = CType(aTextGet.Item(nCtr), TextGet).cSaveToFld
                    Exit For
                End If
            End If
        Next
        aMasterMenu = New ArrayList

        ' Initialize cModCode and the Module Descriptor Field
        cModCode = ModuleCode
        ' The module code and its field must be set before AddModCondition is used in the query
        ' below, since an empty cModCodeFld leaves every query without a module filter.
        cModCodeFld = ModCodeFld

        ' Create a cursor from our base table and record set

        Try
            Dim cTmpQuery As String
            ' Example: with cModCodeFld ModCd and cModCode SAL, this becomes " Select * From
            ' <table> where ModCd = " followed by V2C of SAL.
            cTmpQuery = " Select * From " & cSaveToTbl
            cTmpQuery &= AddModCondition(cTmpQuery)
            oMainCursor = odDatabase.SqlCursor(cTmpQuery)
            RecordSet()
            ' A form opened through OpenOnLineMaster goes straight into add mode, so the user can
            ' create the missing master record.
            If mOnLine Then
                SuperClassExt_Click_Add()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MessageBoxButtons.OK, "GARRETRA", MessageBoxIcon.Error)
            ' Without a main cursor the form can do nothing; a failed display leaves the rest usable.
            If oMainCursor Is Nothing Then Me.BeginInvoke(New MethodInvoker(AddressOf Close))
        End Try
    End Sub

    Private Sub MdiChildKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Escape Then
        End If
    End Sub

    ''' <summary>
    ''' Returns an empty string when there is no module field. Otherwise it returns the module
    ''' filter, starting with " and " if the given text contains WHERE anywhere (case-insensitive
    ''' substring) and " where " if not. AutoValidate passes "WHERE" to get an and-clause; AutoWhn
    ''' passes "" to get a where-clause.
    ''' </summary>
    Private Function AddModCondition(ByVal str As String) As String
        AddModCondition = ""
        If cModCodeFld <> "" Then
            AddModCondition = AddModCondition & JoinOperator(str) & cModCodeFld & " = " & V2C(cModCode)
        End If
    End Function

    Private Function JoinOperator(ByVal str As String) As String
        If InStr(UCase(str), "WHERE") > 0 Then
            str = " and "
        Else
            str = " where "
        End If
        Return str
    End Function

    ''' <summary>
    ''' Removes everything stored under nEntryId outside the header row, for top-level controls: for
    ''' SLGrids the detail rows, for add/less grids their rows, for the accounting bin its journal
    ''' point. ModLinkDelete must run before the row delete, because it reads the saved rows to
    ''' reverse the updates they made in linked tables.
    ''' </summary>
    Private Sub EditDelete()

        Dim oObject As Object, cQuery As String
        For Each oObject In Me.Controls
            If UCase(TypeName(oObject)) = gSLGRID Then
                Dim oGrid As SLGrid = oObject
                ModLinkDelete(oGrid)
                cQuery = " Delete From " & oGrid.SaveToTbl & " Where " & oGrid.SaveLnkFld & " = " & V2C(nEntryId)
                DatabaseExecute(odDatabase, cQuery)
            ElseIf UCase(TypeName(oObject)) = gADDLESSGRID Then
                Dim oAddless As AddLessGrid = oObject
                oAddless.cModCode = cModCode
                oAddless.nEntryId = nEntryId
                oAddless.DeleteAddless()
            ElseIf UCase(TypeName(oObject)) = gBSACCBIN Then
                oAccounts.DelJournalPoint(cModCode, nEntryId)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Save order: get an id or clear old children, collect header fields, write the header row,
    ''' post the journal, save add/less rows, then insert grid rows. Example array for a new record:
    ''' {Name, Silk, 0, 0}, {GroupId, 7, 0, 0}, {&lt;id field&gt;, 42, 0, 0}, {ModCd, SAL, 0, 0}.
    ''' The linked GroupId is saved as its Cargo id, not its displayed text.
    ''' </summary>
    Private Sub AutoExecuteSave()
        Dim aField()() As String = Nothing
        SaveCtr = 0
        Dim cQuery As String, nLength As Integer = 0
        oMsgBott.Text = "Saving Information...."
        ' An edit keeps the same nEntryId. Grid rows, add/less rows and the journal point are
        ' deleted here and written again below, like a new record.
        If Madd = 1 Then
            nEntryId = GetnewId()
        Else
            EditDelete()
        End If
        SaveData(Me, aField)
        If UBound(aField) >= 0 Then
            ' After SaveData, SaveCtr equals the number of fields collected, so slot SaveCtr
            ' appends the base id after them. The module code goes into the slot after that.
            ReDim Preserve aField(SaveCtr)
            aField(SaveCtr) = New String() {cBaseIdFldName, nEntryId, 0, 0}
            If Alltrim(cModCodeFld) <> "" Then
                ReDim Preserve aField(SaveCtr + 1)
                aField(SaveCtr + 1) = New String() {cModCodeFld, cModCode, 0, 0}
            End If
            ' Madd = 1 asks PrepareStatement for an insert. Otherwise the where clause on the base
            ' id selects the row to update.
            cQuery = PrepareStatement(Madd = 1, cSaveToTbl, aField, " Where " & cBaseIdFldName & " = " & V2C(nEntryId))
            DatabaseExecute(odDatabase, cQuery)
        End If
        PostAccounting()
        ' Only the first add/less grid on the form is saved (Exit For), with the id and module
        ' code of this record.
        For Each oObject As Control In Me.Controls
            If UCase(TypeName(oObject)) = gADDLESSGRID Then
                Dim oAddless As AddLessGrid = CType(oObject, AddLessGrid)
                oAddless.nEntryId = nEntryId
                oAddless.cModCode = cModCode
                oAddless.SaveData()
                Exit For
            End If
        Next
        ' Reset because SaveDataForGrid builds each row's field array through the same counter.
        SaveCtr = 0
        SaveDataForGrid(Me)
        If Madd = 1 Then
            ' mEntryId is what OpenOnLineMaster reads after the dialog closes. A record added
            ' online therefore hands its new id back to the calling field.
            mEntryId = nEntryId
            oMainCursor.Refresh()
            oMainCursor.MoveLast()
            ' An online master closes right after saving. Otherwise the user chooses between a new
            ' entry and going back to browse mode.
            If mOnLine Then
                Close()

            Else
                If MsgBox("Entry Saved Successfully" & Chr(13) & Chr(10) & _
                          " Proceed with new entry ", MessageBoxButtons.YesNo, "GARRETRA", MessageBoxIcon.Asterisk) = MsgBoxResult.Yes Then
                    SuperClassExt_Click_Add()
                Else
                    AutoCancel()
                End If
            End If
        Else
            MsgBox("Entry Updated Successfully", MessageBoxButtons.OK, "GARRETRA", MessageBoxIcon.Asterisk)
            oMainCursor.Refresh()
            oMainCursor.MoveLast()
            AutoCancel()
        End If
    End Sub

    ''' <summary>
    ''' For each accounting bin, the bin's properties hold save-to field names. GetObject finds the
    ''' form control or grid column that saves to each name, and the values are read from it. Debit
    ''' and credit accounts come from Cargo, the linked ids; the rest come from Value. The entry is
    ''' posted under cModCode and nEntryId, the same pair EditDelete passes to DelJournalPoint.
    ''' </summary>
    Sub PostAccounting()
        Dim nBillNo As Integer = 0, cBillChr As String = "", nDocNo As Integer = 0, cDocChr As String = ""
        Dim nDrAcc As Integer = 0, nCrAcc As Integer = 0, dAccDate As Date = Nothing, nAccAmt As Double = 0.0
        Dim oAcc As BSAccBin
        For Each oControl As Object In Me.Controls
            If UCase(TypeName(oControl)) = gBSACCBIN Then
                oAcc = CType(oControl, BSAccBin)
                nBillNo = GetObject(oAcc.SerialNo).Value
                cBillChr = GetObject(oAcc.SerialChr).Value
                nDocNo = GetObject(oAcc.BillNo).Value
                cDocChr = GetObject(oAcc.BillChr).Value
                nDrAcc = GetObject(oAcc.DrAcc).Cargo
                nCrAcc = GetObject(oAcc.CrAcc).Cargo
                dAccDate = GetObject(oAcc.AccDate).Value
                nAccAmt = GetObject(oAcc.NetAmount).Value
                oAccounts.nBillNo = nBillNo
                oAccounts.cBillChr = cBillChr
                oAccounts.dDate = dAccDate
                oAccounts.nDocNo = nDocNo
                oAccounts.cDocChr = cDocChr
                oAccounts.nDrAc = nDrAcc
                oAccounts.nCrAc = nCrAcc
                oAccounts.nAmount = nAccAmt
                oAccounts.cCode = cModCode
                oAccounts.nPoint = nEntryId
                oAccounts.AddToJournal()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Appends one {field, value, 0, 0} entry per TextGet or SL_LIST, recursing into group boxes.
    ''' The array is ByRef and grows with ReDim Preserve, and SaveCtr is shared, so nested fields
    ''' continue the same sequence.
    ''' </summary>
    Sub SaveData(ByVal Frm As Control, ByRef aField()() As String)
        Dim aWhn As Whn
        For Each oControl As Object In Frm.Controls
            If UCase(TypeName(oControl)) = gTEXTGET Then
                aWhn = CType(oControl, TextGet).Whn
                ReDim Preserve aField(SaveCtr)
                ' A linked field stores the id held in Cargo, not the text shown to the user.
                If aWhn = Whn.LINKLIST Then
                    aField(SaveCtr) = New String() {CType(oControl, TextGet).cSaveToFld, CType(oControl, TextGet).Cargo, 0, 0}
                Else
                    ' Date fields carry a fifth element "D" so PrepareStatement can tell them from
                    ' plain text.
                    If CType(oControl, TextGet).AllowKeys = TextGet.AllowedKeys.DDATE Then
                        aField(SaveCtr) = New String() {CType(oControl, TextGet).cSaveToFld, CType(oControl, TextGet).Value, 0, 0, "D"}
                    Else
                        aField(SaveCtr) = New String() {CType(oControl, TextGet).cSaveToFld, CType(oControl, TextGet).Value, 0, 0}
                    End If
                End If
                SaveCtr += 1
            ElseIf UCase(TypeName(oControl)) = gSLLIST Then
                ReDim Preserve aField(SaveCtr)
                aField(SaveCtr) = New String() {CType(oControl, SL_LIST).cSaveToFld, CType(oControl, SL_LIST).Value, 0, 0}
                SaveCtr += 1
            ElseIf UCase(TypeName(oControl)) = "GROUPBOX" Then
                SaveData(CType(oControl, Control), aField)
            End If
        Next
    End Sub

    ''' <summary>
    ''' The trimmed text of every column in row nRowIndex is joined, hidden LINKEDID and id columns
    ''' included. The row counts as blank only when all of them are empty.
    ''' </summary>
    Private Function IsRowBlank(ByVal oGrid As SLGrid) As Boolean
        Dim nColCtr As Integer, cValue As String = ""
        IsRowBlank = False
        For nColCtr = 0 To oGrid.ColumnCount - 1
            If Alltrim(oGrid.Item(nColCtr, oGrid.nRowIndex).Value) <> "" Then
                cValue &= Alltrim(oGrid.Item(nColCtr, oGrid.nRowIndex).Value)
            End If
        Next
        If Alltrim(cValue) = "" Then
            IsRowBlank = True
        Else
            IsRowBlank = False
        End If
    End Function

    ''' <summary>
    ''' Inserts each non-blank row of every top-level SLGrid as a new row, then applies that row's
    ''' linked-table updates. Edits rely on EditDelete having removed the old rows first. Example
    ''' row: Item (linked, Item_ID 12) and Qty 5 give {ItemId, 12}, {Qty, 5}, {&lt;row id field&gt;,
    ''' new id}, {&lt;link field&gt;, 42}.
    ''' </summary>
    Sub SaveDataForGrid(ByVal Frm As Control)
        Dim aWhn As Whn, aField()() As String
        Dim cColFld As String = "", cSaveLnkFld As String = ""
        For Each oObject As Object In Frm.Controls
            If UCase(TypeName(oObject)) = gSLGRID Then
                Dim oGrid As SLGrid = oObject
                Dim oColumn As SlGridCol, nRowCtr As Integer, nColCtr As Integer
                Dim cQry As String

                cColFld = oGrid.SaveToFld
                cSaveLnkFld = oGrid.SaveLnkFld
                For nRowCtr = 0 To oGrid.RowCount - 1
                    ' Each row starts a fresh field list. The first ReDim Preserve shrinks the
                    ' array back to one slot, dropping the previous row's entries.
                    SaveCtr = 0
                    oGrid.nRowIndex = nRowCtr
                    If Not IsRowBlank(oGrid) Then
                        For nColCtr = 0 To oGrid.ColumnCount - 1
                            oColumn = oGrid.Columns.Item(nColCtr)
                            ' The hidden dummy columns and LINKEDID are not saved as fields. A
                            ' query column's link value is taken from the LinkedId cell below.
                            If oColumn.DummyCOl <> "Y" And UCase(Alltrim(oColumn.Field)) <> "LINKEDID" Then
                                ReDim Preserve aField(SaveCtr)
                                aWhn = oColumn.Whn
                                ' Linked columns save the numeric id from the companion Field_ID
                                ' cell. Query columns save the LinkedId cell.
                                If aWhn = Whn.LINKLIST Then
                                    aField(SaveCtr) = New String() {oColumn.SaveToFld, Val(oGrid.Item(oColumn.Field & "_ID", oGrid.nRowIndex).Value), 0, 0}
                                ElseIf aWhn = Whn.QUERY Then
                                    aField(SaveCtr) = New String() {oColumn.SaveToFld, Val(oGrid.Item("LinkedId", oGrid.nRowIndex).Value), 0, 0}
                                Else
                                    ' Database nulls become "" for character columns and 0 for
                                    ' numeric ones. Other numeric values go through Val, so
                                    ' non-numeric text is saved as 0.
                                    If IsDBNull(oGrid.Item(oColumn.Field, oGrid.nRowIndex).Value) AndAlso oColumn.GridCellType = SlGridCol.COLTYPE.CHARACTER Then
                                        aField(SaveCtr) = New String() {oColumn.SaveToFld, "", 0, 0}
                                    ElseIf IsDBNull(oGrid.Item(oColumn.Field, oGrid.nRowIndex).Value) AndAlso oColumn.GridCellType = SlGridCol.COLTYPE.NUMERIC Then
                                        aField(SaveCtr) = New String() {oColumn.SaveToFld, 0, 0, 0}
                                    ElseIf oColumn.GridCellType = SlGridCol.COLTYPE.NUMERIC Then
                                        aField(SaveCtr) = New String() {oColumn.SaveToFld, Val(oGrid.Item(oColumn.Index, oGrid.nRowIndex).Value), 0, 0}
                                    Else
                                        aField(SaveCtr) = New String() {oColumn.SaveToFld, oGrid.Item(oColumn.Index, oGrid.nRowIndex).Value, 0, 0}
                                    End If
                                End If
                                SaveCtr += 1
                            End If
                        Next
                        ReDim Preserve aField(SaveCtr)
                        ' Every inserted row gets a new id from GetnewId and is tied to the header
                        ' through the grid's link field.
                        aField(SaveCtr) = New String() {cColFld, GetnewId(), 0, 0}
                        SaveCtr += 1
                        ReDim Preserve aField(SaveCtr)
                        aField(SaveCtr) = New String() {cSaveLnkFld, nEntryId, 0, 0}
                        cQry = PrepareStatement(True, oGrid.SaveToTbl, aField, " ")
                        DatabaseExecute(odDatabase, cQry)
                        ModLinkUpdate(oGrid, nRowCtr)
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' For the given row, each QUERY column is paired with every column whose BaseUpdtLink names
    ''' that QUERY column's save field. For each pair with an UpdtFld, an update of UpdtTbl is run,
    ''' passing the cell value with 1, or -1 when AddOp is "-", filtered on the QUERY column's
    ''' LnkIdFld1 = the row's LinkedId. Example: Qty 5, AddOp "+", LinkedId 31 gives an update of
    ''' RecvQty with {RecvQty, 5, 0, 1} where OrdId = 31. Any other control type is ignored.
    ''' </summary>
    Sub ModLinkUpdate(ByVal oControl As Object, ByVal nRowIndex As Integer)
        If UCase(TypeName(oControl)) = gSLGRID Then
            Dim oGrid As SLGrid = CType(oControl, SLGrid), oQryCOl As SlGridCol, oChkCol As SlGridCol, nColCtr As Integer
            Dim nQryVal As Integer = 0, cQryFld As String = "", nGrdCol As Integer, cQry As String
            Dim cFilterQuery As String, aField()() As String, oData As Object
            oGrid.nRowIndex = nRowIndex
            For nColCtr = 0 To oGrid.ColumnCount - 1
                oQryCOl = oGrid.Columns.Item(nColCtr)
                If oQryCOl.Whn = Whn.QUERY Then
                    cQryFld = UCase(Alltrim(oQryCOl.SaveToFld))
                    For nGrdCol = 0 To oGrid.ColumnCount - 1
                        oChkCol = oGrid.Columns.Item(nGrdCol)
                        If UCase(Alltrim(oChkCol.BaseUpdtLink)) = cQryFld Then
                            If oChkCol.GridCellType = SlGridCol.COLTYPE.NUMERIC Then
                                oData = Val(oGrid.Item(oChkCol.Field, oGrid.nRowIndex).Value)
                            Else
                                oData = Alltrim(oGrid.Item(oChkCol.Field, oGrid.nRowIndex).Value)
                            End If
                            If Alltrim(oChkCol.UpdtFld) <> "" Then
                                ReDim aField(0)
                                aField(0) = New String() {oChkCol.UpdtFld, oData, 0, IIf(Alltrim(oChkCol.AddOp) = "-", -1, 1)}
                                cFilterQuery = " Where " & oQryCOl.LnkIdFld1 & " = " & V2C(Val(oGrid.Item("LinkedId", oGrid.nRowIndex).Value))
                                cQry = PrepareStatement(False, oChkCol.UpdtTbl, aField, cFilterQuery)
                                DatabaseExecute(odDatabase, cQry)
                            End If
                        End If
                    Next
                End If
            Next
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Reverses the ModLinkUpdate work for all rows saved under nEntryId. It uses the same column
    ''' pairing as ModLinkUpdate but reads values from the stored rows, not the grid. The sign comes
    ''' from DelOp instead of AddOp, and the filter uses the stored value of the QUERY column's save
    ''' field.
    ''' </summary>
    Sub ModLinkDelete(ByVal oControl As Object)
        If UCase(TypeName(oControl)) = gSLGRID Then
            Dim oGrid As SLGrid = CType(oControl, SLGrid), oQryCOl As SlGridCol, oChkCol As SlGridCol, nColCtr As Integer
            Dim nQryVal As Object, cQryFld As String = "", nGrdCol As Integer, cQry As String
            Dim cFilterQuery As String, aField()() As String
            oGrid.nRowIndex = nGrdCol
            Dim oCursor As sqlCursor, cQuery As String
            cQuery = " Select * From  " & oGrid.SaveToTbl & " Where " & oGrid.SaveLnkFld & " = " & V2C(nEntryId)
            oCursor = odDatabase.SqlCursor(cQuery)
            While Not oCursor.Eof
                For nColCtr = 0 To oGrid.ColumnCount - 1
                    oQryCOl = oGrid.Columns.Item(nColCtr)
                    If oQryCOl.Whn = Whn.QUERY Then
                        cQryFld = UCase(Alltrim(oQryCOl.SaveToFld))
                        For nGrdCol = 0 To oGrid.ColumnCount - 1
                            oChkCol = oGrid.Columns.Item(nGrdCol)
                            If UCase(Alltrim(oChkCol.BaseUpdtLink)) = cQryFld Then
                                nQryVal = oCursor.Item(oChkCol.SaveToFld)
                                If Alltrim(oChkCol.UpdtFld) <> "" Then
                                    ReDim aField(0)
                                    aField(0) = New String() {oChkCol.UpdtFld, nQryVal, 0, IIf(Alltrim(oChkCol.DelOp) = "-", -1, 1)}
                                    cFilterQuery = " Where " & oQryCOl.LnkIdFld1 & " = " & V2C(oCursor.Item(oQryCOl.SaveToFld))
                                    cQry = PrepareStatement(False, oChkCol.UpdtTbl, aField, cFilterQuery)
                                    DatabaseExecute(odDatabase, cQry)
                                End If
                            End If
                        Next
                    End If
                Next
                oCursor.MoveNext()
            End While
            oCursor.Close()
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then removes the children before the header row. It then refreshes
    ''' oMainCursor and moves it to its last record before calling RecordSet. The id deleted is the
    ''' one set by the last AutoDisplay.
    ''' </summary>
    Private Sub AutoDelete()
        Dim cQuery As String
        If MsgBox("Do you want to delete this record ?", MessageBoxButtons.YesNo, "Delete Confirmation", MessageBoxIcon.Asterisk) = _
        MsgBoxResult.Yes Then
            EditDelete()
            cQuery = " Delete From  " & cSaveToTbl & "  Where " & cBaseIdFldName & " = " & _
                          V2C(nEntryId)
            DatabaseExecute(odDatabase, cQuery)
            oMainCursor.Refresh()
            oMainCursor.MoveLast()
            RecordSet()
            MsgBox("Record Deleted Sucessfully", MessageBoxButtons.OK, "GARRETRA", MessageBoxIcon.Asterisk)
        End If

    End Sub

    ''' <summary>
    ''' nEntryId must be read from the current row before LoadData, because the grid query and the
    ''' add/less grids load by it.
    ''' </summary>
    Private Sub AutoDisplay()
        ClearForm()
        nEntryId = oMainCursor(cBaseIdFldName)
        LoadData(Me)
        GridTotal()
    End Sub

    ''' <summary>
    ''' Fills controls from the current oMainCursor row, recursing into group boxes. Linked fields
    ''' get the stored id in Cargo, then their display text from the source table through
    ''' SetLinkedData. SLGrids are cleared and refilled from BuildGridDispQry, one grid row per
    ''' result row.
    ''' </summary>
    Sub LoadData(ByVal frmControl As Object)
        Dim aWhn As Whn
        For Each oObject As Object In frmControl.Controls
            If UCase(TypeName(oObject)) = gTEXTGET Then
                aWhn = CType(oObject, TextGet).Whn
                ' see if an object is a normal object such as a normal text 
                ' field or a list field with ties to another file 
                If aWhn = Whn.LINKLIST Then
                    CType(oObject, TextGet).Cargo = oMainCursor.Item(CType(oObject, TextGet).cSaveToFld)
                    SetLinkedData(CType(oObject, TextGet))
                Else
                    CType(oObject, TextGet).SetValue = oMainCursor.Item(CType(oObject, TextGet).cSaveToFld)
                End If
            ElseIf UCase(TypeName(oObject)) = gSLLIST Then
                CType(oObject, SL_LIST).SetValue = oMainCursor.Item(CType(oObject, SL_LIST).cSaveToFld)
            ElseIf UCase(TypeName(oObject)) = "GROUPBOX" Then
                LoadData(oObject)
            ElseIf UCase(TypeName(oObject)) = gADDLESSGRID Then
                LoadAddLess(CType(oObject, Control))
            ElseIf UCase(TypeName(oObject)) = gSLGRID Then
                Dim oSlGrid As SLGrid, cQuery As String, oTmpCursor As sqlCursor, nColCtr As Integer
                Dim oSlGridCol As SlGridCol
                oSlGrid = CType(oObject, SLGrid)
                cQuery = BuildGridDispQry(CType(oObject, SLGrid))
                oTmpCursor = odDatabase.SqlCursor(cQuery)
                oSlGrid.ClearGrid()
                While Not oTmpCursor.Eof
                    oSlGrid.AddRow(0) = 1
                    ' The grid row index is the cursor's RecNo minus one.
                    oSlGrid.nRowIndex = oTmpCursor.RecNo - 1
                    For nColCtr = 0 To oSlGrid.ColumnCount - 1
                        oSlGridCol = oSlGrid.Columns(nColCtr)
                        If oSlGridCol.DummyCOl <> "Y" And UCase(Alltrim(oSlGridCol.Field)) <> "LINKEDID" Then
                            If oSlGridCol.Whn = Whn.LINKLIST Then
                                ' Column names match BuildGridDispQry: the source default field is
                                ' aliased as the save field, and the source id as save field plus
                                ' _ID.
                                oSlGrid(oSlGridCol.Field & "_ID", oSlGrid.nRowIndex).Value = _
                                oTmpCursor.Item(oSlGridCol.SaveToFld & "_ID")
                                oSlGrid(oSlGridCol.Field, oSlGrid.nRowIndex).Value = _
                                oTmpCursor.Item(oSlGridCol.SaveToFld)
                            ElseIf oSlGridCol.Whn = Whn.QUERY Then
                                ' For a query column the grid shows the source's default field,
                                ' and the hidden LINKEDID cell keeps the stored link value.
                                oSlGrid(oSlGridCol.Field, oSlGrid.nRowIndex).Value = _
                                oTmpCursor.Item(oSlGridCol.SourceTblDefFld)
                                oSlGrid("LINKEDID", oSlGrid.nRowIndex).Value = _
                                oTmpCursor.Item("LINKEDID")
                            Else
                                oSlGrid(oSlGridCol.Field, oSlGrid.nRowIndex).Value = _
                                oTmpCursor.Item(oSlGridCol.SaveToFld)
                            End If
                        End If
                    Next
                    oTmpCursor.MoveNext()
                End While
                oTmpCursor.Close()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Passes the current module code, entry id and mode before LoadAddless. Callers must set
    ''' nEntryId before calling this.
    ''' </summary>
    Private Sub LoadAddLess(ByVal ctrl As Control)
        Dim oAddLess As AddLessGrid
        oAddLess = CType(ctrl, AddLessGrid)
        oAddLess.cModCode = cModCode
        oAddLess.nEntryId = nEntryId
        oAddLess.mAdd = Madd
        oAddLess.LoadAddless()
    End Sub

    ''' <summary>
    ''' Builds the display query for one grid's saved rows. Example: SaveToTbl SaleDet (alias b), a
    ''' linked Item column on Items (alias c) and a plain Qty give: Select b.DetId As _EntryId,
    ''' b.SaleId As LinkFld, c.Name As ItemId, c.Id As [ItemId_ID], b.Qty From SaleDet b Left Join
    ''' Items c On c.Id = b.ItemId Where b.SaleId = &lt;nEntryId&gt;.
    ''' </summary>
    Private Function BuildGridDispQry(ByVal oGrid As SLGrid) As String
        Dim cQry As String = "", cFields As String = "", nCtr As Integer, cJoin As String = ""
        Dim oSlGridCol As SlGridCol, nChr As Integer = 97, aTblAlias()() As String = Nothing, cSrcTbl As String = ""
        Dim cBaseAlias As String = "", cLnkAlias As String = ""
        cBaseAlias = GetAlias(oGrid.SaveToTbl, aTblAlias, nChr)
        For nCtr = 0 To oGrid.ColumnCount - 1
            oSlGridCol = oGrid.Columns.Item(nCtr)
            If oSlGridCol.DummyCOl <> "Y" Then
                If oSlGridCol.Whn = Whn.LINKLIST Then
                    cSrcTbl = GetAlias(oSlGridCol.SourceTbl, aTblAlias, nChr)
                    If Alltrim(cFields) <> "" Then
                        cFields &= ", "
                    End If
                    cJoin &= " Left Join " & oSlGridCol.SourceTbl & " " & cSrcTbl & " On " & cSrcTbl & "." & _
                    oSlGridCol.SourcTblIdFld & " = " & cBaseAlias & "." & oSlGridCol.SaveToFld
                    cFields &= cSrcTbl & "." & oSlGridCol.SourceTblDefFld & " As " & oSlGridCol.SaveToFld & _
                        ", " & cSrcTbl & "." & oSlGridCol.SourcTblIdFld & " As [" & oSlGridCol.SaveToFld & "_ID]"
                ElseIf oSlGridCol.Whn = Whn.QUERY Then
                    ' A query column joins two levels. The link table is joined on LnkIdFld1 = the
                    ' base save field, and the source table is joined through the link table's
                    ' LnkDefFld1.
                    cLnkAlias = GetAlias(oSlGridCol.LnkTbl1, aTblAlias, nChr)
                    cJoin &= " Left Join " & oSlGridCol.LnkTbl1 & " " & cLnkAlias & " On " & cLnkAlias & "." & _
                    oSlGridCol.LnkIdFld1 & " = " & cBaseAlias & "." & oSlGridCol.SaveToFld
                    cSrcTbl = GetAlias(oSlGridCol.SourceTbl, aTblAlias, nChr)
                    cJoin &= " Left Join " & oSlGridCol.SourceTbl & " " & cSrcTbl & " On " & cSrcTbl & "." & _
                    oSlGridCol.SourcTblIdFld & " = " & cLnkAlias & "." & oSlGridCol.LnkDefFld1
                    If cFields.Equals("") Then
                        cFields &= cBaseAlias & "." & oSlGridCol.SaveToFld & " As LINKEDID, " & _
                        cSrcTbl & "." & oSlGridCol.SourceTblDefFld
                    Else
                        cFields &= "," & cBaseAlias & "." & oSlGridCol.SaveToFld & " As LINKEDID, " & _
                        cSrcTbl & "." & oSlGridCol.SourceTblDefFld
                    End If
                Else
                    ' Plain columns with no save field are left out of the select.
                    If Alltrim(oSlGridCol.SaveToFld) <> "" Then
                        If Alltrim(cFields) <> "" Then
                            cFields &= ", "
                        End If
                        cFields &= cBaseAlias & "." & oSlGridCol.SaveToFld
                    End If
                End If
            End If
        Next
        cQry = " Select " & cBaseAlias & "." & oGrid.SaveToFld & " As _EntryId, " & cBaseAlias & _
        "." & oGrid.SaveLnkFld & " As LinkFld, " & cFields & " From " & oGrid.SaveToTbl & " " & _
          cBaseAlias & cJoin & " Where " & cBaseAlias & "." & oGrid.SaveLnkFld & " = " & V2C(nEntryId)
        Return cQry
    End Function

    ''' <summary>
    ''' Returns the alias already given to a table (matched case-insensitively), or adds a new entry
    ''' with the next letter. Both the table and the counter are ByRef, so aliases hold across calls
    ''' while one query is built. Example: starting at 97, Items gets b, Groups gets c, and items
    ''' again gets b.
    ''' </summary>
    Private Function GetAlias(ByVal cTable As String, ByRef aTableAlias()() As String, _
        ByRef nChr As Integer) As String
        Dim nCtr As Integer, lShow As Boolean = True, nSize As Integer
        If TypeName(aTableAlias) <> "Nothing" Then
            For nCtr = 0 To UBound(aTableAlias)
                If UCase(Alltrim(aTableAlias(nCtr)(0))) = UCase(Alltrim(cTable)) Then
                    GetAlias = aTableAlias(nCtr)(1)
                    lShow = False
                    Exit For
                End If
            Next
        End If
        If lShow Then
            If TypeName(aTableAlias) = "Nothing" Then
                ReDim Preserve aTableAlias(0)
                nSize = 0
            Else
                nSize = UBound(aTableAlias) + 1
                ReDim Preserve aTableAlias(nSize)
            End If
            nChr += 1
            aTableAlias(nSize) = New String() {UCase(Alltrim(cTable)), Chr(nChr)}
            GetAlias = Chr(nChr)
        End If
    End Function

    ''' <summary>
    ''' Builds the lookup query in display mode, which drops the filter and restricts it to the id
    ''' in Cargo. The first column, the source default field, becomes the text shown.
    ''' </summary>
    Private Sub SetLinkedData(ByVal Ctrl As Object)
        Dim cQuery As String, oCursor As sqlCursor
        cQuery = BuildLinkQuery(Ctrl, True, False)
        oCursor = odDatabase.SqlCursor(cQuery)
        CType(Ctrl, TextGet).SetValue = oCursor.Item(0)
        Donil(oCursor)
    End Sub

    Private Sub AutoCancel()
        ' Handler for canceling the edit event
        Madd = 0
        ' Madd = 0 turns off the unique check, the grid lookups and the tab handling, all of which
        ' test Madd > 0. RecordSet is then called with oMainCursor where it was.
        ShowMainButtons()
        DisableMain(Me)
        RecordSet()

    End Sub

    ''' <summary>
    ''' Checks run in order: date format, then unique or mandatory, then master lookup. Because
    ''' e.Cancel is assigned again in later checks, a later result replaces an earlier one. A linked
    ''' field with text always ends with the master check's result.
    ''' </summary>
    Sub AutoValidate(ByVal Sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Dim cValue As String = CType(Sender, TextGet).Value()
        Dim cFld As String = CType(Sender, TextGet).SaveToFld()
        Dim [cType] As Valid = CType(Sender, TextGet).cValid, oTmp As TextGet
        oTmp = CType(Sender, TextGet)
        If oTmp.AllowKeys = TextGet.AllowedKeys.DDATE Then
            e.Cancel = Not CheckDateValidation(oTmp.Value, False)
            If e.Cancel Then
                oTmp.SetValue = ""
                oTmp.SetTollTip("Invalid Date")
            End If
        End If
        ' Uniqueness is only checked while adding or editing. AddModCondition("WHERE") gives an
        ' and-clause, so the check is limited to this module's rows.
        If [cType] = Valid.UNIQUE AndAlso Madd > 0 Then
            If Empty(cValue, "C") Then
                oTmp.SetTollTip(oTmp.HelpToolTip)
                e.Cancel = True
            Else
                e.Cancel = Not BsUnique(cSaveToTbl, cFld, cBaseIdFldName, cValue, Madd, oMainCursor, _
                                        AddModCondition("WHERE"))
            End If
        ElseIf CType(Sender, TextGet).Mandatory = Required.YES Then
            If CType(Sender, TextGet).AllowKeys = TextGet.AllowedKeys.NUMBERS Then
                ' For numeric mandatory fields, any value that Val reads as zero, such as "0.00",
                ' counts as blank.
                If Val(cValue) = 0 Then
                    oTmp.SetTollTip("Input can not be blank")
                    e.Cancel = True
                End If
            ElseIf CType(Sender, TextGet).AllowKeys = TextGet.AllowedKeys.DDATE Or _
            CType(Sender, TextGet).AllowKeys = TextGet.AllowedKeys.DDATE Then
                ' For date fields, slashes are removed first, so a value made of separators only
                ' counts as blank.
                cValue = Replace(cValue, "/", "")
                If Alltrim(cValue) = "" Then
                    oTmp.SetTollTip("Input can not be blank")
                    e.Cancel = True
                End If
            End If
        End If
        If oTmp.Whn = Whn.LINKLIST Then

            If Alltrim(oTmp.Value) <> "" Then
                ' If the typed text passes the master check, the master-menu forms are searched
                ' for one whose base table is this field's source table. The first match is opened
                ' online with the typed text, and the id it returns becomes Cargo.
                e.Cancel = Not BigMasterValidation(oTmp, oTmp.SourceTbl, oTmp.SourceTblDefFld, oTmp.SourcTblIdFld, oTmp.FilterCondition)
                If Not e.Cancel Then
                    GetMasterMenuList()
                    Dim nCtr As Integer
                    For nCtr = 0 To UBound(aMasterMenu.ToArray)
                        If Alltrim(aMasterMenu.Item(nCtr)) <> "" Then
                            If UCase(Alltrim(GetFormBaseTbl(aMasterMenu.Item(nCtr)))) = UCase(Alltrim(oTmp.SourceTbl)) Then
                                oTmp.Cargo = OpenOnLineMaster(aMasterMenu.Item(nCtr), oTmp.Value)
                                Exit For
                            End If
                        End If
                    Next
                End If
            End If
        End If
    End Sub

    Private Function GetTableALias(ByVal cSrcTbl As String, ByRef aTableAlias()() As String, Optional ByVal lVarmsg As Boolean = False)
        Dim cAlias As String = "", nCtr As Integer = 0, lShow As Boolean = True, nSize As Integer
        If TypeName(aTableAlias) <> "Nothing" Then
            For nCtr = 0 To UBound(aTableAlias)
                If UCase(Alltrim(aTableAlias(nCtr)(0))) = UCase(Alltrim(cSrcTbl)) Then
                    cAlias = aTableAlias(nCtr)(1)
                    nSize = UBound(aTableAlias) + 1
                    ReDim aTableAlias(nSize)
                    aTableAlias(nSize) = New String() {UCase(Alltrim(cSrcTbl)), cAlias}
                    If lVarmsg Then
                        VarMsg(UCase(Alltrim(aTableAlias(nCtr)(0))) & Chr(13) & Chr(10) & "Alias : " & cAlias, UCase(Alltrim(cSrcTbl)))
                    End If
                    lShow = False
                    Exit For
                End If
            Next
        End If
        If lShow Then
            nAscCode += 1
            cAlias = Chr(nAscCode)
            If TypeName(aTableAlias) = "Nothing" Then
                nSize = 0
            Else
                nSize = UBound(aTableAlias) + 1
            End If
            ReDim aTableAlias(nSize)
            aTableAlias(nSize) = New String() {UCase(Alltrim(cSrcTbl)), cAlias}
        End If
        Return cAlias
    End Function

    ''' <summary>
    ''' Finds the table behind a parent link field by scanning the SLGrid columns in control and
    ''' column order. A column whose save field matches gives its source table; a column whose
    ''' LnkIdFld1 matches gives its link table. The first match wins, and no match returns Nothing.
    ''' </summary>
    Private Function GetParentLnkTable(ByVal cParentLnkFld As String) As String
        Dim ocontrol As Object
        For Each ocontrol In Me.Controls
            If UCase(TypeName(ocontrol)) = gSLGRID Then
                Dim oGrid As SLGrid = CType(ocontrol, SLGrid), nColCtr As Integer
                Dim oColMaster As SlGridCol
                For nColCtr = 0 To oGrid.ColumnCount - 1
                    oColMaster = CType(oGrid.Columns.Item(nColCtr), SlGridCol)
                    If UCase(Alltrim(oColMaster.SaveToFld)) = UCase(Alltrim(cParentLnkFld)) Then
                        GetParentLnkTable = oColMaster.SourceTbl
                        Exit Function
                    ElseIf UCase(Alltrim(oColMaster.LnkIdFld1)) = UCase(Alltrim(cParentLnkFld)) Then
                        GetParentLnkTable = oColMaster.LnkTbl1
                        Exit Function
                    End If
                Next
            End If
        Next
    End Function

    ''' <summary>
    ''' Builds the lookup list for a TextGet or, with lGrid, a grid column. It always selects the
    ''' source default field under its own name and the source id as TableId; AutoWhn and GridColWhn
    ''' read both. Example for a TextGet on Groups: " Select b.Name As Name, b.Id As TableId  From
    ''' Groups b  Where 1 = 1  Order by 1".
    ''' </summary>
    Private Function BuildLinkQuery(ByVal Ctrl As Object, Optional ByVal lDisplay As Boolean = False, Optional ByVal lGrid As Boolean = False) As String
        Dim cSrcDefFld As String, cSrcTbl As String, cSrcTblIdFld As String, cFilterCond As String = "" _
        , cDefField As String = "", cJoinQuery As String = "", cAddLnkQuery As String = "", cFields As String = ""
        Dim cLnkTbl1 As String = "", cLnkIdFld1 As String = "", cLnkDeffld1 As String = "", cBaseDefFld As String = ""
        Dim nCtr As Integer = 0, aTableAlias()() As String = Nothing, nChr As Integer = 97
        Dim cSrcAlias As String = "", cLnkAlias As String = "", cSrcAlias2 As String = "", cLnkAlias2 As String = ""
        nAscCode = 69
        cSrcAlias = ""
        cLnkAlias = ""
        cSrcAlias2 = ""
        cLnkAlias2 = ""
        If lGrid Then
            cSrcDefFld = CType(Ctrl, SlGridCol).cSrcDefFld
            cSrcTbl = CType(Ctrl, SlGridCol).cSrcTbl
            cSrcTblIdFld = CType(Ctrl, SlGridCol).cSrcTblIdFld
            cSrcAlias = GetAlias(cSrcTbl, aTableAlias, nChr)
            cBaseDefFld = UCase(Alltrim(CType(Ctrl, SlGridCol).SaveToFld))
            cDefField = CType(Ctrl, SlGridCol).cSrcDefFld
            cLnkTbl1 = CType(Ctrl, SlGridCol).LnkTbl1
            cLnkDeffld1 = CType(Ctrl, SlGridCol).LnkDefFld1
            cLnkIdFld1 = CType(Ctrl, SlGridCol).LnkIdFld1
            cLnkAlias = GetAlias(cLnkTbl1, aTableAlias, nChr)
            cFilterCond = CType(Ctrl, SlGridCol).cFilterCond
            ' With a link table, its id is returned as LINKEDID, and the table is joined on its
            ' LnkDefFld1 = the source id.
            If Alltrim(cLnkTbl1) <> "" Then
                cFields &= ", " & cLnkAlias & "." & cLnkIdFld1 & " As LINKEDID"
                cJoinQuery &= " Left Join " & cLnkTbl1 & " " & cLnkAlias & " on " & cLnkAlias & "." & _
                cLnkDeffld1 & " = " & cSrcAlias & "." & cSrcTblIdFld
            End If
            Dim oObject As Object, oGrid As SLGrid, nGrdCol As Integer, oGridCol As SlGridCol
            ' Columns whose ParentLnkFld names this column's save field or its link id field are
            ' added to the same query. One pick can then fill them through PutDataToGrid. Linked
            ' dependants come with their id as DefaultField_ID; other dependants are aliased as
            ' their save field.
            For Each oObject In Me.Controls
                If UCase(TypeName(oObject)) = gSLGRID Then
                    oGrid = oObject
                    For nGrdCol = 0 To oGrid.ColumnCount - 1
                        oGridCol = oGrid.Columns.Item(nGrdCol)
                        If Alltrim(oGridCol.ParentLnkFld) <> "" Then
                            If UCase(Alltrim(oGridCol.ParentLnkFld)) = cBaseDefFld _
                            Or UCase(Alltrim(oGridCol.ParentLnkFld)) = UCase(Alltrim(cLnkIdFld1)) Then
                                If oGridCol.Whn = Whn.LINKLIST Then
                                    cSrcAlias2 = GetAlias(oGridCol.SourceTbl, aTableAlias, nChr)
                                    cLnkAlias2 = GetAlias(GetParentLnkTable(oGridCol.ParentLnkFld), aTableAlias, nChr)
                                    cJoinQuery &= " Left Join " & oGridCol.SourceTbl & " " & cSrcAlias2 & " on " & cSrcAlias2 & "." & oGridCol.SourcTblIdFld & _
                                    " = " & cLnkAlias2 & "." & oGridCol.ParentSaveLnkFld
                                    cFields &= ", " & cSrcAlias2 & "." & oGridCol.SourceTblDefFld & ", " & _
                                               cSrcAlias2 & "." & oGridCol.SourcTblIdFld & " As " & _
                                               Alltrim(oGridCol.SourceTblDefFld) & "_ID"
                                ElseIf Alltrim(oGridCol.ParentLnkFld) <> "" Then
                                    cSrcAlias2 = GetAlias(oGridCol.SourceTbl, aTableAlias, nChr)
                                    cFields &= ", " & cSrcAlias2 & "." & oGridCol.SourceTblDefFld & " As " & Alltrim(oGridCol.SaveToFld)
                                End If
                            End If
                        End If
                    Next
                End If
            Next

            ' The filter is upper-cased, and each "TABLE." prefix is replaced by that table's
            ' alias, so filters can name tables rather than aliases.
            If Alltrim(cFilterCond) <> "" Then
                cFilterCond = UCase(cFilterCond)
                If TypeName(aTableAlias) <> "Nothing" Then
                    For nCtr = 0 To UBound(aTableAlias)
                        cFilterCond = Replace(cFilterCond, UCase(Alltrim(aTableAlias(nCtr)(0))) & ".", aTableAlias(nCtr)(1) & ".")
                    Next
                End If
            End If
            cFilterCond = GetFilterConditon(cFilterCond, aTableAlias, True)
        Else
            cSrcDefFld = CType(Ctrl, TextGet).cSrcDefFld
            cSrcTbl = CType(Ctrl, TextGet).cSrcTbl
            cSrcTblIdFld = CType(Ctrl, TextGet).cSrcTblIdFld
            cDefField = CType(Ctrl, TextGet).cSrcDefFld
            cFilterCond = CType(Ctrl, TextGet).FilterCondition
            cSrcAlias = GetAlias(cSrcTbl, aTableAlias, nChr)
            ' In display mode the filter is dropped, since the row is picked by its id.
            If Not lDisplay Then
                cFilterCond = GetFilterConditon(cFilterCond, aTableAlias, False)
            Else
                cFilterCond = ""
            End If
        End If
        cFields = " Select " & cSrcAlias & "." & cDefField & " As " & cSrcDefFld & ", " & _
        cSrcAlias & "." & cSrcTblIdFld & " As TableId " & cFields
        cAddLnkQuery = cFields & " From  " & cSrcTbl & " " & cSrcAlias & " " & cJoinQuery & " Where 1 = 1 " + _
                       IIf(Not Empty(cFilterCond, "C"), cFilterCond, "")
        If Not lGrid Then
            If lDisplay Then
                ' Display mode narrows the list to the single row whose id equals the control's
                ' Cargo.
                cAddLnkQuery &= " And " & cSrcTblIdFld & " = " & _
                                V2C(CType(Ctrl, TextGet).Cargo)
            End If
        End If
        cAddLnkQuery &= " Order by 1 "
        Return cAddLnkQuery

    End Function

    ''' <summary>
    ''' Replaces #SAVETOFIELD# tokens with V2C values from the form. TextGets supply Cargo when
    ''' linked and Value otherwise. With lGrid, grid columns supply the cell on the grid's current
    ''' nRowIndex, and linked columns supply Val of their Field_ID cell. Example: " And b.GroupId =
    ''' #GROUPID#" with GroupId's Cargo 7 becomes " And b.GroupId = " plus V2C(7).
    ''' </summary>
    Private Function GetFilterConditon(ByVal cCond As String, ByVal aTableAlias()() As String, ByVal lGrid As Boolean) As Object
        Dim oObject As Object, nColCtr As Integer, oSlGrid As SLGrid
        If Alltrim(cCond) <> "" Then
            For Each oObject In Me.Controls
                If UCase(TypeName(oObject)) = gSLGRID AndAlso lGrid Then
                    oSlGrid = CType(oObject, SLGrid)
                    For nColCtr = 0 To CType(oObject, SLGrid).ColumnCount - 1
                        With CType(CType(oObject, SLGrid).Columns.Item(nColCtr), SlGridCol)
                            If .Whn = Whn.LINKLIST Then
                                ' Replace matches case-sensitively. Tokens must therefore be
                                ' written in upper case unless the whole filter was upper-cased
                                ' first, as BuildLinkQuery does in grid mode.
                                cCond = Replace(cCond, "#" & UCase(Alltrim(.SaveToFld)) & "#", _
                                V2C(Val(oSlGrid.Item(.Field & "_ID", oSlGrid.nRowIndex).Value)))
                            Else
                                cCond = Replace(cCond, "#" & UCase(Alltrim(.SaveToFld)) & "#", _
                                V2C(CType(oObject, SLGrid).Item(.Field, oSlGrid.nRowIndex).Value))
                            End If
                        End With
                    Next
                ElseIf UCase(TypeName(oObject)) = gTEXTGET Then
                    With CType(oObject, TextGet)
                        If .Whn = Whn.LINKLIST Then
                            cCond = Replace(cCond, "#" & UCase(Alltrim(.SaveToFld)) & "#", _
                            V2C(CType(oObject, TextGet).Cargo))
                        Else
                            cCond = Replace(cCond, "#" & UCase(Alltrim(.SaveToFld)) & "#", _
                            V2C(CType(oObject, TextGet).Value))
                        End If
                    End With
                End If
            Next
            Return cCond
        Else
            Return cCond
        End If

    End Function

    ''' <summary>
    ''' Grid key handling, active only while adding or editing. Enter on an enabled linked or query
    ''' column without an SGForm opens the lookup. The pick fills the cell and its _ID cell from
    ''' TableId. For query columns it also fills dependent cells and retotals. The Right key is then
    ''' sent to move on.
    ''' </summary>
    Sub GridColWhn(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim oGrid As SLGrid = CType(sender, SLGrid), nRowIndex As Integer, nColIndex As Integer
        Dim oGridCol As SlGridCol, aWhn As Whn, cQuery As String, oCursor As sqlCursor, aFieldList As New ArrayList
        If TypeName(oGrid.CurrentCell) <> "Nothing" Then

            If (Madd > 0) Then
                nColIndex = oGrid.CurrentCell.ColumnIndex
                nRowIndex = oGrid.CurrentCell.RowIndex

                ' This sets the current grid row
                oGrid.nRowIndex = nRowIndex

                If e.KeyCode = Keys.Enter Then
                    oGridCol = CType(oGrid.Columns.Item(nColIndex), SlGridCol)
                    Dim cSGForm As String = oGridCol.SGForm
                    If cSGForm = "" Then
                        aWhn = oGridCol.Whn
                        If oGridCol.Enable = SlGridCol.YESNO.YES Then

                            If aWhn = Whn.LINKLIST Or aWhn = Whn.QUERY Then
                                cQuery = BuildLinkQuery(oGridCol, False, True)
                                oCursor = odDatabase.SqlCursor(cQuery)
                                aFieldList.Clear()
                                If oCursor.RecordCount > 0 Then
                                    If Searchgrid(oCursor, 1, 1, " Select Data From List", 40, 50, aFieldList, "", False, "") > 0 Then
                                        oGrid.Item(oGridCol.Field, nRowIndex).Value = oCursor.Item(0)
                                        oGrid.Item(oGridCol.Field & "_ID", nRowIndex).Value = oCursor.Item("TableId")
                                        If oGridCol.Whn = Whn.QUERY Then
                                            PutDataToGrid(oGrid, oCursor)
                                            GridTotal()
                                        End If
                                        ' Sends a Right key press so the cursor moves past the
                                        ' cell just filled.
                                        SendKeys.Send("{RIGHT}")
                                    End If

                                Else
                                    MsgBox("Data Not Found", MessageBoxButtons.OK, "GARRETRA", MessageBoxIcon.Asterisk)
                                End If
                                Donil(oCursor)
                            End If
                        End If
                    End If
                ElseIf e.KeyCode = Keys.Down Then

                    ' Down on the last row adds a row. Values of row nRowIndex+1 are then copied
                    ' into row nRowIndex, and row nRowIndex+1 is set to empty strings.
                    If oGrid.RowCount - 1 = oGrid.CurrentRow.Index Then
                        Dim nIdx As Integer = 0
                        oGrid.AddRow(0) = 1
                        For nIdx = 0 To oGrid.ColumnCount - 1
                            oGrid.Item(nIdx, nRowIndex).Value = oGrid.Item(nIdx, nRowIndex + 1).Value
                        Next
                        For nIdx = 0 To oGrid.ColumnCount - 1
                            oGrid.Item(nIdx, nRowIndex + 1).Value = ""
                        Next
                        oGrid.Refresh()
                        oGrid.RefreshEdit()
                    End If
                ElseIf e.KeyCode = Keys.Delete Then
                    ' Delete removes the current row unless it is the last one, so the trailing
                    ' row always stays.
                    If Not oGrid.RowCount - 1 = oGrid.CurrentRow.Index Then
                        oGrid.Rows.RemoveAt(nRowIndex)
                    End If
                ElseIf e.KeyCode = Keys.Escape Then
                End If
            End If
        End If
    End Sub

    Private Sub GetColStructure(ByVal oSGCol As SlGridCol, ByVal aColList As ArrayList)
        Dim cName As String = oSGCol.Name, cCaption As String = oSGCol.HeaderCaption, nWidth As Double = oSGCol.Width / 10 _
            , [cType] As String = "C", cFormat As String = oSGCol.DefaultCellStyle.Format, lAllowBlank As Boolean = oSGCol.cRequired _
            , cFieldName As String = oSGCol.SGSaveToFld
        aColList.Add(New String() {cName, cCaption, nWidth, [cType], cFormat, lAllowBlank, cFieldName})
    End Sub

    ''' <summary>
    ''' While adding or editing, each Tab in the grid queues another Tab key press through SendKeys.
    ''' </summary>
    Sub GridKeyBoard(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If (Madd > 0) Then
            If e.KeyCode = Keys.Tab Then
                SendKeys.Send("{TAB}")
            End If
        End If
    End Sub

    ''' <summary>
    ''' When the grid is left, the first add/less grid is reloaded with the current id and mode so
    ''' it works from the new grid amounts.
    ''' </summary>
    Sub GridVld(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)
        For Each oObject As Control In Me.Controls
            If UCase(TypeName(oObject)) = gADDLESSGRID Then
                LoadAddLess(oObject)
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Runs only for a cell being edited. A linked cell with text is checked against its source
    ''' table, with an empty filter. The online master form then opened is either the column's own
    ''' cOnLineMaster or the first master-menu form whose base table matches. The returned id is
    ''' stored in the Field_id cell.
    ''' </summary>
    Sub GridColVld(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs)
        Dim oGrid As SLGrid = CType(sender, SLGrid), nRowIndex As Integer, nColIndex As Integer
        Dim oGridCol As SlGridCol
        If TypeName(oGrid.CurrentCell) <> "Nothing" Then
            If oGrid.CurrentCell.IsInEditMode Then

                nColIndex = oGrid.CurrentCell.ColumnIndex
                nRowIndex = oGrid.CurrentCell.RowIndex
                oGrid.nRowIndex = nRowIndex
                oGridCol = CType(oGrid.Columns.Item(nColIndex), SlGridCol)
                If oGridCol.Whn = Whn.LINKLIST Then
                    If Alltrim(oGrid.Item(nColIndex, nRowIndex).Value) <> "" Then
                        'Call the BigMasterValidation
                        'the masterfield is passed as one of the parameter
                        e.Cancel = Not BigMasterValidation(oGridCol, oGridCol.SourceTbl, _
                                                           oGridCol.SourceTblDefFld, _
                                                           oGridCol.SourcTblIdFld, "")
                        If Not e.Cancel Then
                            ' Get the menulist for mastermenu and call the openonlinemaster
                            If Alltrim(oGridCol.cOnLineMaster) = "" Then

                                GetMasterMenuList()
                                Dim nCtr As Integer
                                For nCtr = 0 To UBound(aMasterMenu.ToArray)
                                    If UCase(Alltrim(GetFormBaseTbl(aMasterMenu.Item(nCtr)))) = UCase(Alltrim(oGridCol.SourceTbl)) Then
                                        oGrid(oGridCol.Field & "_id", nRowIndex).Value = OpenOnLineMaster(aMasterMenu.Item(nCtr), e.FormattedValue)
                                        Exit For
                                    End If
                                Next
                            Else
                                oGrid(oGridCol.Field & "_id", nRowIndex).Value = _
                                    OpenOnLineMaster(oGridCol.cOnLineMaster, Alltrim(oGrid.Item(nColIndex, nRowIndex).Value))
                            End If
                        End If
                    End If
                End If
                ' Totals of the column's own grid are recomputed after every edited cell, whatever
                ' the column type.
                oGridCol.oGrid.GridTotal()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the named module as a modal online master with the typed text as default. Its Load
    ''' then goes straight into Add and prefills the first field. After a save it closes itself, and
    ''' its mEntryId is returned here before the form is disposed.
    ''' </summary>
    Private Function OpenOnLineMaster(ByVal cModule As String, ByVal cDefValue As String) As Integer
        Dim oFrm As Form
        oFrm = GetSuperFormByName(cModule)
        CType(oFrm, SuperClassExt).mOnLine = True
        CType(oFrm, SuperClass).cDefValue = cDefValue
        CType(oFrm, SuperClass).ShowDialog()
        OpenOnLineMaster = CType(oFrm, SuperClass).mEntryId
        oFrm.Dispose()
        oFrm = Nothing
    End Function

    ''' <summary>
    ''' Creates the named form from the entry assembly's namespace (the name is matched ignoring
    ''' case). The Sub* fields are copied into its base settings and its top-level SLGrids. The form
    ''' is returned unshown.
    ''' </summary>
    Private Function OpenSGForm(ByVal cModule As String) As SuperClass
        Dim ocurrAssembly As Reflection.Assembly
        ocurrAssembly = System.Reflection.Assembly.GetEntryAssembly()

        Dim cAsmName As String = ocurrAssembly.GetName().Name

        Dim oMDIForm As SuperClass = _
            ocurrAssembly.CreateInstance(cAsmName & "." & cModule, True)
        oMDIForm.cDefValue = cDefValue
        oMDIForm.BaseDbLevel = cSubBaseLvl
        oMDIForm.BaseTableName = cSubBaseTblName
        oMDIForm.BaseFieldName = cSubBaseTblId
        For Each oObject As Control In oMDIForm.Controls
            If TypeOf oObject Is SLGrid Then
                Dim oSLGrid As SLGrid = CType(oObject, SLGrid)
                oSLGrid.SourceTbl = cSubSrcTbl
                oSLGrid.SrcLnkFld = cSubSrcLnkFld
                oSLGrid.SaveToTbl = cSubSaveToTbl
                oSLGrid.SaveToFld = cSubSaveToFld
                oSLGrid.SaveLnkFld = cSubSaveToLnkFld
            End If
        Next
        OpenSGForm = oMDIForm
        oMDIForm = Nothing

    End Function

    ''' <summary>
    ''' Creates an instance of the named form under a fixed namespace only to read its
    ''' BaseTableName. The validators use this to match a master form to a source table.
    ''' </summary>
    Private Function GetFormBaseTbl(ByVal cFormName As String) As String

        Dim cFrmName As String = cFormName
        Dim ocurrAssembly As System.Reflection.Assembly
        ocurrAssembly = System.Reflection.Assembly.GetEntryAssembly()
        Dim cAsmName As String = ocurrAssembly.GetName().Name
        Dim oForm As Form = CType(ocurrAssembly.CreateInstance("ClothTrading." & cFrmName), SuperClassExt)
        GetFormBaseTbl = CType(oForm, SuperClass).BaseTableName

    End Function

    ''' <summary>
    ''' Tries the name as given; if no type is found, retries with Application.ProductName as
    ''' namespace, ignoring case and throwing if still not found. The form is created through its
    ''' parameterless constructor.
    ''' </summary>
    Public Function GetFormByName2(ByVal FormName As String) As System.Windows.Forms.Form
        Dim t As Type
        'Get the Type object!
        t = Type.GetType(FormName, False)
        If t Is Nothing Then
            'Add the namespace!
            Dim s As String
            s = Application.ProductName _
                & "." & FormName
            t = Type.GetType(s, True, True)
        End If
        'Create the Form!
        Dim f As System.Windows.Forms.Form
        f = CType(Activator.CreateInstance(t), System.Windows.Forms.Form)
        Return f
    End Function

    Private Function CompileString(ByVal cString As String) As String
        cString = UCase(cString)
        Dim CurrPos As Integer = InStr(cString, "<V>")
        Dim newPos As Integer = InStr(SubString(cString, CurrPos + 3, Len(cString)), "<V>")
        Dim cValStr As String = "", i As Integer
        For i = CurrPos + 2 To CurrPos + 2 + (newPos - 2)
            cValStr &= cString(i)
        Next
        Dim cObjStr As String = cValStr
        Dim cTmpValue As String = GetObjectValue(cObjStr)
        Return Nothing
    End Function

    Private Function GetObjectValue(ByVal cSaveToFld As String) As Object
        cSaveToFld = UCase(Alltrim(cSaveToFld))
        Dim oObject As Object, nColCtr As Integer
        For Each oObject In Me.Controls
            If UCase(TypeName(oObject)) = gSLGRID Then
                Dim oSLGridCol As SlGridCol
                For nColCtr = 0 To CType(oObject, SLGrid).ColumnCount - 1
                    oSLGridCol = CType(CType(oObject, SLGrid).Columns.Item(nColCtr), SlGridCol)
                    If UCase(Alltrim(oSLGridCol.SaveToFld)) = cSaveToFld Then
                        GetObjectValue = oSLGridCol.Value
                        Exit For
                    End If
                Next
            ElseIf UCase(TypeName(oObject)) = gTEXTGET Then
                If UCase(Alltrim(CType(oObject, TextGet).SaveToFld)) = cSaveToFld Then
                    GetObjectValue = CType(oObject, TextGet).Value
                End If
            End If
        Next
    End Function

    ''' <summary>
    ''' Returns the grid column or TextGet whose save field matches, case-insensitively. The loop
    ''' does not stop at a TextGet match, so the last match in control order wins, and Nothing is
    ''' returned when none matches. PostAccounting uses this to resolve the accounting bin's field
    ''' names.
    ''' </summary>
    Private Function GetObject(ByVal cSaveToFld As String) As Object
        cSaveToFld = UCase(Alltrim(cSaveToFld))
        Dim oObject As Object, nColCtr As Integer
        For Each oObject In Me.Controls
            If UCase(TypeName(oObject)) = gSLGRID Then
                Dim oSLGridCol As SlGridCol
                For nColCtr = 0 To CType(oObject, SLGrid).ColumnCount - 1
                    oSLGridCol = CType(CType(oObject, SLGrid).Columns.Item(nColCtr), SlGridCol)
                    If UCase(Alltrim(oSLGridCol.SaveToFld)) = cSaveToFld Then
                        GetObject = oSLGridCol
                        Exit For
                    End If
                Next
            ElseIf UCase(TypeName(oObject)) = gTEXTGET Then
                If UCase(Alltrim(CType(oObject, TextGet).SaveToFld)) = cSaveToFld Then
                    GetObject = CType(oObject, TextGet)
                End If
            End If
        Next
    End Function

    ''' <summary>
    ''' After a query-column pick, fills the current row of obGrid from the picked cursor row. The
    ''' columns come from every SLGrid on the form. Names match the BuildLinkQuery aliases:
    ''' DefaultField and DefaultField_ID for linked dependants, LinkedId for the query column, and
    ''' the save field for other dependants.
    ''' </summary>
    Sub PutDataToGrid(ByVal obGrid As SLGrid, ByVal oTmpCursor As sqlCursor)
        Dim oObject As Object, nColCtr As Integer, nCurrRow As Integer, cSaveField As String
        Dim nCurrCol As Integer = obGrid.CurrentCell.ColumnIndex
        nCurrRow = obGrid.CurrentCell.RowIndex
        For Each oObject In Me.Controls
            If UCase(TypeName(oObject)) = gSLGRID Then
                Dim oColumn As SlGridCol
                For nColCtr = 0 To CType(oObject, SLGrid).ColumnCount - 1
                    oColumn = CType(CType(oObject, SLGrid).Columns.Item(nColCtr), SlGridCol)
                    If oColumn.Whn = Whn.LINKLIST AndAlso Alltrim(oColumn.ParentLnkFld) <> "" Then
                        cSaveField = oColumn.SourceTblDefFld
                        obGrid(oColumn.Field, nCurrRow).Value = oTmpCursor.Item(cSaveField)
                        obGrid(oColumn.Field & "_id", nCurrRow).Value = oTmpCursor.Item(cSaveField & "_ID")
                    ElseIf oColumn.Whn = Whn.QUERY Then
                        cSaveField = oColumn.SourceTblDefFld
                        obGrid(oColumn.Field, nCurrRow).Value = oTmpCursor.Item(cSaveField)
                        obGrid("LinkedId", nCurrRow).Value = oTmpCursor.Item("LinkedId")
                    ElseIf Not oColumn.Whn = Whn.LINKLIST Then
                        cSaveField = oColumn.SourceTblDefFld
                        If Alltrim(cSaveField) <> "" Then
                            obGrid(oColumn.Field, nCurrRow).Value = oTmpCursor.Item(oColumn.SaveToFld)
                        End If
                    End If

                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' On entering an add/less grid, it gets the current amount controls and recalculates, so it
    ''' always starts from the latest gross amount.
    ''' </summary>
    Public Sub AutoAddLessWhn(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim oAddLess As AddLessGrid = CType(sender, AddLessGrid)
        oAddLess.oGrossAmt = oGrossAmt
        oAddLess.oFinalAmt = oFinalAmt
        oAddLess.CalcGrossAmt()
    End Sub

    ''' <summary>
    ''' Runs when a TextGet gains focus. It shows the help text. A linked field opens its lookup at
    ''' once; the pick sets the text and Cargo from TableId. An auto-number field gets GetMaxNo for
    ''' its field within this module, except while editing, so an existing number is kept.
    ''' </summary>
    Sub AutoWhn(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim cQuery As String, oCursor As sqlCursor, aFieldList As New ArrayList, aWhn As Whn
        aWhn = CType(sender, TextGet).Whn
        oMsgBott.Text = CType(sender, TextGet).HelpMessage
        If aWhn = Whn.LINKLIST Then

            cQuery = BuildLinkQuery(CType(sender, TextGet), False, False)
            oCursor = odDatabase.SqlCursor(cQuery)
            aFieldList.Clear()
            If oCursor.RecordCount > 0 Then
                If Searchgrid(oCursor, 1, 1, " Select Data From List", 40, 50, aFieldList, "", False, "") > 0 Then
                    CType(sender, TextGet).SetValue = oCursor.Item(0)
                    CType(sender, TextGet).Cargo = oCursor.Item("TableId")
                End If
            End If
            Donil(oCursor)
        ElseIf aWhn = Whn.AUTOONLINE Then
            If Not Madd = 2 Then
                CType(sender, TextGet).SetValue = GetMaxNo(CType(sender, TextGet).SaveToFld, cSaveToTbl, AddModCondition(""))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Selects the first item, then sends F4 so the combo box drops its list open on focus.
    ''' </summary>
    Sub SlListWhn(ByVal sender As Object, ByVal e As System.EventArgs)
        CType(sender, ComboBox).SelectedIndex = 0
        SendKeys.Send("{F4}")
    End Sub

    ''' <summary>
    ''' When the ALPerc cell is validated, the cell to its right gets that percentage of the first
    ''' grid's total. Example: a total of 350 at 10 percent gives 35.
    ''' </summary>
    Sub ALGrdCellValidate(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs)
        Dim oGrid As DataGridView = CType(sender, DataGridView)
        Dim nGrossAmt As Double = 0, nPerc As Double = 0
        If e.ColumnIndex = oGrid.Columns.IndexOf(oGrid.Columns.Item("ALPerc")) Then
            nPerc = Val(e.FormattedValue)
            nGrossAmt = GetGridTotalAmount(Me)
            oGrid.Item(e.ColumnIndex + 1, e.RowIndex).Value = nGrossAmt * nPerc / 100
        End If
    End Sub

    ''' <summary>
    ''' Only the first SLGrid is summed, over its last column before the hidden LINKEDID column.
    ''' Example: rows of 100 and 250 give 350.
    ''' </summary>
    Private Function GetGridTotalAmount(ByVal mForm As Control) As Double
        Dim oObject As Control, nRow As Integer = 0, oGrid As SLGrid, nAmt As Double = 0
        For Each oObject In mForm.Controls
            If UCase(TypeName(oObject)) = gSLGRID Then
                oGrid = CType(oObject, SLGrid)
                If oGrid.Rows.Count > 0 Then
                    For nRow = 0 To oGrid.Rows.Count - 1
                        nAmt += oGrid.Item(oGrid.Columns.Count - 2, nRow).Value
                    Next
                    Exit For
                End If
                ' An empty first grid also ends the search here, so the total is 0.
                Exit For
            End If
        Next
        Return nAmt
    End Function

    ''' <summary>
    ''' Rebuilds aMasterMenu from every top-level menu item titled MASTER (any case). The leaf
    ''' tooltips hold the form names that GetFormBaseTbl and OpenOnLineMaster take.
    ''' </summary>
    Private Function GetMasterMenuList()
        Dim nCtr As Integer = 0, oMnuBar As MenuBar
        oMnuBar = oMenuBar
        aMasterMenu.Clear()
        For nCtr = 0 To oMnuBar.Items.Count - 1
            If UCase(Alltrim(oMnuBar.Items.Item(nCtr).Text)) = "MASTER" Then
                GetSubMenu(CType(oMnuBar.Items.Item(nCtr), ToolStripMenuItem))
            End If
        Next
    End Function

    ''' <summary>
    ''' Recurses through the drop-down items and collects only leaf items, as trimmed tooltip text.
    ''' </summary>
    Public Sub GetSubMenu(ByVal oToolStripItem As ToolStripMenuItem)
        Dim nCtr As Integer
        If oToolStripItem.HasDropDownItems Then
            For nCtr = 0 To oToolStripItem.DropDownItems.Count - 1
                GetSubMenu(CType(oToolStripItem.DropDownItems.Item(nCtr), ToolStripMenuItem))
            Next
        Else
            aMasterMenu.Add(Alltrim(oToolStripItem.ToolTipText))
        End If
    End Sub

    ''' <summary>
    ''' Grid totals are recomputed first, then the add/less grids recalculate. Their gross amount
    ''' can be a grid column, as set at load.
    ''' </summary>
    Public Sub GridTotal()
        Dim nCtr As Integer, oSlGrid As SLGrid, oAddless As AddLessGrid
        For nCtr = 0 To UBound(aGrid.ToArray)
            oSlGrid = CType(aGrid.Item(nCtr), SLGrid)
            oSlGrid.GridTotal()
        Next
        For nCtr = 0 To UBound(aAddless.ToArray)
            oAddless = CType(aAddless.Item(nCtr), AddLessGrid)
            oAddless.CalcGrossAmt()
        Next
    End Sub

End Class
