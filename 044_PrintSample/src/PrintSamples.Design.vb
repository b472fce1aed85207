Imports MySql.Data.MySqlClient
Imports MIVOTOR
Imports System.IO

Partial Public Class PrintSamples
    Inherits MIVOTOR.ParamDlg

    ''' <summary>
    ''' The section names of the stored RichText, in their order after the unused part 0. Each
    ''' part is "ô" + name + ":" + the box's text + one closing line feed, which is the fixed
    ''' prefix and the final character that LoadPrint and the printing code cut off (7 for
    ''' "Header:", 8 for "Details:" and so on).
    ''' </summary>
    Private ReadOnly aSections() As String = {"Header", "Details", "DetMaster", "Footer", "TermsCond",
                                               "SubItemHeader", "SubItemDet", "SubItemFooter", "AddLess", "ItemTotal", "DistinctDet"}

#Region "Design boxes"
    ''' <summary>
    ''' Empties the layout boxes and sets the options back to the designer's defaults. The print
    ''' type and the name are left alone: the caller decides about them.
    ''' </summary>
    Private Sub ClearData()
        For Each rt As RichTextBox In DesignBoxes()
            rt.Text = ""
        Next
        txtSize.Text = "12"
        txtPageEject.Text = "-1"
        txtItemPrint.Text = "0"
        txtItemPrintHoriz.Text = "0"
        txtSubItemPrintVert.Text = "0"
        txtSubItemPrintHorz.Text = "0"
        txtPath.Text = ""
        dtImageSize.Clear()
        For Each chk As CheckBox In New CheckBox() {chkCompany, chkCompAddr, chkDoublePrint, chkPrintDocument, chkLandspace, chkTrim,
                                                     chkPrintAddLess0, chkLeaveItemSpace, chkSumAfterEachAddLess, chkLeaveItemDetailsSpace, chkBillDet}
            chk.Checked = False
        Next
        rbAll.Checked = True
        Label6.Text = "1"
        Label7.Text = "1"
    End Sub

    ''' <summary>The layout boxes in the order of aSections.</summary>
    Private Function DesignBoxes() As RichTextBox()
        Return New RichTextBox() {rtHeader, rtDetails, rtDetMaster, rtFooter, rtTermsCond,
                                  rtSubItemHeader, rtSubItemDet, rtSubItemFooter, rtAddLess, rtItemTotal, rtDistinctDetails}
    End Function

    ''' <summary>
    ''' Joins the boxes into the stored RichText. LoadPrint reads it back box by box.
    ''' </summary>
    Private Function BuildRichText() As String
        Dim cText As String = ""
        Dim aBoxes() As RichTextBox = DesignBoxes()
        For i As Integer = 0 To aSections.Length - 1
            cText &= "ô" & aSections(i) & ":" & aBoxes(i).Text & vbLf
        Next
        Return cText
    End Function

    ''' <summary>
    ''' Writes the design under the name in cmbName: an existing design of that name is replaced,
    ''' a new one gets the next trnasid. A chosen picture is first copied to Images\name.JPG.
    ''' </summary>
    Private Function SaveDesign() As Boolean
        If cmbName.Text.Trim = "" OrElse cmbPrint.Text.Trim = "" Then
            MessageBox.Show("First Enter Print and Name", "GARRETRA Message")
            Return False
        End If
        Try
            Dim cImage As String = txtPath.Text.Trim
            If cImage <> "" Then
                Dim cCopy As String = Class1.AppPath & "\images\" & cmbName.Text & ".JPG"
                If Not String.Equals(Path.GetFullPath(cImage), Path.GetFullPath(cCopy), StringComparison.OrdinalIgnoreCase) Then PathInitalizing()
                cImage = cCopy
            End If
            Dim nId As Integer
            Using cmd As New MySqlCommand("select trnasid from printmaster where printname = @PrintName", conn)
                cmd.Parameters.AddWithValue("@PrintName", cmbName.Text.Trim)
                nId = Val(If(cmd.ExecuteScalar, 0).ToString)
            End Using
            If nId = 0 Then
                Using cmd As New MySqlCommand("select ifnull(max(trnasid),0) + 1 from printmaster", conn)
                    nId = Val(cmd.ExecuteScalar.ToString)
                End Using
            Else
                Using cmd As New MySqlCommand("delete from printmaster where trnasid = @TrnasId", conn)
                    cmd.Parameters.AddWithValue("@TrnasId", nId)
                    cmd.ExecuteNonQuery()
                End Using
            End If
            Dim cSql As String = "insert into printmaster (TrnasId, Print, PrintName, Size, Company, CompanyAddr, PrintDocument, DoublePrint, " &
                "PrintAddLess0, SumAfterEachAddLess, LeaveItemSpace, ItemPrint, SubItemPrintVert, SubItemPrintHorz, PageEject, ItemPrintHoriz, " &
                "BillDet, LeaveItemDetailsSpace, AddLessType, RichText, LandSpace, AllTrim, ImagePath, ImageHorz, ImageVert) values (" &
                "@TrnasId, @Print, @PrintName, @Size, @Company, @CompanyAddr, @PrintDocument, @DoublePrint, @PrintAddLess0, @SumAfterEachAddLess, " &
                "@LeaveItemSpace, @ItemPrint, @SubItemPrintVert, @SubItemPrintHorz, @PageEject, @ItemPrintHoriz, @BillDet, @LeaveItemDetailsSpace, " &
                "@AddLessType, @RichText, @LandSpace, @AllTrim, @ImagePath, @ImageHorz, @ImageVert)"
            Using cmd As New MySqlCommand(cSql, conn)
                With cmd.Parameters
                    .AddWithValue("@TrnasId", nId)
                    .AddWithValue("@Print", cmbPrint.Text)
                    .AddWithValue("@PrintName", cmbName.Text.Trim)
                    .AddWithValue("@Size", txtSize.Text)
                    .AddWithValue("@Company", IIf(chkCompany.Checked, "1", "0"))
                    .AddWithValue("@CompanyAddr", IIf(chkCompAddr.Checked, "1", "0"))
                    .AddWithValue("@PrintDocument", IIf(chkPrintDocument.Checked, "1", "0"))
                    .AddWithValue("@DoublePrint", IIf(chkDoublePrint.Checked, "1", "0"))
                    .AddWithValue("@PrintAddLess0", IIf(chkPrintAddLess0.Checked, "1", "0"))
                    .AddWithValue("@SumAfterEachAddLess", IIf(chkSumAfterEachAddLess.Checked, "1", "0"))
                    .AddWithValue("@LeaveItemSpace", IIf(chkLeaveItemSpace.Checked, "1", "0"))
                    .AddWithValue("@ItemPrint", txtItemPrint.Text)
                    .AddWithValue("@SubItemPrintVert", txtSubItemPrintVert.Text)
                    .AddWithValue("@SubItemPrintHorz", txtSubItemPrintHorz.Text)
                    .AddWithValue("@PageEject", txtPageEject.Text)
                    .AddWithValue("@ItemPrintHoriz", txtItemPrintHoriz.Text)
                    .AddWithValue("@BillDet", IIf(chkBillDet.Checked, "1", "0"))
                    .AddWithValue("@LeaveItemDetailsSpace", IIf(chkLeaveItemDetailsSpace.Checked, "1", "0"))
                    .AddWithValue("@AddLessType", IIf(rbchecked.Checked, "Checked", IIf(rbUnChecked.Checked, "UnChecked", "All")))
                    .AddWithValue("@RichText", BuildRichText())
                    .AddWithValue("@LandSpace", IIf(chkLandspace.Checked, "1", "0"))
                    .AddWithValue("@AllTrim", IIf(chkTrim.Checked, "1", "0"))
                    .AddWithValue("@ImagePath", cImage)
                    .AddWithValue("@ImageHorz", If(cImage <> "" AndAlso dtImageSize.Rows.Count > 0, dtImageSize.Rows(0)("ImageHorz"), DBNull.Value))
                    .AddWithValue("@ImageVert", If(cImage <> "" AndAlso dtImageSize.Rows.Count > 0, dtImageSize.Rows(0)("ImageVert"), DBNull.Value))
                End With
                cmd.ExecuteNonQuery()
            End Using
            cmbPrint.Tag = nId
            Return True
        Catch ex As Exception
            Exceptions(ex.Message, "Save Print Design")
            Return False
        End Try
    End Function

    ''' <summary>OK saves the design; the form stays open for the next one.</summary>
    Private Sub PrintSamples_ReportOK() Handles MyBase.ReportOK
        If SaveDesign() Then
            MessageBox.Show("Format Saved.....", "GARRETRA Message")
            cmbPrint_Validating(Nothing, Nothing)
        End If
    End Sub

    Private Sub btnLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoad.Click
        LoadRepTemplate()
    End Sub

    ''' <summary>The names offered in cmbName are the designs saved for the chosen print type.</summary>
    Private Sub cmbPrint_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmbPrint.Validating
        Dim cName As String = cmbName.Text
        cmbName.Items.Clear()
        For Each oRow As DataRow In Services.GetPrintNames(cmbPrint.Text, conn).Rows
            cmbName.Items.Add(oRow("PrintName"))
        Next
        cmbName.Text = cName
    End Sub

    ''' <summary>
    ''' The print-type menu items (printer codes, CENTER_PRINT, Space, Padr, Line...) insert their
    ''' Tag into the layout box at the caret, as the field menus do.
    ''' </summary>
    Private Sub tsm_PrintType_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_PRN_BOLD_START.Click, tsm_PRN_BOLD_END.Click,
            tsm_PRN_ENLARGE.Click, tsm_PRN_NORMAL_E.Click, tsm_PRN_CONDENSE.Click, tsm_PRN_NORMAL_C.Click, tsm_PRN_ELITE.Click, tsm_PRN_NORMAL_EL.Click,
            tsm_PRN_DBL_HT.Click, tsm_PRN_NORMAL_DBL.Click, tsm_CenterPrint.Click, tms_Space.Click, tsm_Padr.Click, tsm_padl.Click, tsm_Replicate.Click,
            tsm_RupeesToWord.Click, tsm_iif.Click, tsm_BACKSPACE.Click, tsm_Line.Click
        tsm_AddLessdrpdwn_Click(sender, e)
    End Sub

    ''' <summary>"Dos Based" prints the design on the printer as text with printer codes.</summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        SampleRun(True)
    End Sub

    ''' <summary>"Window Based" shows the design in the print preview.</summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        SampleRun(False)
    End Sub

    ''' <summary>
    ''' Saves the design and runs it on the transaction given in TransId, so the sample shows the
    ''' layout as the bills will get it.
    ''' </summary>
    Private Sub SampleRun(ByVal lDos As Boolean)
        If Not SaveDesign() Then Exit Sub
        If Val(txtTransId.Text) > 0 Then nTransid = Val(txtTransId.Text)
        If lDos Then
            ShowMe("DOS", cmbName.Text.Trim, "", iCompanyid, 1, True)
        Else
            ShowMe("WINDOWS", cmbName.Text.Trim, "", iCompanyid, 1, False)
        End If
    End Sub
#End Region

#Region "Field menus"
    Private Sub SetMastersFields()
        SetFieldMenu(tsm_Masters, "Master", "M")
    End Sub

    Private Sub SetTransItemFields()
        SetFieldMenu(tsm_Transcation, "btrans", "TD")
    End Sub

    Private Sub SetInvItemFields()
        SetFieldMenu(tsm_Inventory, "ctrans", "ID")
    End Sub

    ''' <summary>
    ''' Fills a field menu from the columns of the stored query cQuery, as SetAddLessFields does:
    ''' each item's Tag is the expression inserted into the layout with the source code cSource
    ''' (str(col,M,7) for whole numbers, str(col,M,7,2) for DOUBLE, Padr(col,M,10) otherwise), laid
    ''' out four to a row.
    ''' </summary>
    Private Sub SetFieldMenu(ByVal tsm As ToolStripMenuItem, ByVal cQuery As String, ByVal cSource As String)
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim oToolStripItem As ToolStripItem
            For Each schemaRow As System.Data.DataRow In GetSchema(cQuery, Services.GetConnectedDatabaseName, conn).Tables(0).Rows
                If Not schemaRow("FieldDesc").ToString().Contains("*") Then
                    oToolStripItem = tsm.DropDownItems.Add(schemaRow("ColName"), Nothing, AddressOf Me.tsm_AddLessdrpdwn_Click)
                    oToolStripItem.Tag = IIf(schemaRow("DataType").ToString().ToUpper() Like "INT*",
                                         "str(" & schemaRow("ColName") & "," & cSource & ",7)", IIf(schemaRow("DataType").ToString().ToUpper Like "DOUBLE",
                                         "str(" & schemaRow("ColName") & "," & cSource & ",7,2)", "Padr(" & schemaRow("ColName").ToString() & "," & cSource & ",10)"))
                    oToolStripItem.ToolTipText = schemaRow("ColName")
                End If
            Next
            Dim drpdwn As New ToolStripDropDown
            Dim melist_add(tsm.DropDown.Items.Count) As ToolStripItem
            tsm.DropDown.Items.CopyTo(melist_add, 0)
            For Each thm As ToolStripItem In melist_add
                If IsNothing(thm) Then Continue For
                If TypeOf thm Is ToolStripSeparator Then Continue For
                drpdwn.Items.Add(thm)
            Next
            drpdwn.LayoutStyle = ToolStripLayoutStyle.Table
            CType(drpdwn.LayoutSettings, TableLayoutSettings).ColumnCount = 4
            tsm.DropDown = drpdwn
        Catch ex As Exception
            Exceptions(ex.Message, "Set " & cQuery & " Fields")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
#End Region

End Class
