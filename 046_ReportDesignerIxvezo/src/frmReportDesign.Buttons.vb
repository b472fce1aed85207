' Drives the filter buttons on the first tab of the report design form, each of whose Tag holds an
' "ô"-delimited spec describing one report filter. btn_click turns that spec into a pick list,
' either from the distinct values of the cached report data or from a master table loaded through
' Services and queried over MySQL. It passes the list and the current selection to GridList2, sets
' the button's label to "All", a single name or "Selective", and keeps the comma-separated sel
' list of filtered buttons. When GridList2 is validated, the chosen keys go into aSumm and back
' into the button's Tag, and btn_click runs again for that button to refresh its label. OK runs
' LoadReportDetail, Cancel closes the form, and both get bold red styling while focused.
Imports RaldaDor.Services
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient

Partial Public Class frmReportDesign
    Inherits System.Windows.Forms.Form

    '----Click event 
    Private Sub btn_click(ByVal sender As Object, ByVal e As EventArgs)
        Dim sSpecCode As String = ""
        Dim sMasterType As String = ""
        Dim sMasterName As String = ""
        Dim sMasterCond As String = ""
        Dim dt As DataTable = New DataTable
        Dim dts As DataTable = New DataTable
        Dim sSQL As String = ""
        Dim bCheckValue As Boolean = True
        Dim sWhere As String = ""
        Dim stritemId As String = ""
        Dim vsSpecCode As Integer = 0
        Dim iCHeadSelect As New Integer, sMasterValue As String = ""
        Dim strSelect As String = ""

        ' Split always returns at least one element, so this test always passes. The Tag fields
        ' are: 0 the row index into dTable, 1 the ac_group condition list, 2 the current selection
        ' padded by two characters on each side, 3 the master type, 4 the column name, 5 extra
        ' text, and 6 an optional list of keys to preselect.
        If CType(sender, System.Windows.Forms.Button).Tag.ToString.Split("ô").Length > 0 Then
            vsSpecCode = CType(sender, System.Windows.Forms.Button).Tag.ToString.Split("ô")(0)
            sMasterCond = CType(sender, System.Windows.Forms.Button).Tag.ToString.Split("ô")(1)
            sMasterValue = CType(sender, System.Windows.Forms.Button).Tag.ToString.Split("ô")(2)
            sMasterType = CType(sender, System.Windows.Forms.Button).Tag.ToString.Split("ô")(3)
            sMasterName = CType(sender, System.Windows.Forms.Button).Tag.ToString.Split("ô")(4)
            sWhere = CType(sender, System.Windows.Forms.Button).Tag.ToString.Split("ô")(5)
            If CType(sender, System.Windows.Forms.Button).Tag.ToString.Split("ô").Length > 6 Then
                strSelect = CType(sender, System.Windows.Forms.Button).Tag.ToString.Split("ô")(6)
            Else
                strSelect = ""
            End If
        End If

        ' DISTINCT lists the unique values of column sMasterName from dtData, which is loaded
        ' through GetReportTypeSchema only when it has no rows. Both tables get a "dist"
        ' expression column that is constant -1, so column 0 of dt is -1 and column 1 holds the
        ' value.
        If sMasterType = "DISTINCT" Then
            dts.Dispose()
            If dtData.Rows.Count = 0 Then
                dtData = GetReportTypeSchema(irepid, conn, "", "", "", "")
            End If
            dts = dtData.DefaultView.ToTable(True, sMasterName)
            dts.Columns.Add("dist", GetType(System.Int32), "-1")
            dts.TableName = "Table2"
            dt.Columns.Add("dist", GetType(System.Int32), "-1")
            dt.Columns.Add(sMasterName)
            dt.TableName = "Table1"
            ' Names the select list, with the same shape as the master case: a key column first,
            ' then the display column.
            stritemId = "-1,`" & sMasterName & "`"
            Dim j As Integer = 0
            For i As Integer = 0 To dts.Rows.Count - 1
                dt.Rows.Add()
                dt.Rows(j).Item(sMasterName) = dts.Rows(i).Item(sMasterName)
                j = j + 1
            Next
        Else

            ' The second ";" part of OrgField is the master code. Without it sSpecCode stays empty
            ' and no lister below runs.
            If dTable.Rows.Item(vsSpecCode)("OrgField").ToString.Split(";").Length > 1 Then
                sSpecCode = dTable.Rows.Item(vsSpecCode)("OrgField").ToString.Split(";")(1)
            End If

            dts.Dispose()
            'Get the values for respective master type selected
            If sSpecCode.ToUpper Like "AC" Then
                dts = Services.Rep_AcMasterLister(0, conn, "")
            ElseIf sSpecCode.ToUpper = "AG" Then
                dts = Services.Rep_AcGrPMasterLister(0, conn, "")
            ElseIf sSpecCode.ToUpper = "GR" Then
                dts = Services.Rep_GrMasterLister(0, conn, "")
            ElseIf sSpecCode.ToUpper = "CT" Then
                dts = Services.Rep_CityMasterLister(0, conn, "")
            ElseIf sSpecCode.ToUpper = "ST" Then
                dts = Services.Rep_StateMasterLister(0, conn, "")
            ElseIf sSpecCode.ToUpper = "HT" Then
                dts = Services.Rep_HasteMasterLister(0, conn, "")
            ElseIf sSpecCode.ToUpper = "IT" Then
                dts = Services.Rep_ItemMasterLister(0, conn, "")
            ElseIf sSpecCode.ToUpper = "TR" Then
                dts = Services.Rep_TransMasterLister(0, conn, "")
            ElseIf sSpecCode.ToUpper = "CO" Then
                dts = Services.Rep_CompanyMasterLister(0, conn, "")
            ElseIf sSpecCode.ToUpper = "DG" Then
                dts = Services.Rep_DesignMasterLister(0, conn, "")
            ElseIf sSpecCode.ToUpper = "MN" Then
                dts = Services.Rep_MenuMasterLister(0, conn, "")
            ElseIf sSpecCode.ToUpper = "BR" Then
                dts = Services.Rep_BrokerMasterLister(0, conn, "")
            ElseIf sSpecCode.ToUpper = "GP" Then
                dts = Services.Rep_GrpMasterLister(0, conn, "")
            ElseIf sSpecCode.ToUpper = "AR" Then
                dts = Services.Rep_AreaMasterLister(0, conn, "")
            End If

            'Set master - Ac Code, in the last so as to fetch name.
            For i As Integer = 0 To dts.Columns.Count - 1
                stritemId += dts.Columns(i).Caption
                If i = 1 Then Exit For Else stritemId += ", "
            Next
            dt.Dispose()
            stritemId += IIf(dTable.Rows.Item(vsSpecCode)("Masters").ToString.Trim = "", "", "," & dTable.Rows.Item(vsSpecCode)("Masters").ToString.Trim)
            If strSelect.Trim <> "" Then
                ' Turns a preselect list into a selection by matching the first selected column
                ' against strSelect. Keys 5 and 9 become "  5,9  ", the same two-space padding
                ' that field 2 uses. dt is then cleared so the full list below fills rows into the
                ' same columns.
                sSQL = "select " + stritemId + " from " + dts.TableName + IIf(strSelect.Trim <> "", " where " & stritemId.Split(",")(0).ToString & " in (" & strSelect & ")", "") & " order by 2;"
                Using da As New MySqlDataAdapter(sSQL, conn)
                    da.Fill(dt)
                    dt.TableName = "Table1"
                End Using
                If dt.Rows.Count > 0 Then
                    sMasterValue = ""
                    For ct As Integer = 0 To dt.Rows.Count - 1
                        If ct = 0 Then sMasterValue = "  "
                        sMasterValue += dt.Rows(ct).Item(0).ToString
                        If ct <> dt.Rows.Count - 1 Then sMasterValue += "," Else sMasterValue += "  "
                    Next
                    dt.Clear()
                End If
            End If

            ' A pending current-company flag forces the selection to iCompanyid. The flag is reset
            ' further down once aSumm has been updated, so this happens only once.
            If lCurrComp = True AndAlso sSpecCode.ToUpper = "CO" Then
                sMasterValue = "  " & iCompanyid.ToString & "  "
            End If
            ' Loads the full pick list, restricted on ac_group only when a condition was given.
            ' "order by 2" sorts by the second selected column, which is the name.
            sSQL = "select " + stritemId + " from " + dts.TableName + IIf(sMasterCond.Trim <> "", " where ac_group in (" & sMasterCond & ")", "") & " order by 2;"
            Using da As New MySqlDataAdapter(sSQL, conn)
                da.Fill(dt)
            End Using
        End If

        ' iCHeadSelect was created with New Integer, so it is 0.
        GridList2.LoadCursor(dt, "", False, iCHeadSelect, False, sMasterValue, sMasterType, sSpecCode)

        ' An empty selection means no filter: the label shows "All" and the button text is removed
        ' from sel.
        If sMasterValue = "" Then
            Me.TabPage1.Controls.Item("lbl" & CType(sender, System.Windows.Forms.Button).Text).Text = "All"
            For i As Integer = 0 To sel.Split(",").Length - 1
                If sel.Split(",")(i) = CType(sender, System.Windows.Forms.Button).Text Then
                    ' After the first position, ",Text" is dropped. At the first position, "Text,"
                    ' is dropped, or the bare text if it stands alone. For example, "CITY,STATE"
                    ' minus CITY leaves "STATE".
                    If i >= 1 Then
                        sel = sel.Replace("," & CType(sender, System.Windows.Forms.Button).Text, "")
                    Else
                        If sel.Contains(",") Then sel = sel.Replace(CType(sender, System.Windows.Forms.Button).Text & ",", "") Else sel = sel.Replace(CType(sender, System.Windows.Forms.Button).Text, "")
                    End If
                    Exit For
                End If
            Next
        Else
            ' Strips the two padding characters on each side. " ( 5, 9 ) " becomes " 5, 9 ", which
            ' is usable inside an IN list.
            Dim str As String = sMasterValue.Substring(2, sMasterValue.Length - 4)
            Dim dtm As New DataTable
            Dim strAc As String = ""
            For i As Integer = 0 To dTable.Rows.Count - 1
                If dts.Columns.Item(0).Caption.ToUpper = dTable.Rows(i).Item("Col_Head") Then
                    strAc = dTable.Rows(i).Item("OrgField")
                    Exit For
                End If
            Next

            ' For DISTINCT the selected values are matched in memory with DataTable.Select on
            ' dts's first column. Otherwise the selected rows are fetched from the master table by
            ' key.
            If sMasterType = "DISTINCT" Then
                dtm.Clear()
                dtm.Columns.Clear()
                dtm.Columns.Add("DIST")
                Dim ms() As DataRow = dts.Select(dts.Columns.Item(0).Caption & " in (" & str & ")")

                For Each row As DataRow In ms
                    dtm.Rows.Add(row.Item(0))
                Next
            Else
                sSQL = "select " + stritemId + " from " + dts.TableName + " where `" & dts.Columns.Item(0).Caption & "` in (" & str & ") order by 2; commit;"
                Using da As New MySqlDataAdapter(sSQL, conn)
                    da.SelectCommand.CommandTimeout = 3000
                    da.Fill(dtm)
                End Using
            End If

            ' A single selected key shows that row's name, read through the master table's second
            ' caption. Several keys show "All" when they cover every listed row, and "Selective"
            ' otherwise.
            If sMasterValue.Split(",").Length = 1 Then
                If dtm.Rows.Count > 0 Then Me.TabPage1.Controls.Item("lbl" & CType(sender, System.Windows.Forms.Button).Text).Text = dtm.Rows(0).Item(dts.Columns.Item(1).Caption.ToUpper)
            Else
                If dtm.Rows.Count = dt.Rows.Count Then
                    Me.TabPage1.Controls.Item("lbl" & CType(sender, System.Windows.Forms.Button).Text).Text = "All"
                Else
                    Me.TabPage1.Controls.Item("lbl" & CType(sender, System.Windows.Forms.Button).Text).Text = "Selective"
                End If
            End If
            dtm.Dispose()
            ' Appends the button text to sel only when it is not already there, so each filtered
            ' button appears once.
            If sel <> "" Then
                For i As Integer = 0 To sel.Split(",").Length - 1
                    If sel.Split(",")(i) = CType(sender, System.Windows.Forms.Button).Text Then
                        bCheckValue = False
                        Exit For
                    End If
                Next
            End If
            If bCheckValue Then sel += IIf(sel <> "", ",", "") & CType(sender, System.Windows.Forms.Button).Text
        End If

        If sSpecCode <> "" Then
            ' Stores the grid's current value as this button's summary entry, so a forced
            ' current-company selection is recorded without any user pick.
            If lCurrComp = True AndAlso sSpecCode.ToUpper = "CO" Then
                For j As Integer = 0 To aSumm.Length - 1
                    If Not aSumm(j) Is Nothing Then
                        If aSumm(j)(0) = CType(sender, System.Windows.Forms.Button).Text Then
                            aSumm(j)(1) = ArrayToStrList(GridList2.GetValue)
                        End If
                    End If
                Next
                lCurrComp = False
            End If
        End If

        'STATIC Report
        If sSpecCode <> "" Then
            ' MN entries take the grid's current value at once, each time the button is clicked.
            If sSpecCode.ToUpper = "MN" Then
                For j As Integer = 0 To aSumm.Length - 1
                    If Not aSumm(j) Is Nothing Then
                        If aSumm(j)(0) = CType(sender, System.Windows.Forms.Button).Text Then
                            aSumm(j)(1) = ArrayToStrList(GridList2.GetValue)
                        End If
                    End If
                Next
            End If
        End If

        ' Lays GridList2 over the tab page, shows the back button and the "Select ..." caption,
        ' and hides OK and Cancel while the list is open.
        GridList2.Visible = True
        GridList2.Tag = CType(sender, System.Windows.Forms.Button).Text
        GridList2.Top = TabPage1.Top - 25
        GridList2.Left = TabPage1.Left - 2
        GridList2.Width = TabPage1.Width - 2
        GridList2.Height = TabPage1.Height - 35
        btnBack.Visible = True
        btnBack.Top = TabPage1.Height - 30
        btnBack.Left = TabPage1.Width - 200
        lblPostName.Visible = True
        lblPostName.Top = TabPage1.Top - 20
        lblPostName.Left = (TabPage1.Width / 2) - 20
        lblPostName.Text = "Select " & StrConv(CType(sender, System.Windows.Forms.Button).Text, VbStrConv.ProperCase)
        lblPostName.ForeColor = Color.Chocolate
        lblPostName.BringToFront()
        btnOk.Visible = False
        btnCancel.Visible = False
        GridList2.txt_search.Focus()
    End Sub


    ''' <summary>
    ''' Runs only while the grid is visible. The aSumm entry keyed by the grid's Tag, which holds
    ''' the button text, takes the formatted selection. The button's Tag keeps fields 0, 1, 3 and 4,
    ''' takes the new selection as field 2, and does not carry over field 6. btn_click then re-runs
    ''' to refresh the label and sel.
    ''' </summary>
    Private Sub GridList_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles GridList2.Validating
        Try
            Dim sMasterValue As String = ""
            If GridList2.Visible Then
                For j As Integer = 0 To aSumm.Length - 1
                    If Not aSumm(j) Is Nothing Then
                        If aSumm(j)(0) = CType(sender, GridList).Tag Then
                            aSumm(j)(1) = ArrayToStrList(CType(sender, GridList).GetValue)
                            ' Trims and drops the first and last characters, so " ( 5, 9 ) "
                            ' becomes " 5, 9 ".
                            If aSumm(j)(1) <> "" Then sMasterValue = aSumm(j)(1).Trim.Substring(1, aSumm(j)(1).Trim.Length - 2)
                            TabPage1.Controls.Item("Btn" + CType(sender, GridList).Tag).Tag = TabPage1.Controls.Item("Btn" + CType(sender, GridList).Tag).Tag.ToString.Split("ô")(0) + "ô" + TabPage1.Controls.Item("Btn" + CType(sender, GridList).Tag).Tag.ToString.Split("ô")(1) + "ô" + aSumm(j)(1) + "ô" + TabPage1.Controls.Item("Btn" + CType(sender, GridList).Tag).Tag.ToString.Split("ô")(3) + "ô" + TabPage1.Controls.Item("Btn" + CType(sender, GridList).Tag).Tag.ToString.Split("ô")(4) + "ô" + TabPage1.Controls.Item("Btn" + CType(sender, GridList).Tag).Tag.ToString.Split("ô")(5) + sMasterValue
                            btn_click(TabPage1.Controls.Item("Btn" + CType(sender, GridList).Tag), Nothing)
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            ' Any error is shown to the user rather than rethrown, so validation is never
            ' cancelled.
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - GridList_Validating", MessageBoxButtons.OK)
        End Try
    End Sub

    'Return Value in String
    Public Shared Function ArrayToStrList(ByVal aArray As ArrayList) As String
        ' Joins the items with ", " and wraps them as " ( a, b ) ". Nothing, or a list that joins
        ' to blank text, returns "".
        Dim strList As String = ""
        If Not aArray Is Nothing Then
            Dim i As Integer
            ' For an empty list UBound is -1, so the loop body never runs.
            For i = 0 To UBound(aArray.ToArray)
                If i > 0 Then strList += ", " ' delimeter
                strList += aArray(i).ToString
            Next
            If Trim(strList) <> "" Then
                strList = " ( " & strList & " ) "
            End If
        End If
        Return strList
    End Function

