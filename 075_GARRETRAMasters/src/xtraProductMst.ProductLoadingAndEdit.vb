' Fills the product grid with items whose name or code starts with the typed text, and turns a
' chosen row into an edit session on the form's detail controls. When manage_uniq_product is 1 the
' name box drives the search and the grid shows the name first; otherwise the code box does.
' Typing calls LoadPorductMaster. Arrow keys in the search box move the grid row and copy its
' value back, while block_text_change_loading stops that copy from starting another search. Enter
' or a grid double-click calls OpenForEdit, which sets edit_mode and locks the grid. RefreshData
' reloads the lookup lists before the grid, and form-level keys send shortcuts to the same
' buttons.
Imports DevExpress.XtraEditors
Imports System.IO
Imports GARRETRA.Common
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient

Partial Public Class xtraProductMst
    Inherits XtraForm

    ''' <summary>
    ''' LOADS PRODUCT MASTER
    ''' </summary>
    Private Sub LoadPorductMaster()
        Dim Sql As String = ""
        Dim dt_c1 As New DataTable
        Dim cnt As Integer = 0
        Dim find_term As String = ""


        Try

            ' Controls that could start another load, save or delete are locked while the query
            ' and fill run. DoEvents lets the disabled state paint before the query, and the
            ' Finally block restores all of them even when the query throws.
            HLINK_REFRESH.Enabled = False
            HLINK_CAMERA.Enabled = False
            HLINK_IMG.Enabled = False
            BTN_DEL.Enabled = False
            BTN_SAVE.Enabled = False
            TXT_PRODCT.ReadOnly = True
            TXT_CODE.ReadOnly = True
            Application.DoEvents()
            PBAR.EditValue = 0


            ' The filter is a prefix LIKE on whichever box is active, so an empty box matches
            ' every item. EscapeString covers quotes in the typed text, but a % or _ typed by the
            ' user still acts as a LIKE wildcard.
            If manage_uniq_product = 1 Then
                find_term = "where (itemmaster.itemname like '" & MySqlHelper.EscapeString(TXT_PRODCT.Text) & "%') " _
                & "order by itemmaster.itemname;"
            Else
                find_term = "where (itemmaster.itcode like '" & MySqlHelper.EscapeString(TXT_CODE.Text) & "%') " _
                & "order by itemmaster.itcode;"
            End If

            ' When the item has no matching gstslbmst row, the GST column falls back to a label
            ' built from itemvatper cast to a whole number; for example, itemvatper 18.00 with no
            ' slab match gives 'GST 18%'.
            Sql = "select itemmaster.trnasid,itemmaster.itemname,itemmaster.itcode,itemmaster.image," _
            & "itemmaster.itemsalerate,ifnull(gstslbmst.slab,concat('GST ',cast(itemmaster.itemvatper as decimal(5,0)),'%')) as gstslab,itemmaster.pack " _
           & "from itemmaster left join gstslbmst on (gstslbmst.trnasid=itemmaster.gst_sgr) " & find_term

            dt_c1 = comon_fuctn.GetData(Sql, mysql_conn, False)

            cnt = dt_c1.Rows.Count
            ' The plural form is used only above one row, so zero and one both read singular, for
            ' example '0 Item | Refresh [F5]'.
            If cnt > 1 Then
                HLINK_REFRESH.Text = cnt.ToString & " Items" & " | Refresh [F5]"
            Else

                HLINK_REFRESH.Text = cnt.ToString & " Item" & " | Refresh [F5]"
            End If

            With FLX_ITEMS
                ' The grid's row count is set to exactly the result count, which drops rows left
                ' over from an earlier, larger search. cnt is then reused as the zero-based row
                ' index the loop writes to.
                PBAR.Properties.Maximum = cnt
                .Rows.Count = cnt
                cnt = 0
                .BeginUpdate()
                For Each d_row As DataRow In dt_c1.Rows

                    ' In name mode the visible cell shows the name, then code, rate, GST label and
                    ' pack; in code mode it shows the code first and leaves out pack. The hidden
                    ' id, name and code columns written below are what the key handlers and
                    ' OpenForEdit read back.
                    If manage_uniq_product = 1 Then
                        'Product combined with code
                        .Item(cnt, flxcol.prodct) = d_row.Item("itemname") & vbCrLf _
                            & d_row.Item("itcode") & " | Sale Rate " _
                            & Val(d_row.Item("itemsalerate")).ToString("0.00") & " | " & d_row.Item("gstslab") & " | Pack " & Val(d_row.Item("pack")).ToString("0")

                    Else
                        'product code 
                        .Item(cnt, flxcol.prodct) = d_row.Item("itcode") & vbCrLf _
                        & d_row.Item("itemname") & " | Sale Rate " & Val(d_row.Item("itemsalerate")).ToString("0.00") _
                         & " | " & d_row.Item("gstslab")

                    End If
                    .Item(cnt, flxcol.id) = d_row.Item("trnasid")
                    .Item(cnt, flxcol.pro_name) = d_row.Item("itemname")
                    .Item(cnt, flxcol.pro_code) = d_row.Item("itcode")
                    ' The row height is fitted to the two-line text joined with vbCrLf.
                    .AutoSizeRow(cnt)
                    cnt = cnt + 1
                    PBAR.PerformStep()
                    ' DoEvents on each row keeps the progress bar painting. Because the search
                    ' boxes are read-only meanwhile, their text cannot change, and F5 checks
                    ' HLINK_REFRESH.Enabled, so neither can start a nested load.
                    Application.DoEvents()
                Next

            End With

        Catch ex As Exception
            XtraMessageBox.Show("[LoadPorductMaster]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

        Finally
            ' EndUpdate sits in Finally so grid redrawing resumes even if a row fails to format
            ' part way through.
            FLX_ITEMS.EndUpdate()
            If Not IsNothing(dt_c1) Then dt_c1.Dispose()

            HLINK_REFRESH.Enabled = True
            HLINK_CAMERA.Enabled = True
            HLINK_IMG.Enabled = True
            BTN_DEL.Enabled = True
            BTN_SAVE.Enabled = True
            TXT_PRODCT.ReadOnly = False
            TXT_CODE.ReadOnly = False
            PBAR.EditValue = 0
        End Try
    End Sub

    ''' <summary>
    ''' Refills the sub-item dropdown with every item name in name order. The list starts with a
    ''' blank entry so that "no sub-item" can be chosen. BeginUpdate and the Finally's EndUpdate
    ''' keep the combo from redrawing on each Add.
    ''' </summary>
    Private Sub LoadSubProducts()
        Dim dt_c1 As New DataTable
        Dim calsql As String = ""
        Try

            calsql = "select itemname from itemmaster order by itemname;"
            dt_c1 = comon_fuctn.GetData(calsql, mysql_conn, False)
            With CMB_SUBITEM
                .Properties.BeginUpdate()
                .Properties.Items.Clear()
                .Properties.Items.Add("")
                For Each d_row As DataRow In dt_c1.Rows
                    .Properties.Items.Add(d_row.Item("itemname"))
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[LoadSubProducts]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

        Finally
            CMB_SUBITEM.Properties.EndUpdate()
            If Not IsNothing(dt_c1) Then dt_c1.Dispose()

        End Try
    End Sub


    Private Sub HLINK_REFRESH_Click(sender As Object, e As EventArgs) Handles HLINK_REFRESH.Click
        RefreshData()
    End Sub
    ''' <summary>
    ''' Form-level shortcuts: F5 refreshes, but only when HLINK_REFRESH is enabled, so it is ignored
    ''' during a load. F9 closes or cancels, and Esc acts only in Cancel mode. Ctrl+S saves,
    ''' Ctrl+Delete deletes, Ctrl+F8 browses for a photo and Ctrl+F9 opens the camera option. Each
    ''' one requires exactly the listed modifiers and no others.
    ''' </summary>
    Private Sub xtraProductMst_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.Shift = False And e.Control = False And e.Alt = False And e.KeyCode = Keys.F5 Then
            If HLINK_REFRESH.Enabled = True Then RefreshData()
        ElseIf e.Shift = False And e.Control = False And e.Alt = False And e.KeyCode = Keys.F9 Then
            BTN_CLOSE.PerformClick()
        ElseIf e.Shift = False And e.Control = False And e.Alt = False And e.KeyCode = Keys.Escape Then
            ' Esc does something only after OpenForEdit has relabelled the button; in browse mode
            ' the caption differs, so Esc never closes the form.
            If BTN_CLOSE.Text = "Cancel [Esc]" Then
                BTN_CLOSE.PerformClick()
            End If
        ElseIf e.Shift = False And e.Control = True And e.Alt = False And e.KeyCode = Keys.S Then 'save
            BTN_SAVE.PerformClick()
        ElseIf e.Shift = False And e.Control = True And e.Alt = False And e.KeyCode = Keys.Delete Then 'delete
            BTN_DEL.PerformClick()
        ElseIf e.Shift = False And e.Control = True And e.Alt = False And e.KeyCode = Keys.F8 Then ' load image from comp
            BrowsePhotos()
        ElseIf e.Shift = False And e.Control = True And e.Alt = False And e.KeyCode = Keys.F9 Then ' camera 
            StartCamera()
        End If
    End Sub
    ''' <summary>
    ''' The company, sub-group, GST slab, cess and unit lists are reloaded before the grid, so an
    ''' edit opened afterwards can match its text against current entries. The KFC add/less list is
    ''' loaded only when state_code is 32.
    ''' </summary>
    Private Sub RefreshData()
        ctrl_bind.SetCompanyCmbList(CMB_COMPNY, mysql_conn, company_id, "")
        ctrl_bind.SetItemSubGroupCombo(CMB_GROUP, mysql_conn)
        LoadGStSlabs()
        LoadGSTCessAddLess()
        If state_code = 32 Then LoadKFCAddLess()

        LoadUnits()
        LoadPorductMaster()


    End Sub
    ''' <summary>
    ''' The same button acts as Close or Cancel depending on its caption. In Cancel mode ClearCtrls
    ''' ends the edit instead of closing the form.
    ''' </summary>
    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        If BTN_CLOSE.Text = "Close [F9]" Then
            Me.Close()
        Else
            ClearCtrls()

        End If

    End Sub
    ''' <summary>
    ''' Lets the user pick one jpg, bmp or png and shows it in PIC_ITEM. A file already inside
    ''' image_path is refused by comparing, case-insensitively, the file's folder plus a backslash
    ''' with the folder's full name; for example, image_path 'C:\Img\' and a file in 'c:\img' match
    ''' and are rejected.
    ''' </summary>
    Private Sub BrowsePhotos()
        Dim Sql As String = ""
        Dim d As DirectoryInfo
        Dim r As FileInfo
        Dim fs As FileStream = Nothing
        Try

            d = New DirectoryInfo(image_path)
            Using fdlg As New OpenFileDialog
                fdlg.Multiselect = False
                fdlg.RestoreDirectory = True
                fdlg.AddExtension = True
                fdlg.Filter = "JPEG|*.jpg|Bitmap|*.bmp|PNG|*.png"
                If fdlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                    r = New FileInfo(fdlg.FileName)
                    If r.DirectoryName.ToLower & "\" = d.FullName.ToLower Then
                        XtraMessageBox.Show("Invalid source image folder", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return
                    End If
                    ' The file is copied into a MemoryStream, and the image is built from that
                    ' copy because Image.FromStream needs its stream to stay open for the image's
                    ' lifetime. The FileStream itself can then be closed in Finally. Tag records
                    ' the chosen source path.
                    fs = New FileStream(fdlg.FileName, FileMode.Open)
                    Dim ms As New MemoryStream()
                    fs.CopyTo(ms)
                    ms.Position = 0
                    PIC_ITEM.Image = Image.FromStream(ms)
                    PIC_ITEM.Tag = fdlg.FileName

                End If
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[BrowsePhotos]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(fs) Then
                fs.Close()
                fs.Dispose()
            End If
            d = Nothing
            r = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Camera capture only shows a notice; Ctrl+F9 from the form key handler reaches here.
    ''' </summary>
    Private Sub StartCamera()
        XtraMessageBox.Show("Option disabled at this moment", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' One handler serves both boxes, but only the box matching manage_uniq_product starts a
    ''' search. Text set by the arrow-key handlers, the double-click or OpenForEdit is ignored
    ''' through block_text_change_loading. A blank or whitespace-only box leaves the grid unchanged
    ''' rather than listing everything.
    ''' </summary>
    Private Sub TXT_PRODCT_TextChanged(sender As Object, e As EventArgs) Handles TXT_PRODCT.TextChanged, TXT_CODE.TextChanged
        If manage_uniq_product = 1 Then
            If CType(sender, TextEdit).Name.ToUpper = "TXT_CODE" Then Return
        Else
            If CType(sender, TextEdit).Name.ToUpper = "TXT_PRODCT" Then Return
        End If
        If block_text_change_loading = True Then Return

        Dim sender_txt As String = CType(sender, TextEdit).Text.Trim
        If sender_txt.Length > 0 Then LoadPorductMaster()
    End Sub

    ''' <summary>
    ''' Active in name mode only, and not while editing. Up and Down move the grid selection and
    ''' copy the row's hidden name into the box, then {END} puts the caret at the end. e.Handled is
    ''' set only when the row actually moves. For example, with 5 rows, Down at row 4 or Up at row 0
    ''' falls through to the text box, and Down with no selection (row -1) selects row 0.
    ''' </summary>
    Private Sub TXT_PRODCT_KeyDown(sender As Object, e As KeyEventArgs) Handles TXT_PRODCT.KeyDown
        If manage_uniq_product = 1 Then
            If edit_mode = True Then Return
            If e.Shift = False And e.Control = False And e.Alt = False Then

                ' The flag is raised before the Select and lowered after it, so the Text
                ' assignments below do not start a search that would rebuild the grid under the
                ' selection.
                block_text_change_loading = True
                Select Case e.KeyCode
                    Case Keys.Up
                        If FLX_ITEMS.Row >= 1 And FLX_ITEMS.Row <= (FLX_ITEMS.Rows.Count - 1) Then
                            e.Handled = True
                            FLX_ITEMS.Row -= 1
                            TXT_PRODCT.Text = FLX_ITEMS.GetDataDisplay(FLX_ITEMS.Row, flxcol.pro_name)
                            SendKeys.Send("{END}")
                        End If
                    Case Keys.Down
                        If FLX_ITEMS.Row < (FLX_ITEMS.Rows.Count - 1) Then
                            e.Handled = True
                            FLX_ITEMS.Row += 1
                            TXT_PRODCT.Text = FLX_ITEMS.GetDataDisplay(FLX_ITEMS.Row, flxcol.pro_name)
                            SendKeys.Send("{END}")

                        End If
                    Case Keys.Enter
                        OpenForEdit(False)

                End Select
                block_text_change_loading = False
            End If

        End If
    End Sub
    ''' <summary>
    ''' When called from a key (gridcall False), the typed name or code must first exactly match an
    ''' item, or the method quits when IsEntryExist returns 0. The record actually loaded is always
    ''' the one in the selected grid row, because tid is overwritten from the hidden id column. A
    ''' negative row index also quits, and a Return inside Try still runs Finally, which restores
    ''' the cursor.
    ''' </summary>
    Private Sub OpenForEdit(gridcall As Boolean)
        Dim rowidx As Integer = FLX_ITEMS.Row
        Dim tid As Integer = 0
        Dim Sql As String = ""
        Dim dt_edit As New DataTable
        Try
            Cursor = Cursors.WaitCursor
            If rowidx < 0 Then Return

            If gridcall = False Then
                If manage_uniq_product = 1 Then
                    tid = comon_fuctn.IsEntryExist("itemmaster", "trnasid", "itemname='" & MySqlHelper.EscapeString(TXT_PRODCT.Text.Trim) & "'", mysql_conn)
                    If tid = 0 Then Return
                Else
                    tid = comon_fuctn.IsEntryExist("itemmaster", "trnasid", "itcode='" & MySqlHelper.EscapeString(TXT_CODE.Text.Trim) & "'", mysql_conn)
                    If tid = 0 Then Return


                End If


            End If
            With FLX_ITEMS
                tid = Val(.GetDataDisplay(rowidx, flxcol.id))
            End With


            ' A single-row query by id that also fetches display names for the slab, sub-group,
            ' cess, KFC add/less and company. The second join on addless_master uses the kfc_al
            ' alias. ifnull turns a missing join into empty text for the combo boxes below.
            Sql = "select itemmaster.*,ifnull(gstslbmst.slab,'') as slab,ifnull(subitemgrp.gpname,'') as gpname," _
                & "ifnull(addless_master.aldescptn,'') as gstcess,ifnull(kfc_al.aldescptn,'') as kfc_al_desc,ifnull(companymaster.coname,'') as coname " _
                & "from itemmaster left join gstslbmst on (gstslbmst.trnasid=itemmaster.gst_sgr) " _
                & "left join subitemgrp on (subitemgrp.trnasid=itemmaster.subgrpid) " _
                & "left join addless_master on (addless_master.trnasid=itemmaster.gces_alid) " _
                & "left join addless_master kfc_al on (kfc_al.trnasid=itemmaster.kfc_alid) " _
                & "left join companymaster on (companymaster.trnasid=itemmaster.companyid) " _
                & "where (itemmaster.trnasid=" & tid & ") ;"

            dt_edit = comon_fuctn.GetData(Sql, mysql_conn, False)

            ' The fields are copied straight into the controls. An id with no row leaves the form
            ' unchanged and not in edit mode.
            If dt_edit.Rows.Count > 0 Then
                For Each d_row As DataRow In dt_edit.Rows
                    TXT_PRODCT.Tag = d_row.Item("trnasid")
                    TXT_PRODCT.Text = d_row.Item("itemname")
                    TXT_CODE.Text = d_row.Item("itcode")
                    TXT_DESC.Text = d_row.Item("itemdesc")
                    CMB_GROUP.Text = d_row.Item("gpname")
                    TXT_PURRATE.Text = d_row.Item("itemrate")
                    TXT_SALERATE.Text = d_row.Item("itemsalerate")
                    TXT_HSN.Text = d_row.Item("hsncode")
                    CMB_UNIT.Text = d_row.Item("per")
                    CMB_GST_SLB.Text = d_row.Item("slab")
                    CMB_GST_CES.Text = d_row.Item("gstcess")
                    CMB_KFC.Text = d_row.Item("kfc_al_desc")
                    TXT_GST_PERC.Text = d_row.Item("itemvatper")
                    TXT_BATCHNO.Text = d_row.Item("batchno")
                    TXT_CUT.Text = d_row.Item("cut")
                    TXT_PACK.Text = d_row.Item("pack")
                    TXT_RETRATE.Text = d_row.Item("retail_rate")
                    TXT_RL1.Text = d_row.Item("rl_01")
                    TXT_RL2.Text = d_row.Item("rl_02")
                    TXT_RL3.Text = d_row.Item("rl_03")
                    TXT_RL4.Text = d_row.Item("rl_04")
                    TXT_RL5.Text = d_row.Item("rl_05")
                    TXT_LENTH.Text = d_row.Item("lengths")
                    TXT_WIDTH.Text = d_row.Item("width")
                    TXT_SIZE.Text = d_row.Item("sizes")
                    CMB_COLOUR.Text = d_row.Item("colour")
                    TXT_BRAND.Text = d_row.Item("brand")
                    TXT_MTR_DTLS.Text = d_row.Item("mtrdtail")
                    CMB_COMPNY.Text = d_row.Item("coname")
                    CHK_INCL_TAX.Checked = (Val(d_row.Item("rateincofvat")) = 1)
                    CHK_SHW_STK.Checked = (Val(d_row.Item("stock")) = 1)
                    ' PIC_ITEM.Tag and selected_img_file hold the stored file name prefixed by
                    ' image_path through plain string concatenation.
                    PIC_ITEM.Image = comon_fuctn.GetImage(d_row.Item("image"), image_path, False)
                    PIC_ITEM.Tag = image_path & d_row.Item("image")
                    CHK_USE_BATCH.Checked = (Val(d_row.Item("use_batch")) = 1)
                    selected_img_file = PIC_ITEM.Tag
                    TXT_SCR1.Text = d_row.Item("rl_scrn1")
                    TXT_SCR2.Text = d_row.Item("rl_scrn2")
                    TXT_SCR3.Text = d_row.Item("rl_scrn3")
                    TXT_SCR4.Text = d_row.Item("rl_scrn4")
                    TXT_SCR5.Text = d_row.Item("rl_scrn5")
                    CMB_SUBITEM.Tag = d_row.Item("subitm_id")
                    ' The sub-item's display name is looked up from the stored subitm_id through
                    ' the other IsEntryExist overload.
                    CMB_SUBITEM.Text = comon_fuctn.IsEntryExist("itemmaster", "itemname", "trnasid", CMB_SUBITEM.Tag, mysql_conn, "")

                Next


                ' Entering edit mode relabels the button to Cancel, so Esc and the button clear
                ' the form instead of closing it. The grid is disabled so its selection cannot
                ' change under the record being edited, and both key handlers stop navigating
                ' while edit_mode is True.
                BTN_CLOSE.Text = "Cancel [Esc]"
                edit_mode = True
                FLX_ITEMS.Enabled = False
                BTN_DEL.Enabled = True
                If manage_uniq_product = 1 Then
                    TXT_PRODCT.SelectAll()
                    TXT_PRODCT.Focus()

                Else
                    TXT_CODE.SelectAll()
                    TXT_CODE.Focus()
                End If
                Text = "Product Master [Edit Mode]"
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[OpenForEdit]" & vbCrLf & ex.Message,
           My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error,
           MessageBoxDefaultButton.Button1)

        Finally
            If Not IsNothing(dt_edit) Then dt_edit.Dispose()
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of the name handler for code mode, copying the hidden code column. It runs only when
    ''' manage_uniq_product is 0, and the name handler only when it is 1, so any other value leaves
    ''' both boxes without arrow navigation.
    ''' </summary>
    Private Sub TXT_CODE_KeyDown(sender As Object, e As KeyEventArgs) Handles TXT_CODE.KeyDown
        If manage_uniq_product = 0 Then
            If edit_mode = True Then Return
            If e.Shift = False And e.Control = False And e.Alt = False Then

                block_text_change_loading = True
                Select Case e.KeyCode
                    Case Keys.Up
                        If FLX_ITEMS.Row >= 1 And FLX_ITEMS.Row <= (FLX_ITEMS.Rows.Count - 1) Then
                            e.Handled = True
                            FLX_ITEMS.Row -= 1
                            TXT_CODE.Text = FLX_ITEMS.GetDataDisplay(FLX_ITEMS.Row, flxcol.pro_code)
                            SendKeys.Send("{END}")

                        End If
                    Case Keys.Down
                        If FLX_ITEMS.Row < (FLX_ITEMS.Rows.Count - 1) Then
                            e.Handled = True
                            FLX_ITEMS.Row += 1
                            TXT_CODE.Text = FLX_ITEMS.GetDataDisplay(FLX_ITEMS.Row, flxcol.pro_code)
                            SendKeys.Send("{END}")

                        End If
                    Case Keys.Enter
                        OpenForEdit(False)


                End Select
                block_text_change_loading = False
            End If

        End If

    End Sub

    ''' <summary>
    ''' A double-click opens the grid's current row directly (gridcall True), skipping the
    ''' exact-match check. Searching is suppressed while OpenForEdit rewrites the boxes.
    ''' </summary>
    Private Sub FLX_ITEMS_DoubleClick(sender As Object, e As EventArgs) Handles FLX_ITEMS.DoubleClick
        block_text_change_loading = True
        OpenForEdit(True)
        block_text_change_loading = False
    End Sub

End Class
