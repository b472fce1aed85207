' Edits one item's opening balance for a company and accounting year, using a single MySQL
' connection that is opened in the constructor and closed when the form closes. ShowMeNow must
' store the company, year and user before the form is shown, because Load builds the item
' auto-complete list from that company's item master. Typing an item and pressing Enter resolves
' it to an id kept in txtItemName.Tag, which any text edit resets to 0, and then loads the stored
' meters, pieces, rate, amount and weight. Saving writes an itemopeningmst row and then replaces
' the item's BTRANS row with MENU_TYPE -100. Deleting removes both rows.
Imports System.ComponentModel
Imports System.Data
Imports System.Object
Imports MySql.Data.MySqlClient
Imports RaldaDor
Imports GARRETRA.Common
Imports GARRETRA.Common.comfunc

Public Class OpItem
    ''' <summary>
    ''' Shows a caught error in a message box, with a short tag naming where it was raised; callers
    ''' then go on to their own fallback result.
    ''' </summary>
    Private Sub Exceptions(ByVal ErrMsg As String, ByVal ErrGeneratedIN As String)
        MessageBox.Show("An exception was encountered." & vbCrLf & "Please contact the Software Vendor to inform about this exception." & vbCrLf & "Sorry for the inconvenience." & vbCrLf & vbCrLf & "Exception Description: [ " & ErrGeneratedIN & " ]" & vbCrLf & ErrMsg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

#Region " Instantiation& Deklarations"

    Private Services As Services.Fetch
    ''' <summary>
    ''' Opened once in the constructor and passed to every query the form runs, until FormClosed
    ''' closes it.
    ''' </summary>
    Private conn As MySqlConnection

    ''' <summary>
    ''' Set by ShowMeNow; _CoId filters every item and opening query, and _AcYear supplies the year
    ''' written with saved rows.
    ''' </summary>
    Private _CoId As Integer = 0
    Private _AcYear As String = ""
    Private _UserID As Integer = 0
    ''' <summary>
    ''' Replaced by the result of Services.GetItemMaster in LoadItemList; GetItemTransID looks names
    ''' and codes up in its first table.
    ''' </summary>
    Private _DSet_ItemMaster As New DataSet("ItemMaster")    '---DataSet to hold all master data

    Sub New(ByVal DataBaseName As String)
        InitializeComponent()
        Services = New Services.Fetch(DataBaseName)
        conn = New MySqlConnection(Services.GetConnectionString)
        conn.Open()
    End Sub
#End Region

    ''' <summary>
    ''' The Load handler reads _CoId to build the item list, so these fields must be set before Show
    ''' raises Load.
    ''' </summary>
    Sub ShowMeNow(ByVal ParantFrm As Form, ByVal CompanyID As Integer, ByVal AcYear As String, ByVal UserID As Integer)
        _CoId = CompanyID
        _AcYear = AcYear
        _UserID = UserID
        Me.Show(ParantFrm)                         '---Keep this Me.Show(ParantFrm) method after setting the local public variable
    End Sub

    ''' <summary>
    ''' Releases the helper, the item data and the form; the Finally closes the connection even if
    ''' disposing throws.
    ''' </summary>
    Private Sub OpbalBasic_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            Services.Dispose()
            _DSet_ItemMaster.Dispose()
            Me.Dispose()
        Catch EX As Exception
            Exceptions(EX.Message, "FCLSED")
        Finally
            If conn.State = ConnectionState.Open Then conn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' F9 cancels, Ctrl+S saves and Ctrl+D deletes, by clicking the matching buttons so the same
    ''' click handlers run.
    ''' </summary>
    Private Sub OpItem_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F9 Then btn_Cancel.PerformClick()
        If e.Control And e.KeyCode = Keys.S Then btn_Addnew.PerformClick()
        If e.Control And e.KeyCode = Keys.D Then BTN_DEL.PerformClick()
    End Sub

    Private Sub OpbalBasic_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Item/Quality Opening Balance"
        LoadItemList(_CoId)
        txtItemName.Tag = 0
    End Sub

    ''' <summary>
    ''' Enter (character 13) in any of these value fields moves focus on to the next control, as Tab
    ''' would.
    ''' </summary>
    Private Sub numAmount_KeyPress(sender As Object, e As KeyPressEventArgs) Handles numPieces.KeyPress, numRate.KeyPress, numMeters.KeyPress, TXT_WEIGHT.KeyPress, TXT_AMT.KeyPress
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{TAB}")
        End If
    End Sub


    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Enter resolves the typed text only while Tag is 0 or less, that is, when no lookup has
    ''' succeeded since the text last changed; a found id then fills the fields from the database.
    ''' </summary>
    Private Sub txtAccountName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtItemName.KeyDown
        If e.KeyCode = Keys.Enter Then
            If txtItemName.Tag <= 0 Then
                If txtItemName.Text.Length > 0 Then
                    txtItemName.Tag = GetItemTransID(txtItemName.Text)
                    If Val(txtItemName.Tag) > 0 Then LoadOpening(txtItemName.Tag)
                End If
            End If
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' Fills the five value fields from the item's BTRANS opening row (MENU_TYPE -100), taking
    ''' amount and weight from the joined itemopeningmst row, or 0 when that row is missing.
    ''' </summary>
    Private Sub LoadOpening(ByVal mItemId As Integer)
        Dim dtb As New DataTable
        Dim sSql As String = ""
        Try
            Me.Cursor = Cursors.WaitCursor

            sSql = "select ifnull(btrans.qty,0) as opmeters,ifnull(btrans.pcs,0) as oppieces,ifnull(btrans.rate,0) as oprate,ifnull(itemopeningmst.amount,0) as amount,ifnull(itemopeningmst.weight,0) as weight " & _
                "from btrans left join itemopeningmst on (btrans.itemcode=itemopeningmst.itemid and btrans.companyid=itemopeningmst.companyid) where (btrans.itemcode =" & mItemId & ") and (btrans.companyid=" & _CoId & ") and (btrans.menu_type=-100);"
            dtb = Services.ExecuteQuery(sSql, conn).Tables(0)
            ' If several rows match, each one overwrites the fields, so the last row returned
            ' wins.
            If dtb.Rows.Count > 0 Then
                For Each dr As DataRow In dtb.Rows
                    numMeters.Text = dr("OpMeters").ToString
                    numPieces.Text = dr("OpPieces").ToString
                    numRate.Text = dr("oprate").ToString
                    TXT_AMT.Text = dr("amount").ToString
                    TXT_WEIGHT.Text = dr("weight").ToString
                Next
            Else
                ' With no opening row yet, the fields are zeroed and the save button is relabelled
                ' Save.
                numMeters.Text = 0
                numPieces.Text = 0
                numRate.Text = 0
                TXT_AMT.Text = 0
                TXT_WEIGHT.Text = 0
                btn_Addnew.Text = "&Save"
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "LoadOpening")
        Finally
            dtb.Dispose()
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Sets or clears the error on txtItemName; the save button checks that error text rather than
    ''' a return value.
    ''' </summary>
    Private Sub txtItemName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtItemName.Validating
        If txtItemName.Text.Trim.Length = 0 Then
            ErrProvdr.SetError(txtItemName, "Invalid Item reference.")
            Exit Sub
        End If
        If txtItemName.Tag <= 0 Then
            ErrProvdr.SetError(txtItemName, "Referred Item does not exist.")
            Exit Sub
        Else
            ErrProvdr.SetError(txtItemName, "")
        End If
    End Sub

    Private Sub btn_Addnew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Addnew.Click
        ' The handler never reads its event argument, so Nothing can be passed to run the same
        ' check before saving.
        txtItemName_Validating(txtItemName, Nothing)
        If ErrProvdr.GetError(txtItemName) = "" Then
            Try
                ' The button is disabled while the save runs and re-enabled in Finally, so it
                ' cannot be clicked again mid-save.
                btn_Addnew.Enabled = False
                Me.Cursor = Cursors.WaitCursor
                If SaveOpBalEntry(txtItemName.Tag) = True Then
                    ' Yes clears the fields and Tag for the next item; No closes the form.
                    If MessageBox.Show("Opening balance has been saved successfully." & vbCrLf & "Do you have more opening entries?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                        numMeters.Text = 0
                        numPieces.Text = 0
                        numRate.Text = 0
                        txtItemName.Tag = 0
                        TXT_AMT.Text = 0
                        TXT_WEIGHT.Text = 0
                        txtItemName.Clear()
                        txtItemName.Focus()
                    Else
                        Me.Close()
                    End If
                End If
            Catch ex As Exception
                Exceptions(ex.Message, "Addnew_CLK")
            Finally
                btn_Addnew.Enabled = True
                Me.Cursor = Cursors.Default
            End Try
        Else
            MessageBox.Show("Invalid Item reference.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' Writes the itemopeningmst row first and, only if that succeeds, replaces the BTRANS opening
    ''' row; returns True only when the final BTRANS insert succeeds.
    ''' </summary>
    Private Function SaveOpBalEntry(ByVal iItemID As Integer) As Boolean
        Dim bIsSaved As Boolean = False
        Dim iTrnasID As Integer = 0
        Dim sSql As String = ""
        Dim m_comFunc As New comfunc
        ' The first four characters of _AcYear are taken as the starting year. These strings are
        ' read as day/month, whatever the current culture.
        Dim fmSdate As String = DateTime.ParseExact("01/04/" & Mid(_AcYear, 1, 4), "dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture).ToString("yyyy/MM/dd")
        ' If _AcYear begins with 2023, fmSdate is 2023/04/01 and toEdate is 2023/03/31, the day
        ' before the period starts.
        Dim toEdate As String = DateTime.ParseExact("31/03/" & Mid(_AcYear, 1, 4), "dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture).ToString("yyyy/MM/dd")
        Try
            ' In work zone 2 the period starts on 1 January instead; for 2023, fmSdate is
            ' 2023/01/01 and toEdate is 2022/12/31, again the day before the start.
            If m_comFunc.GetAppWorkZone = 2 Then
                fmSdate = Date.Parse("01/01/" & Mid(_AcYear, 1, 4)).ToString("yyyy/MM/dd")
                toEdate = DateAdd(DateInterval.Day, -1, Date.Parse(fmSdate)).ToString("yyyy/MM/dd")
            End If

            ' An existing row for this item and company is updated in place; otherwise a new row
            ' takes its TrnasID from Services.GetMaxNo. Meters, pieces and weight are stored as
            ' absolute values, and the amount keeps its sign.
            iTrnasID = Services.EntryExist("itemopeningmst", "ItemID=" & iItemID & " And CompanyID=" & _CoId, conn, False)
            If iTrnasID > 0 Then
                sSql = "UPDATE itemopeningmst SET OpMeters = " & Math.Abs(Val(numMeters.Text)) & ",OpPieces=" & Math.Abs(Val(numPieces.Text)) & _
                       ",WEIGHT=" & Math.Abs(Val(TXT_WEIGHT.Text)) & ",AcYear='" & _AcYear & "',AcDate='" & fmSdate & "', AMOUNT=" & Val(TXT_AMT.Text) & _
                       " WHERE TrnasID=" & iTrnasID & ";"
            Else
                sSql = "INSERT INTO itemopeningmst (TrnasID, ItemId, OpMeters,OpPieces,CompanyID,AcDate,AcYear,AMOUNT,WEIGHT) VALUES (" & _
                       Services.GetMaxNo("itemopeningmst", "TrnasID", "", conn) & "," & iItemID & "," & Math.Abs(Val(numMeters.Text)) & "," & _
                       Math.Abs(Val(numPieces.Text)) & "," & _CoId & ",'" & fmSdate & "','" & _AcYear & "'," & Val(TXT_AMT.Text) & "," & Math.Abs(Val(TXT_WEIGHT.Text)) & ");"
            End If
            If sSql.Trim.Length > 0 Then
                If Services.ExecuteQuery(sSql, True, conn) = True Then
                    ' A 0 id means the lookup failed, so the BTRANS row is left untouched and
                    ' False is returned.
                    Dim iBillTransID As Integer = GetNextOpeningID()
                    If iBillTransID = 0 Then Return False
                    ' The item's previous opening row is found by its TRNASID and deleted, so that
                    ' the insert below takes its place.
                    Dim iOld_BTrnasID As String = GetOpeningBtran(iItemID)
                    If iOld_BTrnasID.Trim.Length > 0 Then
                        sSql = "delete from BTRANS where (TRNASID='" & iOld_BTrnasID & "'); commit;"
                        Services.ExecuteQuery(sSql, True, conn)
                    End If

                    ' TRNASID is the id padded to eleven digits, followed by .001; for id -3 it
                    ' reads -00000000003.001.
                    iOld_BTrnasID = Format$(iBillTransID, Replace(Space(11), " ", "0")) & "." & Format$(1, Replace(Space(3), " ", "0"))
                    ' Pieces fill both PPCS and PCS, and meters fill both PQTY and QTY. BILLDT is
                    ' the day before the period start, and these values are stored as typed,
                    ' without Math.Abs.
                    sSql = "INSERT INTO BTRANS (TRNASID,BILLTRANSID,MENU_TYPE,COMPANYID,ITEMCODE,DESC1,PPCS,PQTY,PCS,QTY,BILLDT,RATE," & _
                           "AMOUNT,WEIGHT) VALUES ('" & iOld_BTrnasID & "'," & iBillTransID & ",-100," & _CoId & "," & iItemID & ",'" & _
                           MySqlHelper.EscapeString(txtItemName.Text.ToUpper) & "'," & Val(numPieces.Text) & "," & Val(numMeters.Text) & "," & Val(numPieces.Text) & "," & _
                           Val(numMeters.Text) & ",'" & toEdate & "'," & Val(numRate.Text) & "," & Val(TXT_AMT.Text) & "," & Val(TXT_WEIGHT.Text) & ");"
                    bIsSaved = Services.ExecuteQuery(sSql, True, conn)
                End If
            End If
        Catch ex As Exception
            bIsSaved = False
            Exceptions(ex.Message, "SaveOpBalEntry()")
        Finally
            m_comFunc = Nothing
        End Try
        Return bIsSaved
    End Function

    ''' <summary>
    ''' Returns the TRNASID of the first opening BTRANS row for the item in this company with a
    ''' non-zero BILLTRANSID, or an empty string when there is none or the query fails.
    ''' </summary>
    Private Function GetOpeningBtran(ByVal itemid As Integer) As String
        Dim strRefNo As String = ""
        Dim sSql As String = ""
        Dim dtb As New DataTable
        Try
            sSql = "select TRNASID from btrans where (BILLTRANSID<>0) and (MENU_TYPE=-100) and (COMPANYID=" & _CoId & ") and (ITEMCODE=" & itemid & ")"
            dtb = Services.ExecuteQuery(sSql, conn).Tables(0)
            If dtb.Rows.Count > 0 Then strRefNo = dtb.Rows(0).Item("TRNASID")
        Catch ex As Exception
            Exceptions(ex.Message, "GetOpeningBtran")
        Finally
            dtb.Dispose()
        End Try

        Return strRefNo
    End Function

    Private Function GetNextOpeningID() As Integer
        ' 0 comes back if the query throws, so a failed lookup can be told apart from a valid id.
        Dim iNextID As Integer = -1
        Dim dtb As New DataTable
        ' Opening rows use negative BILLTRANSIDs counting down. With none present, the minimum is
        ' 0 and the next id is -1; with -1 and -2 present, it is -3. The minimum is taken across
        ' every company.
        Dim sSql As String = "select ifnull(min(BILLTRANSID),0) as id from btrans where (MENU_TYPE=-100) and (BILLTRANSID<0);"
        Try
            dtb = Services.ExecuteQuery(sSql, conn).Tables(0)
            If dtb.Rows.Count > 0 Then iNextID = Val(dtb.Rows(0).Item("id")) - 1
        Catch ex As Exception
            iNextID = 0
            Exceptions(ex.Message, "GetNextOpeningID")
        Finally
            dtb.Dispose()
        End Try
        Return iNextID
    End Function

    ''' <summary>
    ''' Rebuilds the auto-complete list from a fresh item master, adding rows from every returned
    ''' table. Entries are plain names, or "itcode ~ ItemName" when code search is checked.
    ''' </summary>
    Private Sub LoadItemList(ByVal CompanyID As Integer)
        Dim cCollection As New AutoCompleteStringCollection()
        Dim dtb As New DataTable
        Dim drw As DataRow
        Try
            Me.Cursor = Cursors.WaitCursor
            _DSet_ItemMaster = Services.GetItemMaster(CompanyID, conn)
            For Each dtb In _DSet_ItemMaster.Tables
                For Each drw In dtb.Rows
                    If chkCodeSearch.Checked = False Then
                        cCollection.Add(drw("ItemName"))
                    Else
                        Dim strCodeWise As String = drw("itcode") & " ~ " & drw("ItemName")
                        cCollection.Add(strCodeWise)
                    End If
                Next
            Next
            With txtItemName
                .AutoCompleteSource = AutoCompleteSource.CustomSource
                .AutoCompleteCustomSource = cCollection
                .AutoCompleteMode = AutoCompleteMode.SuggestAppend
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "LoadItemList")
        Finally
            Me.Cursor = Cursors.Default
            ' With an empty name, GetItemTransID shows no message, and its result is discarded
            ' here.
            GetItemTransID("")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the TrnasID of the first item in the master's first table whose name equals the
    ''' text, or whose code does in code-search mode. Returns 0 when nothing matches or the lookup
    ''' throws, with a message only for non-empty text.
    ''' </summary>
    Private Function GetItemTransID(ByVal mItemName As String) As Integer
        Dim iNewTransID As Integer = 0
        Dim RowID() As DataRow
        Try
            Me.Cursor = Cursors.WaitCursor
            If chkCodeSearch.Checked = False Then
                ' Single quotes are doubled so that the text fits inside the quoted
                ' DataTable.Select filter.
                RowID = _DSet_ItemMaster.Tables(0).Select("ItemName='" & mItemName.Replace("'", "''") & "'")
            Else
                ' In code-search mode, only the text before the first ~ is matched against itcode.
                mItemName = mItemName.Split("~")(0)
                RowID = _DSet_ItemMaster.Tables(0).Select("itcode='" & mItemName.Replace("'", "''") & "'")
            End If
            If RowID.Length > 0 Then iNewTransID = RowID(0).Item("TrnasID") Else If mItemName.Trim.Length > 0 Then MessageBox.Show("Item reference not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Catch ex As Exception
            iNewTransID = 0
            Exceptions(ex.Message, "GetItemTransID")
        Finally
            RowID = Nothing
            Me.Cursor = Cursors.Default
        End Try
        Return iNewTransID
    End Function

    Private Sub txtItemName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtItemName.TextChanged
        ' Any edit invalidates the resolved id, so the item must be resolved again with Enter
        ' before it can be saved.
        txtItemName.Tag = 0
    End Sub

    Private Sub BTN_DEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_DEL.Click
        ' On success the fields and the item are cleared for the next entry; otherwise focus just
        ' returns to the item box.
        If Delete() = True Then
            MessageBox.Show("Opening Balance removed successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            numMeters.Text = 0
            numPieces.Text = 0
            numRate.Text = 0
            TXT_AMT.Text = 0
            TXT_WEIGHT.Text = 0
            txtItemName.Tag = 0
            txtItemName.Clear()
            txtItemName.Focus()
        Else
            txtItemName.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation with No as the default button, then removes the item's itemopeningmst
    ''' row and its BTRANS opening row in one batch; returns True only if that batch reports
    ''' success.
    ''' </summary>
    Private Function Delete() As Boolean
        Dim bIsDeleted As Boolean = False
        Dim sSql As String = ""
        Try
            If MessageBox.Show("Are you sure you want to delete opening entry?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                Dim iTrnasID As Integer = Services.EntryExist("itemopeningmst", "ItemID=" & Val(txtItemName.Tag) & " And CompanyID=" & _CoId, conn, False)
                Dim iOld_BTrnasID As String = GetOpeningBtran(Val(txtItemName.Tag))
                sSql = "delete from itemopeningmst where (trnasid=" & iTrnasID & "); commit;delete from btrans where (trnasid='" & iOld_BTrnasID & "'); commit;"
                bIsDeleted = Services.ExecuteQuery(sSql, True, conn)
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "Delete")
        End Try
        Return bIsDeleted
    End Function

    Private Sub chkCodeSearch_CheckedChanged(sender As Object, e As EventArgs) Handles chkCodeSearch.CheckedChanged
        ' The list format has to follow the checkbox, because GetItemTransID parses the typed text
        ' according to the same checkbox.
        LoadItemList(_CoId)
    End Sub
End Class