#Region "Buttons"

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Cancel is hidden while the pick list is open, so it closes the form only in the normal
        ' view.
        If btnCancel.Visible = True Then 'Cancel          
            GridList2.Visible = False
            Me.Close()
        End If
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        If btnOk.Visible = True Then 'Ok
            ' Both buttons stay disabled while LoadReportDetail runs and are re-enabled after it
            ' returns.
            btnOk.Enabled = False
            btnCancel.Enabled = False
            LoadReportDetail()

            btnOk.Enabled = True
            btnCancel.Enabled = True
        End If
    End Sub

    '--- change save button color on enter (the button keeps the font it is given)
    Private Sub ChangeBtnColorOnEnter(ByVal btn As Button)
        ' A new bold Tahoma 8 font is assigned on each focus. Any error while styling is ignored
        ' by the empty Catch.
        Dim fn As New Font("tahoma", 8, FontStyle.Bold)
        Try

            With btn
                .ForeColor = Color.Red
                .Font() = fn
            End With
        Catch ex As Exception

        End Try
    End Sub

    '--- change save button color on leave     
    Private Sub ChangeBtnColorOnLeave(ByVal btn As Button)
        ' Restores black text and a regular Tahoma 8 font. Errors are ignored here too.
        Dim fn As New Font("tahoma", 8, FontStyle.Regular)
        Try
            With btn
                .ForeColor = Color.Black
                .Font() = fn
            End With
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' OK and Cancel share these focus handlers.
    ''' </summary>
    Private Sub btnOk_Enter(sender As Object, e As EventArgs) Handles btnCancel.Enter, btnOk.Enter
        ChangeBtnColorOnEnter(CType(sender, Button))
    End Sub

    Private Sub btnOk_Leave(sender As Object, e As EventArgs) Handles btnCancel.Leave, btnOk.Leave
        ChangeBtnColorOnLeave(CType(sender, Button))
    End Sub

#End Region

End Class
