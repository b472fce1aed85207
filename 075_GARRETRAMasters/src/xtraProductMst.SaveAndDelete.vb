' Handles saving, validating, deleting and code generation for the product master form, writing
' rows to the MySQL itemmaster table through the shared mysql_conn. A save goes BTN_SAVE_Click →
' ValidateData → SaveMaster, and then ClearCtrls resets the form for the next entry.
' TXT_PRODCT.Tag carries the record id: 0 means a new product, and any other value means that row
' is being edited. When manage_uniq_product is 1, the form is name-first and the code is generated
' from the name. Otherwise the code is entered first. Deletion reads the id from the selected
' FLX_ITEMS row and is refused while any btrans or ctrans line refers to it.
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient

Partial Public Class xtraProductMst
    Inherits DevExpress.XtraEditors.XtraForm

    Structure flxcols
        Dim prodct As Integer
        Dim id As Integer
        Dim pro_name As Integer
        Dim pro_code As Integer
    End Structure

#Region "--- CLEAR CONTROLS ---"
    ''' <summary>
    ''' Resets every entry field to its new-record default and sets TXT_PRODCT.Tag back to 0, so the
    ''' next save inserts a new row instead of updating. block_text_change_loading stays True only
    ''' while the fields are being reset, and the Finally lowers it again even if a step throws.
    ''' Focus goes to the field the user fills first in the current mode: the name when
    ''' manage_uniq_product is 1, otherwise the code.
    ''' </summary>
    Private Sub ClearCtrls()
        Try
            Me.Text = "Product Master"
            LoadSubProducts()
            block_text_change_loading = True

            BTN_CLOSE.Text = "Close [F9]"
            FLX_ITEMS.Enabled = True
            edit_mode = False

            ' Tag 0 is the marker that ValidateData and SaveMaster read as a new product.
            TXT_PRODCT.Tag = 0
            TXT_PRODCT.Text = ""
            TXT_CODE.Text = ""
            CMB_GROUP.Text = ""
            TXT_PURRATE.Text = 0
            TXT_SALERATE.Text = 0
            TXT_BATCHNO.Text = ""
            TXT_CUT.Text = 0
            TXT_PACK.Text = 0
            TXT_RETRATE.Text = 0
            TXT_RL1.Text = 0
            TXT_RL2.Text = 0
            TXT_RL3.Text = 0
            TXT_RL4.Text = 0
            TXT_RL5.Text = 0
            TXT_LENTH.Text = 0
            TXT_WIDTH.Text = 0
            TXT_SIZE.Text = 0
            CMB_COLOUR.Text = ""
            TXT_BRAND.Text = ""
            CMB_KFC.Text = ""
            TXT_MTR_DTLS.Text = ""

            CHK_INCL_TAX.Checked = False
            CHK_USE_BATCH.Checked = False
            ' Show-stock is the one checkbox that defaults to checked; the other two start
            ' cleared.
            CHK_SHW_STK.Checked = True
            PIC_ITEM.Image = Nothing
            ' Clearing the picture tag and selected_img_file together means a later save has no
            ' existing or newly chosen image to pass to CopyImage.
            PIC_ITEM.Tag = ""
            selected_img_file = ""
            BTN_DEL.Enabled = False
            TXT_SCR1.Text = ""
            TXT_SCR2.Text = ""
            TXT_SCR3.Text = ""
            TXT_SCR4.Text = ""
            TXT_SCR5.Text = ""
            CMB_SUBITEM.Text = ""
            ' Sub-item id 0 is what SaveMaster writes as subitm_id when no sub-item is chosen.
            CMB_SUBITEM.Tag = 0

            If manage_uniq_product = 1 Then
                TXT_PRODCT.SelectAll()
                TXT_PRODCT.Focus()
            Else
                TXT_CODE.SelectAll()
                TXT_CODE.Focus()
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[OpenForEdit]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            block_text_change_loading = False
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' The form is cleared only after both validation and the save succeed. If either fails, the
    ''' entered values stay on screen for correction.
    ''' </summary>
    Private Sub BTN_SAVE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SAVE.Click
        If ValidateData() = True Then
            If SaveMaster() = True Then
                XtraMessageBox.Show("Product has been saved successfully", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                ClearCtrls()
            End If
        End If
    End Sub

#Region "--- VALIDATE DATA ---"
    ''' <summary>
    ''' Returns True only if every check passes in turn. Each failing check shows a message, selects
    ''' the offending field and leaves through Exit Try with the result still False. Each duplicate
    ''' lookup leaves out the current record (trnasid&lt;&gt;trans_id), so re-saving an edited
    ''' product does not clash with its own row.
    ''' </summary>
    Private Function ValidateData() As Boolean
        Dim functReturn As Boolean = False
        Dim trans_id As Integer
        ' Val turns the Tag into a number; a new record gives 0, which no stored trnasid is tested
        ' against as an exclusion.
        trans_id = Val(TXT_PRODCT.Tag)
        Try
            ' Name-first mode checks the name before the code, matching the focus order set in
            ' ClearCtrls.
            If manage_uniq_product = 1 Then
                If TXT_PRODCT.Text.Trim.Length = 0 Then
                    XtraMessageBox.Show("Product not valid", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                    TXT_PRODCT.SelectAll()
                    TXT_PRODCT.Focus()
                    Exit Try
                End If
                ' A name counts as a duplicate only together with the same pack. For example, if
                ' "BOLT" with pack 10 exists as id 5, editing id 5 passes, a new "BOLT" with pack
                ' 10 fails, and a new "BOLT" with pack 20 passes. Backslashes and single quotes
                ' are doubled so the text stays inside the SQL string literal.
                If Not IsNothing(comon_fuctn.IsEntryExist("itemmaster", "trnasid", "itemname='" & TXT_PRODCT.Text.Trim.Replace("\", "\\").Replace("'", "''") & "' and pack=" & Val(TXT_PACK.Text) & " and trnasid<>" & trans_id, mysql_conn)) Then
                    XtraMessageBox.Show("Product already exist", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                    TXT_PRODCT.SelectAll()
                    TXT_PRODCT.Focus()
                    Exit Try
                End If
                If TXT_CODE.Text.Trim.Length = 0 Then
                    XtraMessageBox.Show("Design/Code not valid", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                    TXT_CODE.SelectAll()
                    TXT_CODE.Focus()
                    Exit Try
                End If
                ' Item codes must be unique across all products, whatever the pack.
                If Not IsNothing(comon_fuctn.IsEntryExist("itemmaster", "trnasid", "itcode='" & TXT_CODE.Text.Trim.Replace("\", "\\").Replace("'", "''") & "' and trnasid<>" & trans_id, mysql_conn)) Then
                    XtraMessageBox.Show("Design/Code already exist", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                    TXT_CODE.SelectAll()
                    TXT_CODE.Focus()
                    Exit Try
                End If
            Else
                If TXT_CODE.Text.Trim.Length = 0 Then
                    XtraMessageBox.Show("Design/Code not valid", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                    TXT_CODE.SelectAll()
                    TXT_CODE.Focus()
                    Exit Try
                End If
                If Not IsNothing(comon_fuctn.IsEntryExist("itemmaster", "trnasid", "itcode='" & TXT_CODE.Text.Trim.Replace("\", "\\").Replace("'", "''") & "' and trnasid<>" & trans_id, mysql_conn)) Then
                    XtraMessageBox.Show("Design/Code already exist", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                    TXT_CODE.SelectAll()
                    TXT_CODE.Focus()
                    Exit Try
                End If

                If TXT_PRODCT.Text.Trim.Length = 0 Then
                    XtraMessageBox.Show("Product not valid", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                    TXT_PRODCT.SelectAll()
                    TXT_PRODCT.Focus()
                    Exit Try
                End If
            End If
            ' The HSN code is required in both modes.
            If TXT_HSN.Text.Trim.Length = 0 Then
                XtraMessageBox.Show("Invalid HSN Code.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                TXT_HSN.SelectAll()
                TXT_HSN.Focus()
                Exit Try
            End If
            functReturn = True
        Catch ex As Exception
            XtraMessageBox.Show("[ValidateData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        Return functReturn
    End Function
#End Region

#Region "--- SAVE MASTER ---"
    ''' <summary>
    ''' Builds an insert or an update for itemmaster from the form and returns True once
    ''' ExecuteNonQuery completes. Any exception shows a message and returns False, leaving the form
    ''' unchanged. The company, GST slab, cess, flood cess and product group ids are resolved before
    ''' the Try block, so the Catch below covers only the query building, the image copy and the
    ''' execution.
    ''' </summary>
    Private Function SaveMaster() As Boolean
        Dim functReturn As Boolean = False
        Dim trans_id As Long
        trans_id = Val(TXT_PRODCT.Tag)
        Dim qry As String = ""
        Dim co_id As Long = comon_fuctn.GetCompanyID(CMB_COMPNY.Text, mysql_conn, "")
        Dim gst_slb_id As Integer = comon_fuctn.GetGSTSlabID(CMB_GST_SLB.Text, mysql_conn)
        Dim gst_cess_id As Integer = GetGSTCessID()
        Dim KFC_ID As Integer = GetKeralaFloodCessID()
        Dim image_file_to_save As String = ""
        ' GetProductGroup can insert a new subitemgrp row at this point, before the item itself is
        ' written.
        Dim sub_pro_grp_id As Integer = GetProductGroup()
        Try
            ' A zero id means a new record. A fresh id is taken from GetMaxNo before the image
            ' copy, because CopyImage names the file after trans_id.
            If trans_id = 0 Then
                trans_id = comon_fuctn.GetMaxNo("itemmaster", "trnasid", mysql_conn, "")
                ' The insert and the update bind the same parameter set, so adding a column means
                ' editing both statements and the parameter list below. The trailing commit runs
                ' in the same command text.
                qry = "insert into itemmaster " & _
                "(trnasid,itemname,itemdesc,itemrate,itemsalerate,itemvatper,rateincofvat," & _
                "gpname,companyid,cut,per,itcode,pack,batchno,hsncode,stock,subgrpid,retail_rate," & _
                "rl_01,rl_02,rl_03,rl_04,rl_05,width,lengths,sizes,colour,brand,mtrdtail,image,gst_sgr,gces_alid,kfc_alid," & _
                "use_batch,rl_scrn1,rl_scrn2,rl_scrn3,rl_scrn4,rl_scrn5,subitm_id" & _
                ") values " & _
                "(@trnasid,@itemname,@itemdesc,@itemrate,@itemsalerate,@itemvatper,@rateincofvat," & _
                "@gpname,@companyid,@cut,@per,@itcode,@pack,@batchno,@hsncode,@stock,@subgrpid,@retail_rate," & _
                "@rl_01,@rl_02,@rl_03,@rl_04,@rl_05,@width,@lengths,@sizes,@colour,@brand,@mtrdtail,@image,@gst_sgr,@gces_alid,@kfc_alid," & _
                "@use_batch,@rl_scrn1,@rl_scrn2,@rl_scrn3,@rl_scrn4,@rl_scrn5,@subitm_id" & _
                "); commit;"
            Else
                ' The update rewrites every column except trnasid, keyed by the id held in
                ' TXT_PRODCT.Tag.
                qry = "update itemmaster set " & _
                "itemname=@itemname,itemdesc=@itemdesc,itemrate=@itemrate,itemsalerate=@itemsalerate,itemvatper=@itemvatper,rateincofvat=@rateincofvat," & _
                "gpname=@gpname,companyid=@companyid,cut=@cut,per=@per,itcode=@itcode,pack=@pack,batchno=@batchno,hsncode=@hsncode,stock=@stock,subgrpid=@subgrpid,retail_rate=@retail_rate," & _
                "rl_01=@rl_01,rl_02=@rl_02,rl_03=@rl_03,rl_04=@rl_04,rl_05=@rl_05,width=@width,lengths=@lengths,sizes=@sizes,colour=@colour,brand=@brand,mtrdtail=@mtrdtail,image=@image,gst_sgr=@gst_sgr,gces_alid=@gces_alid,kfc_alid=@kfc_alid," & _
                "use_batch=@use_batch,rl_scrn1=@rl_scrn1,rl_scrn2=@rl_scrn2,rl_scrn3=@rl_scrn3,rl_scrn4=@rl_scrn4,rl_scrn5=@rl_scrn5,subitm_id=@subitm_id" & _
                " where (trnasid=@trnasid); commit;"
            End If

            ' CopyImage gets the image already on record (PIC_ITEM.Tag), the new id, the image
            ' folder and any newly picked file. Its result is the value stored in the image
            ' column.
            image_file_to_save = comon_fuctn.CopyImage(PIC_ITEM.Tag, trans_id.ToString, image_path, selected_img_file)

            Using cmdsave As New MySqlCommand(qry, mysql_conn)
                cmdsave.Parameters.AddWithValue("@trnasid", trans_id)
                cmdsave.Parameters.AddWithValue("@itemname", TXT_PRODCT.Text.Trim)
                cmdsave.Parameters.AddWithValue("@itemdesc", TXT_DESC.Text.Trim)
                cmdsave.Parameters.AddWithValue("@itemrate", TXT_PURRATE.Text)
                cmdsave.Parameters.AddWithValue("@itemsalerate", TXT_SALERATE.Text)
                cmdsave.Parameters.AddWithValue("@itemvatper", TXT_GST_PERC.Text)
                ' Checkbox states are stored as the strings "1" and "0"; show-stock and use-batch
                ' below follow the same rule.
                cmdsave.Parameters.AddWithValue("@rateincofvat", IIf(CHK_INCL_TAX.Checked = True, "1", "0"))
                cmdsave.Parameters.AddWithValue("@gpname", CMB_GROUP.Text.Trim)
                cmdsave.Parameters.AddWithValue("@companyid", co_id)
                cmdsave.Parameters.AddWithValue("@cut", TXT_CUT.Text)
                cmdsave.Parameters.AddWithValue("@per", CMB_UNIT.Text)
                cmdsave.Parameters.AddWithValue("@itcode", TXT_CODE.Text)
                ' Pack goes through Val, so non-numeric text is stored as 0. That is the same
                ' number ValidateData used in its duplicate test.
                cmdsave.Parameters.AddWithValue("@pack", Val(TXT_PACK.Text))
                cmdsave.Parameters.AddWithValue("@batchno", TXT_BATCHNO.Text)
                cmdsave.Parameters.AddWithValue("@hsncode", TXT_HSN.Text)
                cmdsave.Parameters.AddWithValue("@stock", IIf(CHK_SHW_STK.Checked = True, "1", "0"))
                cmdsave.Parameters.AddWithValue("@subgrpid", sub_pro_grp_id)
                cmdsave.Parameters.AddWithValue("@retail_rate", TXT_RETRATE.Text)
                cmdsave.Parameters.AddWithValue("@rl_01", TXT_RL1.Text)
                cmdsave.Parameters.AddWithValue("@rl_02", TXT_RL2.Text)
                cmdsave.Parameters.AddWithValue("@rl_03", TXT_RL3.Text)
                cmdsave.Parameters.AddWithValue("@rl_04", TXT_RL4.Text)
                cmdsave.Parameters.AddWithValue("@rl_05", TXT_RL5.Text)
                cmdsave.Parameters.AddWithValue("@width", TXT_WIDTH.Text)
                cmdsave.Parameters.AddWithValue("@lengths", TXT_LENTH.Text)
                cmdsave.Parameters.AddWithValue("@sizes", TXT_SIZE.Text)
                cmdsave.Parameters.AddWithValue("@colour", CMB_COLOUR.Text)
                cmdsave.Parameters.AddWithValue("@brand", TXT_BRAND.Text)
                cmdsave.Parameters.AddWithValue("@mtrdtail", TXT_MTR_DTLS.Text)
                cmdsave.Parameters.AddWithValue("@image", image_file_to_save)
                cmdsave.Parameters.AddWithValue("@gst_sgr", gst_slb_id)
                cmdsave.Parameters.AddWithValue("@gces_alid", gst_cess_id)
                cmdsave.Parameters.AddWithValue("@kfc_alid", KFC_ID)
                cmdsave.Parameters.AddWithValue("@use_batch", IIf(CHK_USE_BATCH.Checked = True, "1", "0"))
                cmdsave.Parameters.AddWithValue("@rl_scrn1", TXT_SCR1.Text.Trim)
                cmdsave.Parameters.AddWithValue("@rl_scrn2", TXT_SCR2.Text.Trim)
                cmdsave.Parameters.AddWithValue("@rl_scrn3", TXT_SCR3.Text.Trim)
                cmdsave.Parameters.AddWithValue("@rl_scrn4", TXT_SCR4.Text.Trim)
                cmdsave.Parameters.AddWithValue("@rl_scrn5", TXT_SCR5.Text.Trim)
                ' The sub-item id comes from the Tag set by CMB_SUBITEM_SelectedIndexChanged, or 0
                ' after ClearCtrls.
                cmdsave.Parameters.AddWithValue("@subitm_id", CMB_SUBITEM.Tag)
                cmdsave.ExecuteNonQuery()
            End Using
            functReturn = True
        Catch ex As Exception
            functReturn = False
            XtraMessageBox.Show("[SaveMaster]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        Return functReturn
    End Function
#End Region

#Region "--- SAVE Product GROUP"
    ''' <summary>
    ''' Returns the subitemgrp id for the group name typed in CMB_GROUP, creating the group first if
    ''' no match is found. If the lookup or the insert throws, it shows a message and returns 0, and
    ''' SaveMaster stores that as subgrpid.
    ''' </summary>
    Private Function GetProductGroup() As Integer
        Dim functReturn As Integer = 0
        Dim sqlqry As String = ""
        Dim sub_grp_id As Integer = 0
        Dim sub_pro_grp_name As String = CMB_GROUP.Text.Trim
        Try
            sub_grp_id = comon_fuctn.IsEntryExist("subitemgrp", "trnasid", "gpname='" & sub_pro_grp_name.Replace("\", "\\").Replace("'", "''") & "'", mysql_conn)
            ' A lookup result of 0 means no group matched, so a new id is taken from GetMaxNo and
            ' the group is inserted. New group names are stored upper-cased, while the lookup
            ' matches the text as typed.
            If sub_grp_id = 0 Then
                sub_grp_id = comon_fuctn.GetMaxNo("subitemgrp", "trnasid", mysql_conn, "")
                sqlqry = "insert into subitemgrp (trnasid,gpname) values (@trnasid,@gpname); commit;"
                Using cmdsave As New MySqlCommand(sqlqry, mysql_conn)
                    cmdsave.Parameters.AddWithValue("@trnasid", sub_grp_id)
                    cmdsave.Parameters.AddWithValue("@gpname", sub_pro_grp_name.Trim.ToUpper)
                    cmdsave.ExecuteNonQuery()
                End Using
                functReturn = sub_grp_id
            Else
                functReturn = sub_grp_id
            End If
        Catch ex As Exception
            functReturn = 0
            XtraMessageBox.Show("[GetProductGroup]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        Return functReturn
    End Function
#End Region

#Region "--- LINK CLICKS, CAPTURE, BROWSE IMAGE ---"
    ''' <summary>
    ''' Both links only start the image flow; the chosen picture reaches the database only on the
    ''' next save, through CopyImage.
    ''' </summary>
    Private Sub HLINK_IMG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HLINK_IMG.Click
        BrowsePhotos()
    End Sub

    Private Sub HLINK_CAMERA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HLINK_CAMERA.Click
        StartCamera()
    End Sub

#End Region


#Region "--- DELETE PRODUCT ---"
    ''' <summary>
    ''' Returns True only when the user confirms and ExecuteQry reports success. A blocked delete or
    ''' a cancelled confirmation returns False, so BTN_DEL_Click neither clears nor refreshes the
    ''' form.
    ''' </summary>
    Private Function DeleteProduct() As Boolean
        Dim functreturn As Boolean = False
        Dim cselected_row As Integer = FLX_ITEMS.Row
        Dim cProductId As Integer = 0
        Try
            ' The product id is read from the id column of the grid row selected at the time of
            ' the click, not from TXT_PRODCT.Tag.
            cProductId = Val(FLX_ITEMS.GetDataDisplay(cselected_row, flxcol.id))
            ' A product is deleted only if no line in either btrans or ctrans has it as itemcode;
            ' a hit in either table gives the same refusal message.
            If IsNothing(comon_fuctn.IsEntryExist("btrans", "billtransid", "itemcode=" & cProductId, mysql_conn)) Then
                If IsNothing(comon_fuctn.IsEntryExist("ctrans", "billtransid", "itemcode=" & cProductId, mysql_conn)) Then
                    ' The confirmation defaults to No (Button2), so pressing Enter does not
                    ' delete.
                    If XtraMessageBox.Show("Are you sure you want to delete this product?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        functreturn = comon_fuctn.ExecuteQry("delete from itemmaster where (trnasid=" & cProductId & "); commit;", mysql_conn)
                    End If
                Else
                    XtraMessageBox.Show("This product can't be deleted. Transactions found of this product.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                End If
            Else
                XtraMessageBox.Show("This product can't be deleted. Transactions found of this product.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            End If
        Catch ex As Exception
            functreturn = False
            XtraMessageBox.Show("[DeleteProduct]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        Return functreturn
    End Function
#End Region
    ''' <summary>
    ''' After a successful delete the form is reset and RefreshData reloads the grid, so the removed
    ''' product no longer shows there.
    ''' </summary>
    Private Sub BTN_DEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_DEL.Click
        If DeleteProduct() = True Then
            XtraMessageBox.Show("Product has been deleted successfully", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            ClearCtrls()
            RefreshData()
        End If
    End Sub

#Region "--- GENERATE ITEM CODE ---"
    ''' <summary>
    ''' Builds a code from the first two upper-cased characters of the trimmed product name plus the
    ''' current time as "yyddMMhms". Hour, minute and second are not zero-padded, so the code length
    ''' can vary. A one-character name gives a one-letter prefix, and a blank name returns an empty
    ''' string.
    ''' </summary>
    Private Function GenerateProductCode() As String
        Dim max_no As Integer = -1
        Dim calfirst_zero As Integer = 1
        Dim itcode As String = ""
        Dim pro_nam As String = ""
        pro_nam = TXT_PRODCT.Text
        Try
            If pro_nam.Trim.Length = 0 Then
                Exit Try
            End If
            itcode = pro_nam.ToUpper.Trim
            itcode = Strings.Left(itcode, 2)
            itcode = itcode & Now.ToString("yyddMMhms")
        Catch ex As Exception
            XtraMessageBox.Show("[GenerateProductCode]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        Return itcode
    End Function
#End Region

    ''' <summary>
    ''' In name-first mode, each time the name field loses focus on a new record, it replaces the
    ''' code with a freshly generated one. Editing an existing product never touches its code.
    ''' </summary>
    Private Sub TXT_PRODCT_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TXT_PRODCT.Validating
        If manage_uniq_product = 1 Then
            If Not edit_mode Then
                TXT_CODE.Text = GenerateProductCode()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stores the id of the itemmaster row whose itemname matches the chosen sub-item in the
    ''' combo's Tag. An empty combo gives 0, which SaveMaster writes as subitm_id.
    ''' </summary>
    Private Sub CMB_SUBITEM_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_SUBITEM.SelectedIndexChanged
        Dim trans_id As Integer
        If CMB_SUBITEM.Text.Length = 0 Then
            CMB_SUBITEM.Tag = 0
            Exit Sub
        End If
        trans_id = comon_fuctn.IsEntryExist("itemmaster", "trnasid", "itemname", CMB_SUBITEM.Text, mysql_conn, "")
        If Not IsNothing(trans_id) Then
            CMB_SUBITEM.Tag = trans_id
        Else
            CMB_SUBITEM.Tag = 0
        End If
    End Sub

    ''' <summary>
    ''' The zoom view opens only when a picture is loaded, and it is shown with this form's MDI
    ''' parent.
    ''' </summary>
    Private Sub PIC_ITEM_Click(sender As Object, e As EventArgs) Handles PIC_ITEM.Click
        Dim img_zoom As XtraImgZoom
        If IsNothing(PIC_ITEM.Image) Then
            Exit Sub
        End If
        img_zoom = New XtraImgZoom
        img_zoom.XShowMe(Me.MdiParent, PIC_ITEM.Image)
    End Sub
End Class
