' Maintains item master records on a Windows form backed by MySQL. Single deletes first check the
' btrans, ctrans and item_sub tables for references to the item id held in cmb_Items.Tag. Bulk
' deletes remove every item no table references. Combo boxes for sub groups, GST cess, companies
' and GST slabs are filled from their tables, and names are mapped back to ids. _SOURCE_IMG_PATH
' links picking, loading and saving the item image: SetImagefromFile and Loadimage set it, and
' SaveImage reads it. Small holder classes return their name from ToString, so a list control
' shows the name while the object carries its id.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports GARRETRA.Common.commonmodule
Imports System.ComponentModel
Imports System.IO

Partial Public Class itemproduct
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Button that starts the bulk removal. DdelNotInUseItems disables it, shows progress in its
    ''' text, and in its Finally restores the text "Delete Unused".
    ''' </summary>
    Friend WithEvents DEL_UNUSED As System.Windows.Forms.Button
    ''' <summary>
    ''' Explicit values start at 1, so a default Integer of 0 matches neither member.
    ''' </summary>
    Public Enum CallingFrom
        PurchaseBills = 1
        SaleBills = 2
    End Enum
    ''' <summary>
    ''' Most queries and statements go through Services, with conn passed on each call.
    ''' LoadItemSubGrp uses conn with its own adapter, and the company and slab lookups go through
    ''' _COMN.
    ''' </summary>
    Private Services As RaldaDor.Services.Fetch
    Private conn As MySqlConnection

    ''' <summary>
    ''' Filled by LoadGStSlabs with a blank first entry.
    ''' </summary>
    Friend WithEvents CMB_GSTSLB As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Filled by LoadGSTCessAddLess with a blank first entry. GetGSTCessID maps the text back to an
    ''' id, and LoadGSTCess maps an id to a description.
    ''' </summary>
    Friend WithEvents CMB_GCESS As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Filled by LoadCompanies. GetCompanyID maps its text back to an id.
    ''' </summary>
    Friend WithEvents CMB_COMPANY As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Shows the image decoded by SetImagefromFile or Loadimage.
    ''' </summary>
    Friend WithEvents IMG_ITEM As DevExpress.XtraEditors.PictureEdit

    ''' <summary>
    ''' Val reads only the leading number, so "12.5" passes, while "abc", "0" or "-5" fall into the
    ''' first branch. The accepted range is above 0 up to and including 100. In either out-of-range
    ''' branch, Yes turns VAT off by unchecking chkbx_EnbleVat and clears the error, and No only
    ''' puts focus back on the box.
    ''' </summary>
    Private Sub NumEdtVATPerc_Validating(sender As Object, e As CancelEventArgs) Handles NumEdtVATPerc.Validating
        If Val(NumEdtVATPerc.Text) <= 0 Then
            ErrProvdr.SetError(NumEdtVATPerc, "Invalid VAT Percentage.")
            Dim dg As DialogResult = MessageBox.Show("VAT percentage is not valid. Zero can't be applied." & vbNewLine & "Do you want to disable the VAT on this Item?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
            Select Case dg
                Case Windows.Forms.DialogResult.Yes
                    chkbx_EnbleVat.Checked = False
                    ErrProvdr.SetError(NumEdtVATPerc, "")
                Case Windows.Forms.DialogResult.No
                    NumEdtVATPerc.Focus()
            End Select
        ElseIf Val(NumEdtVATPerc.Text) > 100 Then
            Dim dg As DialogResult = MessageBox.Show("VAT percentage is not valid. Above 100% can't be applied." & vbNewLine & "Do you want to disable the VAT on this Item?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
            Select Case dg
                Case Windows.Forms.DialogResult.Yes
                    chkbx_EnbleVat.Checked = False
                    ErrProvdr.SetError(NumEdtVATPerc, "")
                Case Windows.Forms.DialogResult.No
                    NumEdtVATPerc.Focus()
            End Select
        Else
            ErrProvdr.SetError(NumEdtVATPerc, "")
        End If
    End Sub

    ''' <summary>
    ''' Runs in three steps: the reference check, then a confirmation whose default button is No,
    ''' then the delete by the id in cmb_Items.Tag. RefreshData and ClearCtrls run only when
    ''' ExecuteQuery reports success.
    ''' </summary>
    Private Sub btn_delete_Click(sender As Object, e As EventArgs) Handles btn_delete.Click
        If SearchItemtransactions() = True Then
            If MessageBox.Show("Are you sure you want to delete the Item/Quality, " & cmb_Items.Text & "?", My.Application.Info.Title & " - Confirm delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                If Services.ExecuteQuery("DELETE FROM itemmaster WHERE TRNASID=" & Val(cmb_Items.Tag).ToString() & ";", True, conn) = True Then
                    MessageBox.Show("Item/Quality has been removed successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    RefreshData()
                    ClearCtrls()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks in a fixed order: btrans, ctrans, item_sub as parent, then item_sub as ingredient.
    ''' The first table that holds the id stops the search, shows a message naming that use and
    ''' returns False. Only when all four checks find nothing does it return True. Example: an item
    ''' found in both ctrans and item_sub is reported as used with challans only.
    ''' </summary>
    Private Function SearchItemtransactions() As Boolean
        ' Every branch below assigns the result again, so this first value never reaches the
        ' caller unchanged.
        SearchItemtransactions = True
        Try
            ' In VB, > and = have the same precedence and are evaluated left to right, so this
            ' reads as (count > 0) = False, which is true for a count of zero or less.
            If Services.EntryExist("btrans", "ITEMCODE", Val(cmb_Items.Tag), conn, False) > 0 = False Then
                If Services.EntryExist("ctrans", "ITEMCODE", Val(cmb_Items.Tag), conn, False) > 0 = False Then
                    If Services.EntryExist("item_sub", "PARENT_ITM_ID", Val(cmb_Items.Tag), conn, False) > 0 = False Then
                        If Services.EntryExist("item_sub", "ITEM_ID", Val(cmb_Items.Tag), conn, False) > 0 = False Then
                            SearchItemtransactions = True
                        Else
                            SearchItemtransactions = False
                            MessageBox.Show("Could not delete this Item/Quality. It is transacting as ingredient.", My.Application.Info.Title & " - Could not delete", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        End If
                    Else
                        SearchItemtransactions = False
                        MessageBox.Show("Could not delete this Item/Quality. It is transacting as parant ingredient.", My.Application.Info.Title & " - Could not delete", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    End If
                Else
                    SearchItemtransactions = False
                    MessageBox.Show("Could not delete this Item/Quality. It is transacting with Challans.", My.Application.Info.Title & " - Could not delete", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End If
            Else
                SearchItemtransactions = False
                MessageBox.Show("Could not delete this Item/Quality. It is transacting with Bills.", My.Application.Info.Title & " - Could not delete", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If
        Catch ex As Exception
            ' On any error the result is False, so btn_delete does not ask for confirmation or
            ' run the delete.
            SearchItemtransactions = False
            Exceptions(ex.Message, "SearchItemtransactions")
        End Try
    End Function

    Private Sub cmb_IT_GpName_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_IT_GpName.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Fills cmb_subgroup with one ItemData2 per subitemgrp row, ordered by name.
    ''' </summary>
    Private Sub LoadItemSubGrp()
        Dim dt As DataTable = New DataTable()
        Dim sql As String = ""
        Try
            sql = "select * from subitemgrp order by GPNAME;"
            cmb_subgroup.Items.Clear()
            cmb_subgroup.BeginUpdate()
            Using da As New MySqlDataAdapter(sql, conn)
                da.Fill(dt)
            End Using
            ' The blank entry with id 0 comes first, so picking it sets cmb_subgroup.Tag to 0
            ' through cmb_subgroup_SelectedIndexChanged.
            cmb_subgroup.Items.Add(New ItemData2("", 0))
            For Each dr As DataRow In dt.Rows
                ' The DataRow values are converted to String and Integer implicitly when passed to
                ' the constructor.
                cmb_subgroup.Items.Add(New ItemData2(dr!GPNAME, dr!TrnasID))
            Next
            cmb_subgroup.EndUpdate()
        Catch ex As Exception
            Exceptions(ex.Message, "LoadItemSubGrp")
        End Try
    End Sub


    ''' <summary>
    ''' The Boolean from AddSubGroup is not used here, so leaving the box is never blocked.
    ''' </summary>
    Private Sub cmb_subgroup_Validating(sender As Object, e As EventArgs) Handles cmb_subgroup.Validating
        AddSubGroup()
    End Sub

    ''' <summary>
    ''' Returns True when no item or no group name is typed, since there is nothing to check. A
    ''' blank sub group shows a message and returns False. An existing sub group name does nothing
    ''' further and leaves the result False. A new name is inserted only after the user confirms.
    ''' Declining returns True, and a successful insert returns True and stores the new id in
    ''' cmb_subgroup.Tag.
    ''' </summary>
    Private Function AddSubGroup() As Boolean
        AddSubGroup = False
        Dim strSubGrp As String = ""
        Try
            If cmb_Items.Text.Trim.Length = 0 Then
                AddSubGroup = True
            ElseIf cmb_IT_GpName.Text.Trim.Length = 0 Then
                AddSubGroup = True
            ElseIf cmb_subgroup.Text.Trim.Length = 0 Then
                MessageBox.Show("Sub Item Group not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' The existence check uses the trimmed text as typed, escaped through
                ' MySqlHelper.EscapeString.
                If Services.EntryExist("subitemgrp", "GPNAME='" & MySqlHelper.EscapeString(cmb_subgroup.Text.Trim) & "'", conn, False) = 0 Then
                    If MessageBox.Show("Sub Item Group does not exist. Do you want to add it as new?", My.Application.Info.Title & " - Confirm New Master Addition", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                        ' The new id comes from Services.GetMaxNo, and both names are stored
                        ' uppercased and trimmed. Tag is set only after the insert succeeds, so a
                        ' failed insert leaves the previous Tag in place.
                        Dim maxid As Integer = Services.GetMaxNo("subitemgrp", "TrnasID", "", conn)
                        strSubGrp = "INSERT INTO SUBITEMGRP (TrnasID,GPNAME,SUBGPNAME) VALUES (" & maxid & ",'" & MySqlHelper.EscapeString(cmb_subgroup.Text.ToUpper.Trim) & "','" & MySqlHelper.EscapeString(cmb_IT_GpName.Text.ToUpper.Trim) & "'); commit;"
                        AddSubGroup = Services.ExecuteQuery(strSubGrp, True, conn)
                        If AddSubGroup = True Then cmb_subgroup.Tag = maxid
                    Else
                        AddSubGroup = True
                    End If
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "AddSubGroup")
        End Try
    End Function

    ''' <summary>
    ''' Keeps cmb_subgroup.Tag equal to the id of the selected entry. When SelectedIndex is -1, as
    ''' happens for text that matches no entry, Tag becomes 0.
    ''' </summary>
    Private Sub cmb_subgroup_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_subgroup.SelectedIndexChanged
        If cmb_subgroup.SelectedIndex < 0 Then
            cmb_subgroup.Tag = 0
        Else
            Dim idt2 As ItemData2 = CType(cmb_subgroup.Items(cmb_subgroup.SelectedIndex), ItemData2)
            cmb_subgroup.Tag = idt2.b
        End If
    End Sub

    ''' <summary>
    ''' Returns the PER value of the itemmaster row with the highest TRNASID. An empty table returns
    ''' "", and an exception returns "PCS".
    ''' </summary>
    Private Function GetLastEnteredUnit() As String
        GetLastEnteredUnit = ""
        Dim ssql As String = ""
        Dim dt As DataTable = New DataTable()
        Try
            ssql = "SELECT itemmaster.`PER` FROM itemmaster WHERE itemmaster.`TRNASID`=(SELECT  max(`itemmaster`.TRNASID) as ID FROM `itemmaster`);"
            dt = Services.ExecuteQuery(ssql, conn).Tables(0)
            If dt.Rows.Count > 0 Then GetLastEnteredUnit = dt.Rows(0)!PER
        Catch ex As Exception
            GetLastEnteredUnit = "PCS"
            Exceptions(ex.Message, "GetLastEnteredUnit")
        Finally
            dt.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' The confirmation defaults to No. The success message appears only when DdelNotInUseItems
    ''' returns True.
    ''' </summary>
    Private Sub DEL_UNUSED_Click(sender As Object, e As EventArgs) Handles DEL_UNUSED.Click
        If MessageBox.Show("Are you sure you want to remove unused items?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            If DdelNotInUseItems() = True Then
                MessageBox.Show("Unused items have been removed successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If
    End Sub

    Private Function DdelNotInUseItems() As Boolean
        DdelNotInUseItems = False
        Dim sql As String = ""
        Dim dt As DataTable = New DataTable()
        Dim tot As Integer, ino As Integer
        Try
            ' The button is disabled and repainted before the query runs, so a second click cannot
            ' start another run while deletes are in progress.
            DEL_UNUSED.Enabled = False
            DEL_UNUSED.Refresh()

            ' Each left join leaves the btrans or ctrans column null when the item has no matching
            ' row, so notex falls through to -1 and HAVING keeps only items used by no bill and no
            ' challan. An unused item yields exactly one row. A used item may yield several, but
            ' all of them are filtered out. Items linked in item_sub as parent or ingredient are
            ' left out by the where clause.
            sql = "select itemmaster.trnasid as id,ifnull(ctrans.itemcode,ifnull(btrans.itemcode,-1)) as notex from itemmaster left join btrans on (btrans.itemcode=itemmaster.trnasid) left join ctrans on (ctrans.itemcode=itemmaster.trnasid) where not exists (select 1 from item_sub where item_sub.parent_itm_id=itemmaster.trnasid or item_sub.item_id=itemmaster.trnasid) having (notex = -1);"
            dt = Services.ExecuteQuery(sql, conn).Tables(0)
            If dt.Rows.Count > 0 Then
                ino = 0
                tot = dt.Rows.Count
                Cursor = Cursors.WaitCursor
                ' Each delete is a separate statement with its own commit, and a failed delete ends
                ' the run with False. Rows deleted before an error stay deleted. Example: with 3 unused items
                ' the button reads "Deleting 1/3", "Deleting 2/3", "Deleting 3/3".
                For Each dr As DataRow In dt.Rows
                    ino += 1
                    DEL_UNUSED.Text = "Deleting " & ino.ToString & "/" & tot.ToString
                    sql = "delete from itemmaster where (trnasid=" & dr!id & "); commit;"
                    ' Exit Function leaves the result False, and the Finally block still restores
                    ' the button and the cursor.
                    If Services.ExecuteQuery(sql, True, conn) = False Then Exit Function
                    ' Lets the button's progress text repaint between deletes. Other pending UI
                    ' events are also processed here while the loop runs.
                    Application.DoEvents()
                Next
                ' True is returned only when every delete succeeded.
                DdelNotInUseItems = True
            Else
                ' When no item qualifies, the function shows this message and returns False, so
                ' the caller shows no success message.
                MessageBox.Show("There are no items.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "DdelNotInUseItems")
        Finally
            DEL_UNUSED.Enabled = True
            DEL_UNUSED.Text = "Delete Unused"
            DEL_UNUSED.Refresh()
            Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Lists the descriptions of addless_master rows whose albehavior is GCESS. The blank first
    ''' entry stands for no cess and maps to id 0 in GetGSTCessID.
    ''' </summary>
    Private Sub LoadGSTCessAddLess()
        Dim strSQL As String = ""
        Dim dttbl As DataTable = New DataTable
        With CMB_GCESS
            Try
                strSQL = "select aldescptn from addless_master where (albehavior='GCESS') order by aldescptn;"
                dttbl = Services.ExecuteQuery(strSQL, conn).Tables(0)
                .BeginUpdate()
                .Items.Clear()
                .Items.Add("")
                For Each dr As DataRow In dttbl.Rows
                    .Items.Add(dr!aldescptn)
                Next
                .EndUpdate()
            Catch ex As Exception
                Exceptions(ex.Message, "LoadGSTCessAddLess")
            Finally
                If Not (IsNothing(dttbl)) Then dttbl.Dispose()
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Performs the reverse of LoadGSTCess, turning the selected description into its trnasid.
    ''' </summary>
    Private Function GetGSTCessID() As Integer
        GetGSTCessID = 0
        Dim cesstext As String = CMB_GCESS.Text
        Dim strSQL As String = ""
        Dim dttbl As DataTable = New DataTable
        Try
            ' Blank text, or a description with no match, returns 0. The lookup uses the
            ' description and the GCESS filter that fills the list; if several rows share them,
            ' the first row returned is used.
            If cesstext.Trim.Length > 0 Then
                strSQL = "select trnasid from addless_master where (ALDescptn='" & MySqlHelper.EscapeString(cesstext) & "') and (albehavior='GCESS');"
                dttbl = Services.ExecuteQuery(strSQL, conn).Tables(0)
                ' An exception leaves the result at 0, the same value as no selection.
                If dttbl.Rows.Count > 0 Then GetGSTCessID = dttbl.Rows(0)!trnasid
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetGSTCessID")
        Finally
            If Not (IsNothing(dttbl)) Then dttbl.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' An id of 0 or below returns "" without a query, which matches the blank entry of CMB_GCESS.
    ''' Example: a cess id of 0 gives "", and an unknown positive id also gives "".
    ''' </summary>
    Private Function LoadGSTCess(cessid As Integer) As String
        LoadGSTCess = ""
        Dim strSQL As String = ""
        Dim dttbl As DataTable = New DataTable
        Try
            If cessid > 0 Then
                strSQL = "select aldescptn from addless_master where (trnasid=" & cessid & ");"
                dttbl = Services.ExecuteQuery(strSQL, conn).Tables(0)
                If dttbl.Rows.Count > 0 Then LoadGSTCess = dttbl.Rows(0)!aldescptn
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "LoadGSTCess")
        Finally
            If Not (IsNothing(dttbl)) Then dttbl.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Adds company names without clearing the list or adding a blank entry. It then selects the
    ''' entry whose name matches the company for _CompanyID. FindStringExact ignores case and
    ''' returns -1 when nothing matches, which leaves no entry selected.
    ''' </summary>
    Private Sub LoadCompanies()
        Dim strSQL As String = ""
        Dim dttbl As DataTable = New DataTable
        With CMB_COMPANY
            Try
                strSQL = "select trnasid,coname from companymaster order by coname;"
                dttbl = _COMN.GetData(strSQL, conn, False)
                .BeginUpdate()
                For Each dr As DataRow In dttbl.Rows
                    .Items.Add(dr!coname)
                Next
                .EndUpdate()
                .SelectedIndex = .FindStringExact(Services.GetCompanyName(_CompanyID, conn, ""))
            Catch ex As Exception
                Exceptions(ex.Message, "LoadCompanies")
            Finally
                If Not (IsNothing(dttbl)) Then dttbl.Dispose()
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Looks up the id by the exact company name in the text. A name with no match, including blank
    ''' text, falls back to _CompanyID. An exception before a value is assigned leaves 0.
    ''' </summary>
    Private Function GetCompanyID() As Integer
        GetCompanyID = 0
        Dim strSQL As String = ""
        Dim dttbl As DataTable = New DataTable
        Dim rs As String = CMB_COMPANY.Text

        Try
            strSQL = "select trnasid from companymaster where (coname='" & MySqlHelper.EscapeString(rs) & "');"
            dttbl = _COMN.GetData(strSQL, conn, False)
            If dttbl.Rows.Count > 0 Then
                GetCompanyID = dttbl.Rows(0)!trnasid
            Else
                GetCompanyID = _CompanyID
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetCompanyID")
        Finally
            If Not (IsNothing(dttbl)) Then dttbl.Dispose()
        End Try
    End Function

    Private Sub BTN_BROWSE_Click(sender As Object, e As EventArgs) Handles BTN_BROWSE.Click
        SetImagefromFile()
    End Sub

    ''' <summary>
    ''' The file is copied into a MemoryStream, so the file can be closed in Finally while the
    ''' decoded image keeps using the memory stream. _SOURCE_IMG_PATH changes only after the image
    ''' decodes, so a failed read keeps the previous path and picture. Cancelling the dialog changes
    ''' nothing.
    ''' </summary>
    Private Sub SetImagefromFile()
        Dim iStream As Stream = Nothing
        Dim openFileDialog1 As New OpenFileDialog()
        openFileDialog1.Title = "Browse an image"
        openFileDialog1.InitialDirectory = "C:\"
        openFileDialog1.Filter = "Image files (*.jpg,*.png,*.bmp)|*.jpg;*.png;*.bmp"
        openFileDialog1.FilterIndex = 2
        openFileDialog1.RestoreDirectory = True

        If openFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Try
                'Read the contents of the file into a stream
                iStream = openFileDialog1.OpenFile()
                If (iStream IsNot Nothing) Then
                    Dim ms As New MemoryStream()
                    iStream.CopyTo(ms)
                    ms.Position = 0
                    ' The memory stream is left open because the image keeps reading from it.
                    IMG_ITEM.Image = Image.FromStream(ms)
                    _SOURCE_IMG_PATH = openFileDialog1.FileName
                End If
            Catch Ex As Exception
                MessageBox.Show("Cannot read file from disk." & vbNewLine & _
             "Original error: " & Ex.Message & " [SetImagefromFile]", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Finally
                'Close the file.
                If (Not (iStream) Is Nothing) Then
                    iStream.Close()
                    iStream.Dispose()
                End If
                openFileDialog1.Dispose()
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Copies the image at _SOURCE_IMG_PATH into _IMG_PATH under the item id with the source
    ''' extension, then stores that file name in itemmaster.image. Example: id 42 and source
    ''' D:\pics\shirt.jpg copy to _IMG_PATH &amp; "42.jpg" and store "42.jpg". An empty path, or a
    ''' source that already is that target file, runs no statement and returns False.
    ''' </summary>
    Private Function SaveImage(id As Integer) As Boolean
        SaveImage = False
        Dim fimgname As String = ""
        Dim ssql As String = ""
        Try
            If _SOURCE_IMG_PATH.Trim.Length > 0 Then
                ' The paths are joined by plain concatenation, so _IMG_PATH must end with a
                ' directory separator for the file to land inside that folder.
                fimgname = id.ToString & Path.GetExtension(_SOURCE_IMG_PATH)
                If File.Exists(_SOURCE_IMG_PATH) Then
                    If Not _SOURCE_IMG_PATH = _IMG_PATH & fimgname Then 'only save if not same
                        ' Deleting first and then copying with overwrite set to True both replace
                        ' an older image for the same id and extension.
                        If File.Exists(_IMG_PATH & fimgname) Then File.Delete(_IMG_PATH & fimgname)
                        File.Copy(_SOURCE_IMG_PATH, _IMG_PATH & fimgname, True)
                        ssql = "update itemmaster set image='" & fimgname & "' where (trnasid=" & id & "); commit;"
                    End If
                Else
                    ' A source path that no longer exists resets the column to default.png without
                    ' copying anything.
                    ssql = "update itemmaster set image='default.png' where (trnasid=" & id & "); commit;"
                End If
                If ssql.Trim.Length > 0 Then
                    SaveImage = Services.ExecuteQuery(ssql, True, conn)
                End If
            End If
        Catch ex As Exception
            SaveImage = False
            Exceptions(ex.Message, "SaveImage")
        End Try
    End Function

    ''' <summary>
    ''' Blank or missing names fall back to default.png in _IMG_PATH. The resolved path goes into
    ''' _SOURCE_IMG_PATH, which steers the next SaveImage. Example: after loading _IMG_PATH &amp;
    ''' "42.jpg", saving id 42 skips the copy. After falling back to default.png, saving id 42
    ''' copies it to "42.png" and stores that name.
    ''' </summary>
    Private Sub Loadimage(imagename As String)
        Dim sfilename As String = ""
        Dim fs As FileStream = Nothing
        Try
            If imagename.Trim.Length = 0 Then
                imagename = _IMG_PATH & "default.png"
            End If
            If File.Exists(imagename) = False Then imagename = _IMG_PATH & "default.png"
            sfilename = imagename
            ' FileMode.Open throws if the default image is also missing. The Catch then reports
            ' the error and leaves IMG_ITEM and _SOURCE_IMG_PATH unchanged.
            fs = New FileStream(sfilename, FileMode.Open)
            Dim ms As New MemoryStream()
            fs.CopyTo(ms)
            ms.Position = 0
            IMG_ITEM.Image = Image.FromStream(ms)
            _SOURCE_IMG_PATH = sfilename
        Catch ex As Exception
            Exceptions(ex.Message, "Loadimage")
        Finally
            If Not IsNothing(fs) Then
                fs.Close()
                fs.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Enter, character code 13, is turned into a Tab keystroke, so focus moves to the next
    ''' control.
    ''' </summary>
    Private Sub TXT_GSTPERC_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_GSTPERC.KeyPress
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' Slabs are listed in trnasid order, not sorted by value, after a blank entry for no slab.
    ''' </summary>
    Private Sub LoadGStSlabs()
        Dim strSQL As String = "4"
        Dim dttbl As DataTable = New DataTable
        With CMB_GSTSLB
            Try
                strSQL = "select slab from gstslbmst order by trnasid;"
                dttbl = _COMN.GetData(strSQL, conn, False)
                .BeginUpdate()
                .Items.Clear()
                .Items.Add("")
                For Each dr As DataRow In dttbl.Rows
                    .Items.Add(dr!slab)
                Next
                .EndUpdate()
            Catch ex As Exception
                Exceptions(ex.Message, "LoadGStSlabs")
            Finally
                If Not (IsNothing(dttbl)) Then dttbl.Dispose()
            End Try
        End With
    End Sub
End Class

''' <summary>
''' Holds a name, an id and an optional description. Its ToString, and so the text a list control
''' shows, is the name alone.
''' </summary>
Public Class ItemData1
    Private sName As String = ""
    Private iID As Integer = 0
    Private iDesc As String = ""
    Public Sub New()
    End Sub
    Public Sub New(Name As String, ID As Integer, Optional Description As String = "")
        sName = Name
        iID = ID
        iDesc = Description
    End Sub
    Public Property Name() As String
        Get
            Return sName
        End Get
        Set(ByVal value As String)
            sName = value
        End Set
    End Property
    Public Property ItemDataID() As Integer
        Get
            Return iID
        End Get
        Set(ByVal value As Integer)
            iID = value
        End Set
    End Property
    Public Property ItemDataDesc() As String
        Get
            Return iDesc
        End Get
        Set(ByVal value As String)
            iDesc = value
        End Set
    End Property
    ' This is what we have to override to tell it 
    ' how to display the object's data
    Overrides Function ToString() As String
        Return sName
    End Function
End Class
''' <summary>
''' Holds a name and an id, and ToString returns the name. cmb_subgroup is filled with these, and
''' cmb_subgroup_SelectedIndexChanged reads the id back through b.
''' </summary>
Public Class ItemData2
    Private s2Name As String = ""
    Private i2ID As Integer = 0
    Public Sub New()
    End Sub
    Public Sub New(Name As String, ID As Integer)
        s2Name = Name
        i2ID = ID
    End Sub
    Public Property Name() As String
        Get
            Return s2Name
        End Get
        Set(ByVal value As String)
            s2Name = value
        End Set
    End Property
    Public Property b() As Integer
        Get
            Return i2ID
        End Get
        Set(ByVal value As Integer)
            i2ID = value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Return s2Name
    End Function
End Class
''' <summary>
''' Has the same shape as ItemData2, with the id exposed as c and the name returned by ToString.
''' </summary>
Public Class ItemData3
    Private s3Name As String = ""
    Private i3ID As Integer = 0
    Public Sub New()
    End Sub
    Public Sub New(Name As String, ID As Integer)
        s3Name = Name
        i3ID = ID
    End Sub
    Public Property Name() As String
        Get
            Return s3Name
        End Get
        Set(ByVal value As String)
            s3Name = value
        End Set
    End Property
    Public Property c() As Integer
        Get
            Return i3ID
        End Get
        Set(ByVal value As Integer)
            i3ID = value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Return s3Name
    End Function
End Class
''' <summary>
''' Holds a name, an id and three extra integers, which are set together only through the
''' five-argument constructor or one at a time through the properties.
''' </summary>
Public Class ItemData4
    Private sName As String = ""
    Private iID As Integer = 0
    Private ExtraItem1 As Integer = 0
    Private ExtraItem2 As Integer = 0
    Private ExtraItem3 As Integer = 0

    Public Sub New()
    End Sub
    Public Sub New(Name As String, ID As Integer, ExtraItm1 As Integer, ExtraItm2 As Integer, ExtraItm3 As Integer)
        sName = Name
        iID = ID
        ExtraItem1 = ExtraItm1
        ExtraItem2 = ExtraItm2
        ExtraItem3 = ExtraItm3
    End Sub
    Public Property Name() As String
        Get
            Return sName
        End Get
        Set(ByVal value As String)
            sName = value
        End Set
    End Property
    Public Property ItemDataID() As Integer
        Get
            Return iID
        End Get
        Set(ByVal value As Integer)
            iID = value
        End Set
    End Property
    Public Property ItemDataExtra1() As Integer
        Get
            Return ExtraItem1
        End Get
        Set(ByVal value As Integer)
            ExtraItem1 = value
        End Set
    End Property
    Public Property ItemDataExtra2() As Integer
        Get
            Return ExtraItem2
        End Get
        Set(ByVal value As Integer)
            ExtraItem2 = value
        End Set
    End Property
    Public Property ItemDataExtra3() As Integer
        Get
            Return ExtraItem3
        End Get
        Set(ByVal value As Integer)
            ExtraItem3 = value
        End Set
    End Property
    Public Overrides Function ToString() As String
        Return sName
    End Function
End Class
''' <summary>
''' ItemDataDesc here is an Integer backed by iOther, unlike the String ItemDataDesc of ItemData1.
''' </summary>
Public Class ItemData5
    Private sName As String = ""
    Private iID As Integer = 0
    Private iOther As Integer = 0

    Public Sub New()
    End Sub
    Public Sub New(Name As String, ID As Integer, Other As Integer)
        sName = Name
        iID = ID
        iOther = Other
    End Sub
    Public Property Name() As String
        Get
            Return sName
        End Get
        Set(ByVal value As String)
            sName = value
        End Set
    End Property
    Public Property ItemDataID() As Integer
        Get
            Return iID
        End Get
        Set(ByVal value As Integer)
            iID = value
        End Set
    End Property
    Public Property ItemDataDesc() As Integer
        Get
            Return iOther
        End Get
        Set(ByVal value As Integer)
            iOther = value
        End Set
    End Property
    Public Overrides Function ToString() As String
        Return sName
    End Function
End Class
''' <summary>
''' Holds one add/less entry: description, id, account id, rate, kind, whether it is calculated with
''' the bill, and posting. ToString returns the description, so a list of these displays
''' descriptions.
''' </summary>
Public Class ADDLESS_ITEMS
    Dim _DESCRIPTION As String = ""
    Dim _ID As Integer = 0
    Dim _AC_ID As Integer = 0
    Dim _RATE As Double = 0
    Dim _KIND As String = ""
    Dim _CAL_WITH_BILL As String = ""
    Dim _POSTING As String = ""

    Public Sub New()
    End Sub
    ''' <summary>
    ''' Every field is set from its matching parameter, and the parameterless constructor leaves
    ''' strings empty and numbers at 0.
    ''' </summary>
    Public Sub New(
                   pDESCRIPTION As String, pID As Integer, pAC_ID As Integer,
                   pRATE As Double, pKIND As String, pCAL_WITH_BILL As String,
                   pPOSTING As String)
        _DESCRIPTION = pDESCRIPTION
        _ID = pID
        _AC_ID = pAC_ID
        _RATE = pRATE
        _KIND = pKIND
        _CAL_WITH_BILL = pCAL_WITH_BILL
        _POSTING = pPOSTING
    End Sub
    Public Property DESCRIPTION() As String
        Get
            Return _DESCRIPTION
        End Get
        Set(ByVal value As String)
            _DESCRIPTION = value
        End Set
    End Property
    Public Property ID() As Integer
        Get
            Return _ID
        End Get
        Set(ByVal value As Integer)
            _ID = value
        End Set
    End Property
    Public Property AC_ID() As Integer
        Get
            Return _AC_ID
        End Get
        Set(ByVal value As Integer)
            _AC_ID = value
        End Set
    End Property
    Public Property RATE() As Double
        Get
            Return _RATE
        End Get
        Set(ByVal value As Double)
            _RATE = value
        End Set
    End Property
    Public Property KIND() As String
        Get
            Return _KIND
        End Get
        Set(ByVal value As String)
            _KIND = value
        End Set
    End Property
    Public Property CAL_WITH_BILL() As String
        Get
            Return _CAL_WITH_BILL
        End Get
        Set(ByVal value As String)
            _CAL_WITH_BILL = value
        End Set
    End Property
    Public Property POSTING() As String
        Get
            Return _POSTING
        End Get
        Set(ByVal value As String)
            _POSTING = value
        End Set
    End Property
    Public Overrides Function ToString() As String
        Return _DESCRIPTION
    End Function
End Class
