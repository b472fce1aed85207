' Backs a print-format dialog: it builds menus of field expressions to type into the layout
' editor, attaches an image file to a format, prints add/less rows from a stored layout, and runs
' data queries kept as text in defaultsas.sqlq. GetSchema runs a stored query under a condition
' that matches no row, which yields only its column names and types. SetSalePursumm turns those
' columns into menu items whose Tag holds a formatting expression, and tsm_AddLessdrpdwn_Click
' types that expression at the caret of the focused rich text box. GetQuery picks a key-column
' filter by table name and checks through QueryEx that the backing table exists. It then joins the
' four stored query parts around a parameterised condition. WindowsBasedAddLess reads the add/less
' section of the layout in dtPrit and prints it once per add/less row, optionally followed by a
' rule line and a running total.
Imports MySql.Data.MySqlClient
Imports MIVOTOR
Imports System.IO
Imports System.Drawing.Printing
Imports System.Drawing.Text
Imports System.Text.RegularExpressions

Partial Public Class PrintSamples
    Inherits MIVOTOR.ParamDlg

    'Required by the Windows Form Designer

#Region "menu Strip context creator"
    ''' <summary>
    ''' Adds one menu item per column of the SalePurchSumDet stored query. GetSchema fills FieldDesc
    ''' with the column name, so the "*" test skips only columns whose names contain an asterisk.
    ''' </summary>
    Private Sub SetSalePursumm()
        Try
            ' Shows the wait cursor while the schema query runs; the Finally block restores it
            ' even when the query fails.
            Cursor = Cursors.WaitCursor
            Dim lprint As ToolStripItem
            ' When no stored query matches, GetSchema returns a DataSet with no tables, so
            ' Tables(0) throws and the Catch reports it.
            For Each oRow As DataRow In GetSchema("SalePurchSumDet", Services.GetConnectedDatabaseName, conn).Tables(0).Rows
                If oRow("FieldDesc").ToString.Contains("*") Then Continue For
                lprint = tsm_salespursumm.DropDownItems.Add(oRow("ColName"), Nothing, New EventHandler(AddressOf tsm_AddLessdrpdwn_Click))
                ' DataType holds a .NET type name such as "Int32", "Double" or "Decimal". Any name
                ' containing INT gives a 7-wide number, exactly DOUBLE gives a 7-wide number with
                ' 2 decimals, and every other type is padded to 10. For example, an Int32 column
                ' Qty gets the Tag "str(Qty,SP,7)".
                lprint.Tag = IIf(oRow("DataType").ToString.ToUpper.Contains("INT"), "str(" + oRow("ColName") + ",SP,7)",
                                 IIf(oRow("DataType").ToString.ToUpper = "DOUBLE", "str(" + oRow("ColName") + ",SP,7,2)", "Padr(" + oRow("ColName").ToString + ",SP,10)"))
                lprint.ToolTipText = oRow("ColName")
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "SetSalePurcSumm")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Inserts the clicked item's Tag plus " + " at the caret of the focused RichTextBox, replacing
    ''' any selected text. The caller can then chain further fields into one expression. Nothing
    ''' happens when any other kind of control has focus.
    ''' </summary>
    Private Sub tsm_AddLessdrpdwn_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If TypeOf ActiveControl Is RichTextBox Then
            Dim lpoint As Point
            lpoint = LineColStatus(ActiveControl)
            Dim oRichText As RichTextBox = ActiveControl

            oRichText.SelectedText = CType(sender, ToolStripMenuItem).Tag + " + "
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the add/less menu as a four-column table. Items are first copied into an array
    ''' because adding an item to the new drop-down removes it from its old owner, which would
    ''' change the collection during the loop. The array has one slot more than the item count, so
    ''' its last slot stays Nothing and is skipped. Separators are left out of the table.
    ''' </summary>
    Private Sub AddLessMenuCol()
        Dim drpdwn As New ToolStripDropDown
        Dim melist_add(tsm_AddLess.DropDown.Items.Count) As ToolStripItem
        tsm_AddLess.DropDown.Items.CopyTo(melist_add, 0)
        For Each thm As ToolStripItem In melist_add
            If IsNothing(thm) Then Continue For
            If TypeOf thm Is ToolStripSeparator Then Continue For
            drpdwn.Items.Add(thm)
        Next
        drpdwn.LayoutStyle = ToolStripLayoutStyle.Table
        CType(drpdwn.LayoutSettings, TableLayoutSettings).ColumnCount = 4
        tsm_AddLess.DropDown = drpdwn
    End Sub

    ''' <summary>
    ''' Applies the same four-column table rebuild to the journal master menu. It skips empty slots
    ''' and separators in the same way.
    ''' </summary>
    Private Sub JourMstMenuCol()
        Dim drpdwn As New ToolStripDropDown
        Dim melist_add(tsm_JournalMaster.DropDown.Items.Count) As ToolStripItem
        tsm_JournalMaster.DropDown.Items.CopyTo(melist_add, 0)
        For Each thm As ToolStripItem In melist_add
            If IsNothing(thm) Then Continue For
            If TypeOf thm Is ToolStripSeparator Then Continue For
            drpdwn.Items.Add(thm)
        Next
        drpdwn.LayoutStyle = ToolStripLayoutStyle.Table
        CType(drpdwn.LayoutSettings, TableLayoutSettings).ColumnCount = 4
        tsm_JournalMaster.DropDown = drpdwn
    End Sub

    ''' <summary>
    ''' Applies the same four-column table rebuild to the journal details menu.
    ''' </summary>
    Private Sub JourDetMenuCol()
        Dim drpdwn As New ToolStripDropDown
        Dim melist_add(tsm_JournalDetails.DropDown.Items.Count) As ToolStripItem
        tsm_JournalDetails.DropDown.Items.CopyTo(melist_add, 0)
        For Each thm As ToolStripItem In melist_add
            If IsNothing(thm) Then Continue For
            If TypeOf thm Is ToolStripSeparator Then Continue For
            drpdwn.Items.Add(thm)
        Next
        drpdwn.LayoutStyle = ToolStripLayoutStyle.Table
        CType(drpdwn.LayoutSettings, TableLayoutSettings).ColumnCount = 4
        tsm_JournalDetails.DropDown = drpdwn
    End Sub
    Private Sub RecPayMasterMenuCol()

    End Sub

    ''' <summary>
    ''' Applies the same four-column table rebuild to the receipt/payment details menu.
    ''' </summary>
    Private Sub RecPaydetailsMenuCol()
        Dim drpdwn As New ToolStripDropDown
        Dim melist_add(tsm_ReceiptPaymentDetails.DropDown.Items.Count) As ToolStripItem
        tsm_ReceiptPaymentDetails.DropDown.Items.CopyTo(melist_add, 0)
        For Each thm As ToolStripItem In melist_add
            If IsNothing(thm) Then Continue For
            If TypeOf thm Is ToolStripSeparator Then Continue For
            drpdwn.Items.Add(thm)
        Next
        drpdwn.LayoutStyle = ToolStripLayoutStyle.Table
        CType(drpdwn.LayoutSettings, TableLayoutSettings).ColumnCount = 4
        tsm_ReceiptPaymentDetails.DropDown = drpdwn
    End Sub

#End Region

#Region " Image Code "

    ''' <summary>
    ''' Lets the user pick a JPG (or any file). If the dialog is cancelled, FileName stays empty, so
    ''' txtPath is cleared.
    ''' </summary>
    Private Sub btnExplore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExplore.Click
        Dim ofile As New OpenFileDialog
        ofile.CheckFileExists = True
        ofile.CheckPathExists = True
        ofile.Filter = "Jpeg (*.JPG)|*.JPG|All files|*.*"
        ofile.ShowDialog()
        txtPath.Text = ofile.FileName
    End Sub
    ''' <summary>
    ''' Opens frmImage modally on the chosen path, passing dtImageSize so the viewer has the size
    ''' settings.
    ''' </summary>
    Private Sub btnViewImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnViewImage.Click
        Dim frm As New frmImage(_databaseName)
        frm.FileImage = txtPath.Text
        frm.dtImageSize = dtImageSize
        frm.ShowDialog()
    End Sub
    ''' <summary>
    ''' Copies the chosen image into an images folder under the application path, named after
    ''' cmbName with a .JPG extension. Any existing copy is overwritten. The folder is created first
    ''' because File.Copy does not create directories. There is no Catch here, so a blank or missing
    ''' source path throws to the caller.
    ''' </summary>
    Private Sub PathInitalizing()
        If Directory.Exists(Class1.AppPath & "\images") = False Then
            Directory.CreateDirectory(Class1.AppPath & "\images")
        End If
        File.Copy(txtPath.Text, Class1.AppPath & "\images\" & cmbName.Text & ".JPG", True)
    End Sub
    ''' <summary>
    ''' Clears the path and shows the confirmation only when a non-blank path was set.
    ''' </summary>
    Private Sub btnClearImage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClearImage.Click
        If txtPath.Text.Trim <> "" Then
            txtPath.Text = ""
            MessageBox.Show("Image is Clear....", "GARRETRA Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub
#End Region

#Region " Job Work AddLess Details "

    ''' <summary>
    ''' Prints the add/less section and returns k, the number of print lines it emitted. It returns
    ''' 0 when the section is empty or any step throws. Each template line is converted per add/less
    ''' row through WindowBasedConverts and collected in cStr, then printed in order through
    ''' SubPrintWB.
    ''' </summary>
    Private Function WindowsBasedAddLess(ByVal oPrint As SLPrint)
        Dim dtAdd_ls As New DataTable
        Dim cTemp, [cStr]()() As String
        Dim cString, Cline As String
        Dim k = 0
        WindowsBasedAddLess = 0
        Try
            ' Takes the tenth "ô"-separated part of the stored layout and drops its first eight
            ' characters ("AddLess:", as LoadPrint reads it) and its last one. A layout with fewer
            ' parts throws, and the function returns 0.
            cTemp = dtPrit(0)("RichText").ToString.Split("ô")(9).Substring(8, dtPrit(0)("RichText").ToString.Split("ô")(9).Length - 9)
            If cTemp <> "" Then
                cString = ""
                Dim nCount As Integer
                nCount = 01
                Dim cBandInfo = ""
                Dim lPrint As Boolean = True

                Dim nSumloop As Integer = 0
                Dim nSumfirsttime As Integer = 0
                Dim dAmt As Decimal = 0

                ' Split returns at least one element for a non-empty string, so this branch is
                ' taken whenever cTemp has text.
                If cTemp.Split(Chr(10)).Length > 0 Then
                    dtAdd_ls.Clear()
                    ' nDetail chooses the detail table whose Amount total starts the running sum:
                    ' 2 uses invoice details, 3 uses receipt/payment details, and any other value
                    ' uses transaction details.
                    If nDetail = 1 Then
                        dtAdd_ls = dtTransDetails
                    ElseIf nDetail = 2 Then
                        dtAdd_ls = dtInvDetails
                    ElseIf nDetail = 3 Then
                        dtAdd_ls = dtRecPayDet
                    Else
                        dtAdd_ls = dtTransDetails
                    End If
                    Dim cLineprint As String

                    If dtAdd_ls.Columns.Contains("Amount") Then
                        ' With no detail rows, Compute returns DBNull and the conversion to
                        ' Decimal throws, which lands in the Catch with 0 returned.
                        dAmt = dtAdd_ls.Compute("sum(Amount)", "")
                    End If

                    For nRow = 0 To dtAddLess.Rows.Count - 1
                        ' With running totals on, the first template line of a row uses slots
                        ' 0..2: the line itself goes to slot 0, the rule to slot 1 and the total
                        ' to slot 2. That is why the counter starts at 2 and steps by 3.
                        If nRow = 0 AndAlso chkSumAfterEachAddLess.Checked Then
                            nSumloop = 2
                        End If
                        If chkPrintAddLess0.Checked = True Then
                            lPrint = True
                        Else
                            ' Rows with a zero Amount are skipped unless chkPrintAddLess0 is
                            ' ticked.
                            lPrint = (dtAddLess.Rows(nRow)("Amount") <> 0)
                        End If
                        If lPrint Then
                            For y = 0 To cTemp.Split(Chr(10)).Length - 1
                                ReDim Preserve [cStr](nSumloop)
                                If dtAdd_ls.Columns.Contains("Amount") Then
                                    If chkSumAfterEachAddLess.Checked Then
                                        nSumfirsttime = 2
                                        ' The row's amount is added once per row, on its first
                                        ' template line. BEHAVIOR "-" subtracts it and any other
                                        ' value adds it. For example, a detail total of 1000 and a
                                        ' "-" row of 50 give a running total of 950.
                                        If y = 0 Then dAmt = dAmt + (IIf(dtAddLess.Rows(nRow)("BEHAVIOR") = "-", -1, 1) * dtAddLess.Rows(nRow)("Amount"))
                                        Dim cSumline As String = WindowBasedConverts(cTemp.Split(Chr(10))(y), nRow, "AddLess Details", oPrint)
                                        Dim lineString As String = ""
                                        Dim ilinecount As Integer = 0
                                        ' Builds a copy of the converted line with every "|" kept
                                        ' and every other character turned into a space.
                                        ' ilinecount ends as the width of the last column: the
                                        ' characters after the last "|" that is not the line's
                                        ' final character, plus that final character.
                                        For i = 0 To cSumline.Length - 1
                                            If cSumline.Substring(i, 1) = "|" AndAlso i <> cSumline.Length - 1 Then
                                                ilinecount = 0
                                            Else
                                                ilinecount = ilinecount + 1
                                            End If
                                            lineString = lineString + IIf(cSumline.Substring(i, 1) = "|", "|", " ")
                                        Next
                                        If lineString.Contains("|") Then
                                            ' Worked example: "|abc|  12.00|" gives ilinecount 8.
                                            ' Removing 8 characters leaves "|   |", and ilinecount
                                            ' becomes 7. The rule is then "|   |=======|", and the
                                            ' total is dAmt in a 7-wide, 2-decimal field closed by
                                            ' "|". The rule and total therefore sit under the last
                                            ' column.
                                            lineString = lineString.Remove(lineString.Length - ilinecount)
                                            ilinecount = ilinecount - 1
                                            [cStr](nSumloop - 1) = {lineString & Class1.replicate("=", ilinecount) + "|"}
                                            [cStr](nSumloop) = {lineString & Class1.Str(dAmt, ilinecount, 2) + "|"}
                                        Else
                                            ' A line without "|" puts the rule and total in the
                                            ' last 12 positions. A converted line shorter than 12
                                            ' characters makes Remove throw.
                                            lineString = lineString.Remove(lineString.Length - 12)
                                            ilinecount = ilinecount - 1
                                            [cStr](nSumloop - 1) = {lineString & Class1.replicate("=", 12)}
                                            [cStr](nSumloop) = {lineString & Class1.Str(dAmt, 12, 2)}
                                        End If
                                    End If
                                End If
                                ' With running totals on, nSumfirsttime is 2, so the template line
                                ' lands two slots before its total. Otherwise both counters are 0
                                ' and each line takes the next single slot.
                                [cStr](nSumloop - nSumfirsttime) = {WindowBasedConverts(cTemp.Split(Chr(10))(y), nRow, "AddLess Details", oPrint)}
                                If chkSumAfterEachAddLess.Checked Then
                                    nSumloop = nSumloop + 3
                                Else
                                    nSumloop = nSumloop + 1
                                End If
                            Next
                        End If
                    Next
                    Dim ncount1 As Integer = 0
                    k = 0
                    If Not [cStr] Is Nothing Then

                        ' Slots that were never filled print as blank lines. Each printed slot
                        ' moves nLine down by 0.5 at font size 8 and 0.75 at other sizes, and
                        ' counts toward the returned k.
                        For nRow = 0 To [cStr].Length - 1
                            cLineprint = ""
                            If [cStr](nRow) Is Nothing Then
                                cLine = ""
                            Else
                                cLine = [cStr](nRow)(0)
                            End If
                            cLineprint = cLineprint & cLine & " "
                            SubPrintWB(cLineprint, oPrint, "")
                            k = k + 1
                            oPrint.nLine += IIf(nFontSize = 8, 0.5, 0.75)
                        Next
                    End If
                Else
                    If cBandInfo.Contains("CENTER_PRINT") Then
                        oPrint.Center(cTemp, oPrint.nLine, lBold, nFontSize)
                    Else
                        oPrint.printText(cTemp, oPrint.nLine, 1, lBold, nFontSize)
                    End If
                    oPrint.nLine += IIf(nFontSize = 8, 0.5, 0.75)
                End If

            End If
        Catch ex As Exception
            Exceptions(ex.Message, "AddLess Details")
        End Try
        Return k
    End Function
#End Region

    Private Sub txtSize_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSize.TextChanged
    End Sub

    ''' <summary>
    ''' Returns the AccountMaster rows for the given trnasId, sorted by AcName. On error it returns
    ''' an empty table after reporting the exception.
    ''' </summary>
    Public Function GetAccountMaster(ByVal nTransid As Integer, ByVal mysqlconn As MySqlConnection) As DataTable
        Dim dt, dtEmp As New DataTable
        Try
            Dim [cStr] As String
            [cStr] = " select * from AccountMaster where trnasId = @trnasId ORDER BY AcName;"
            Using da As New MySqlDataAdapter([cStr], mysqlconn)
                da.SelectCommand.Parameters.AddWithValue("@trnasId", nTransid.ToString)
                da.Fill(dt)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetAccountMaster")
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Builds and runs the stored query named TblName, filtered to nTransid. The result is an empty
    ''' table when the query is not stored, its backing table is missing, or any step fails.
    ''' </summary>
    Public Function GetQuery(ByVal nTransid As String, ByVal mysqlconn As MySqlConnection, Optional ByVal TblName As String = "", Optional ByVal nItem As Integer = 1) As DataTable
        Dim dt As New DataTable
        Dim [cStr] As String = ""

        Dim dt1 As New DataTable
        Dim cQuery As String = ""
        Dim lPostedT As Boolean = True
        Try
            ' The stored query is split into parts Q_1 to Q_4. Only the first row (lowest id) with
            ' this description is used.
            [cStr] = " select * from defaultsas.sqlq where Q_Desc = @TblName order by id"

            Using da As New MySqlDataAdapter([cStr], mysqlconn)
                da.SelectCommand.Parameters.AddWithValue("@TblName", TblName.ToString)
                da.Fill(dt1)
            End Using
            If dt1.Rows.Count > 0 Then
                ' Each known name sets the key column to filter on and the table that QueryEx must
                ' find. SalePurchSumDet filters with an IN list and runs without an existence
                ' check.
                If TblName = "Master" Then
                    cQuery = " and  billmaster.trnasId  = "
                    lPostedT = QueryEx("billmaster", conn)
                ElseIf TblName = "btrans" Then
                    cQuery = " and  btrans.billtransId  = "
                    lPostedT = QueryEx("btrans", conn)
                ElseIf TblName = "ctrans" Then
                    cQuery = " and  ctrans.billtransId  = "
                    lPostedT = QueryEx("ctrans", conn)
                ElseIf TblName = "AddLessMst" Then
                    ' For AddLessMst with nItem 1, the filter is also limited to rows whose TTYPE
                    ' is 'BILL'.
                    cQuery = IIf(nItem = 1, " and  `b`.`TTYPE` =  'BILL'", "") + " and `b`.BillTransID  = "
                    lPostedT = QueryEx("addless_master", conn)
                ElseIf TblName = "jourdet" Then
                    cQuery = " and  `journaltrn_trans`.MasterTransID  = "
                    lPostedT = QueryEx("journaltrn_trans", conn)
                ElseIf TblName = "journaltrn" Then
                    cQuery = " and  `journaltrn`.`TrnasID` = "
                    lPostedT = QueryEx("journaltrn", conn)
                ElseIf TblName = "recdtrn_trans_view" Then
                    cQuery = " and `recdtrn_trans`.`SlipID` = "
                    lPostedT = QueryEx("recdtrn_trans", conn)
                ElseIf TblName = "RecPayMst" Then
                    cQuery = " and `recdtrn`.`Trnasid` = "
                    lPostedT = QueryEx("recdtrn", conn)
                ElseIf TblName = "AccountMaster" Then
                    cQuery = " and `accountmaster`.`Trnasid` = "
                    lPostedT = QueryEx("accountmaster", conn)
                ElseIf TblName = "ProductionMst" Then
                    cQuery = " and a.trnasid = "
                    lPostedT = QueryEx("ProductionMst", conn)
                ElseIf TblName = "SalePurchSumDet" Then
                    cQuery = " and b.trnasid in "
                End If

                If lPostedT Then
                    Dim cCondition As String = nTransid.ToString
                    Dim oParams As New List(Of MySqlParameter)
                    ' A "= " filter binds nTransid as one parameter. An " in " filter splits a
                    ' list such as "(1, '2',3)" into separate parameters with quotes and spaces
                    ' trimmed, and the condition becomes "(@nTransid0,@nTransid1,@nTransid2)".
                    If cQuery.EndsWith("= ") Then
                        cCondition = "@nTransid"
                        oParams.Add(New MySqlParameter("@nTransid", nTransid.ToString.Trim))
                    ElseIf cQuery.EndsWith(" in ") Then
                        Dim cItems() As String = nTransid.ToString.Trim.TrimStart("("c).TrimEnd(")"c).Split(","c)
                        Dim cNames As New List(Of String)
                        For i = 0 To cItems.Length - 1
                            cNames.Add("@nTransid" & i.ToString)
                            oParams.Add(New MySqlParameter("@nTransid" & i.ToString, cItems(i).Trim(" "c, "'"c, """"c)))
                        Next
                        cCondition = "(" & String.Join(",", cNames.ToArray) & ")"
                    End If
                    ' The filter goes between Q_2 and Q_3. Stored Q_2 text must therefore end
                    ' where an " and ..." condition can follow, because GetSchema appends its own
                    ' condition at the same place.
                    [cStr] = dt1.Rows(0)("Q_1") & " " & dt1.Rows(0)("Q_2") & cQuery & cCondition & " " & dt1.Rows(0)("Q_3") & " " & dt1.Rows(0)("Q_4")

                    Using da As New MySqlDataAdapter([cStr], mysqlconn)
                        ' The command timeout reuses the connection's ConnectionTimeout in
                        ' seconds, so long report queries get the same limit as connecting.
                        da.SelectCommand.CommandTimeout = mysqlconn.ConnectionTimeout
                        da.SelectCommand.Parameters.AddRange(oParams.ToArray)
                        da.Fill(dt)
                    End Using

                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetQuery of " + TblName)
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Reports whether a table named TblNameEx exists in the connection's current database. SHOW
    ''' TABLE STATUS LIKE treats "_" and "%" as wildcards, so "addless_master" also matches names
    ''' differing in that position. A failed check is reported and still returns True.
    ''' </summary>
    Public Function QueryEx(ByVal TblNameEx As String, ByVal mysqlconn As MySqlConnection) As Boolean
        Dim dt As New DataTable
        Dim lPostedT As Boolean = True
        Try
            Dim [cStr] As String = "SHOW TABLE status LIKE @TblNameEx"

            Using da As New MySqlDataAdapter([cStr], mysqlconn)
                da.SelectCommand.Parameters.AddWithValue("@TblNameEx", TblNameEx)
                da.Fill(dt)
            End Using
            If dt.Rows.Count = 0 Then
                lPostedT = False
            End If

        Catch ex As Exception
            Exceptions(ex.Message, "QueryEx of " + TblNameEx)
        End Try
        Return lPostedT
    End Function

    ''' <summary>
    ''' Describes the columns of a stored query, returning one row per column with ColName, DataType
    ''' (the .NET type name) and FieldDesc (again the column name). Only queries whose rep_id is
    ''' null, empty or '0' are used. Errors are shown in a message box and give an empty DataSet.
    ''' </summary>
    Public Function GetSchema(ByVal TableName As String, ByVal DataBaseName As String, Optional ByVal mysqlConn As MySqlConnection = Nothing) As DataSet
        Dim [cStr] As String = ""
        Dim dt, dtCopy As New DataTable
        Dim ds = New DataSet()

        Try
            [cStr] = " select * from defaultsas.sqlq where case when ifnull(rep_id,'0') = '' then '0' else ifnull(rep_id,'0') end  = '0' and Q_desc = @TableName order by id"
            Using da As New MySqlDataAdapter([cStr], mysqlConn)
                da.SelectCommand.Parameters.AddWithValue("@TableName", TableName)
                da.Fill(dt)
            End Using
            If dt.Rows.Count > 0 Then
                ' The appended " and 1 = -1 " matches no rows, so the fill brings back only the
                ' column layout, without any data.
                [cStr] = dt.Rows(0)("Q_1") & " " & dt.Rows(0)("Q_2") & " and 1 = -1  " & dt.Rows(0)("Q_3") & " " & dt.Rows(0)("Q_4")

                Using da As New MySqlDataAdapter([cStr], mysqlConn)
                    da.SelectCommand.CommandTimeout = mysqlConn.ConnectionTimeout
                    da.Fill(dtCopy)
                End Using

                ds.Clear()
                ds.Reset()
                ds.Tables.Add()
                With ds.Tables(0)
                    .Columns.Add("ColName")
                    .Columns.Add("DataType")
                    .Columns.Add("FieldDesc")
                    For i = 0 To dtCopy.Columns.Count - 1
                        .Rows.Add()
                        .Rows(i)(0) = dtCopy.Columns(i).ColumnName
                        .Rows(i)(1) = dtCopy.Columns(i).DataType.Name
                        .Rows(i)(2) = dtCopy.Columns(i).ColumnName
                    Next
                End With
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "GetSchema")
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Returns one row per taka of the bill, lot and item. TakaNo counts the bill's takas of the
    ''' same item and lot whose trnasid is not greater than this one, giving a running sequence such
    ''' as 1, 2, 3. Qty is pqty plus short, with a null short counted as 0. Rows are ordered by the
    ''' numeric value of the last three characters of takarow, so "T0012" sorts as 12.
    ''' </summary>
    Private Function GetInwardSubDets(ByVal nTransid As Integer, ByVal nItemcode As Integer, ByVal cLotNo As String, ByVal mysqlconn As MySqlConnection) As DataTable
        Dim dt As New DataTable
        Dim [cStr] As String = " select a.takarow, a.`trnasid` AS `TRNASID`, a.`itemcode` AS `ITEMCODE`, " +
                                " count(b.`trnasid`) AS `TakaNo`,  a.`pqty` + ifnull(a.`short`,0) AS `Qty`, a.`qty` AS `recqty`, " +
                                " a.`billid` AS `BILLID`, " +
                                " a.`lotno` AS `lotno`, 0 AS `In_BillId` " +
                                " from `takas` a " +
                                " left join takas b on b.trnasid <= a.trnasid and a.`itemcode` = b.`itemcode` and a.`lotno` = b.lotno " +
                                " and b.`billid` = @nTransid " +
                                " Where a.billId   = @nTransid " +
                                " and a.LotNo = @cLotNo and a.itemcode = @nItemcode " +
                                " group by a.takarow, a.`trnasid`, a.`itemcode`, " +
                                " cast(substr(a.`takarow`,(length(a.`takarow`) - 2),3) as unsigned),  a.`pqty` + ifnull(a.`short`,0), a.`qty`, " +
                                " a.`billid`, a.`lotno` ORDER BY cast(substr(a.`takarow`,(length(a.`takarow`) - 2),3) as unsigned);"
        Try

            Using da As New MySqlDataAdapter([cStr], mysqlconn)
                da.SelectCommand.Parameters.AddWithValue("@nTransid", nTransid.ToString)
                da.SelectCommand.Parameters.AddWithValue("@cLotNo", cLotNo)
                da.SelectCommand.Parameters.AddWithValue("@nItemcode", nItemcode.ToString)
                da.Fill(dt)
            End Using

        Catch ex As Exception
            Exceptions(ex.Message, "GetInSubDet")
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Requires a format name, then asks for confirmation with No as the default button. On Yes it
    ''' deletes the PrintMaster row whose Trnasid is Val(cmbPrint.Tag), which is 0 for a non-numeric
    ''' Tag. Either way the form is cleared and cmbPrint_Validating reloads the format list.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        If cmbName.Text = "" Then
            MessageBox.Show("First Eneter Name", "GARRETRA Message")
            cmbName.Focus()
            Exit Sub
        End If
        If MessageBox.Show("Are you want to Delete ? ", "GARRETRA Message", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            Services.ExecuteQuery("delete from PrintMaster where Trnasid = " & Val(cmbPrint.Tag) & ";", True, conn)
            MessageBox.Show("Format Deleted.....", "GARRETRA Message")
        End If
        cmbPrint.Text = ""
        cmbName.Text = ""
        ClearData()
        cmbPrint_Validating(Nothing, Nothing)
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base form dispose even when disposing a designer component
        ' throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
