' Keyboard shortcuts on the main form open the agency ledger and bills reports, and two menu
' builders fill submenus from the .repx layout files found in report folders under the application
' directory. Each generated entry carries a Tag of the form "id;shortdir;name", and the click
' handlers split that Tag to choose and open the matching report viewer. Folders that do not exist
' are created, so a later rebuild finds them. Option Compare Text makes the string comparisons
' below, such as Text = "-" and the "AGE" check, case-insensitive.
Option Compare Text
Imports sysmanage
Partial Public Class MDI_frm_Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only two exact combinations act: Shift+F4 with neither Ctrl nor Alt, and Alt+F5 with neither
    ''' Shift nor Ctrl. Shift+Ctrl+F4, for example, falls through both branches. The base handler
    ''' runs first, so KeyUp subscribers see the key before any report opens.
    ''' </summary>
    Protected Overrides Sub OnKeyUp(e As System.Windows.Forms.KeyEventArgs)
        MyBase.OnKeyUp(e)
        Dim strReportDirFilePth As String = ""
        Dim apiWinImpClass As New APIImplements
        If e.Shift And Not e.Control And Not e.Alt And e.KeyCode = Keys.F4 Then
            ' The ledger opens only when the first three characters of the company nature read
            ' "AGE", so "Agency" qualifies and "School" does not.
            If Mid(gblCompanyNature, 1, 3).ToUpper = "AGE" Then
                Me.Cursor = Cursors.WaitCursor
                ' The report folder path is converted by GetShortPathName with a MAX_PATH buffer
                ' length before it is handed to the viewer.
                strReportDirFilePth = apiWinImpClass.GetShortPathName(My.Application.Info.DirectoryPath & "\Reports\AGLDGER", APIImplements.DirectoryPathLength.MAX_PATH)
                Dim ledgerClass As New GARRETRA.Agency.xtraLedger(service_fetch.GetConnectedDatabaseName)
                ledgerClass.xShow(Me, gblCompanyID, -1000, strReportDirFilePth, "", gblUserID, gblACYear, 0, "", "", "")
                Me.Cursor = Cursors.Default
            End If
        ElseIf Not e.Shift And Not e.Control And e.Alt And e.KeyCode = Keys.F5 Then
            ' Unlike Shift+F4, this branch does not check the company nature. Instead it passes
            ' gblCompanyNature to the bills report constructor.
            Me.Cursor = Cursors.WaitCursor
            strReportDirFilePth = apiWinImpClass.GetShortPathName(My.Application.Info.DirectoryPath & "\Reports\FINDITEM", APIImplements.DirectoryPathLength.MAX_PATH)
            Dim proRegClass As New GARRETRA.Printing.xtraProRegbills(service_fetch.GetConnectedDatabaseName, gblCompanyNature)
            proRegClass.xShow(Me, gblCompanyID, -15, strReportDirFilePth, "", gblUserID)
            Me.Cursor = Cursors.Default
        End If
    End Sub

    Private Sub AgencyLedgerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AgencyLedgerToolStripMenuItem.Click
        ' Builds key data of Shift plus F4, so e.Shift is True and e.KeyCode is F4. The first
        ' branch of OnKeyUp then runs and still applies the "AGE" company check.
        OnKeyUp(New KeyEventArgs(Keys.Shift Or Keys.F4))
    End Sub

#Region "Windows Explorer Toolbar"

    '---------------- ************** ----------------------
    '  R E P O R T S    S C H O O L    S U M B E P U
    '---------------- ************** ----------------------
    Public Sub AddWinXtraSchoolSubMenus()
        ' When school support is off, nothing is built, and any existing school submenus keep
        ' their current contents.
        If GBL_SCHOOL_ENABLED = False Then Return
        Dim tsmi As ToolStripItem = Nothing
        Dim di As IO.DirectoryInfo = Nothing
        Dim strReportsDirPath As String = ""
        Dim strReportname As String = ""
        Dim strReportDirFilePth As String = ""
        Dim apiWinImpClass As New APIImplements
        Dim menuItem As ToolStripMenuItem = Nothing
        Try
            ' Separator items, whose Text is "-", are skipped. Only items whose Tag parses through
            ' Val to a positive number are rebuilt, and within those only the Tag 265791 adds
            ' entries.
            For Each toolItems As ToolStripItem In TTSM_SCHOOL.DropDownItems
                If toolItems.Text = "-" Then
                Else
                    If Val(toolItems.Tag) > 0 Then
                        di = Nothing
                        ' Clears the tagged item's own dropdown before the entries below are
                        ' added.
                        CType(toolItems, System.Windows.Forms.ToolStripMenuItem).DropDownItems.Clear()
                        Select Case Val(toolItems.Tag)
                            'EDUCATION INSTITUTE FEE
                            Case 265791
                                strReportsDirPath = My.Application.Info.DirectoryPath & "\Reports\STUD_FEE_LIST"
                                If IO.Directory.Exists(strReportsDirPath) = True Then
                                    di = New IO.DirectoryInfo(strReportsDirPath)

                                    For Each Fl In di.GetFiles("*.repx")
                                        ' Turns the file name into a menu caption. For example,
                                        ' "student-fee_list.repx" becomes "student fee list" and
                                        ' then "Student Fee List".
                                        strReportname = StrConv(Fl.Name.Replace(".repx", "").Replace("-", " ").Replace("_", " "), VbStrConv.ProperCase)
                                        strReportDirFilePth = apiWinImpClass.GetShortPathName(Fl.DirectoryName, APIImplements.DirectoryPathLength.MAX_PATH)
                                        ' This overload of Add sets the caption, no image, and the
                                        ' click handler in a single call.
                                        tsmi = TSMI_SCH_FEES_PEDNG.DropDownItems.Add(strReportname, Nothing, AddressOf SCHOOL_REPORTS_CLICK)

                                        ' Produces a Tag such as "265791;<short
                                        ' dir>;student-fee_list". A file name that contains ";"
                                        ' would be split further by the handler, so the third
                                        ' field would hold only the part before that semicolon.
                                        tsmi.Tag = toolItems.Tag.ToString & ";" & strReportDirFilePth & ";" & Fl.Name.Replace(".repx", "")
                                        ' In a custom .NET format string, "/" is replaced by the
                                        ' current culture's date separator, so the tooltip follows
                                        ' the regional settings.
                                        tsmi.ToolTipText = "Created on " & Fl.CreationTime.ToString("dd/MM/yyyy")
                                        tsmi.Visible = True
                                    Next
                                    ' GetFiles scans the folder again, so the separator appears
                                    ' only when at least one layout exists, between the file
                                    ' entries and "&New Report".
                                    If di.GetFiles("*.repx").Length > 0 Then
                                        TSMI_SCH_FEES_PEDNG.DropDownItems.Add("-")
                                    End If

                                    strReportDirFilePth = apiWinImpClass.GetShortPathName(strReportsDirPath, APIImplements.DirectoryPathLength.MAX_PATH)
                                    ' The "&" makes N the access key. The Tag's third field is
                                    ' empty, so the viewer receives an empty report name for this
                                    ' entry.
                                    tsmi = TSMI_SCH_FEES_PEDNG.DropDownItems.Add("&New Report")
                                    tsmi.Tag = toolItems.Tag.ToString & ";" & strReportDirFilePth & ";" & ""
                                    tsmi.ToolTipText = "Default Report"

                                    Dim ctr As Integer = di.GetFiles("*.repx").Length + 1
                                    ' The item at the last index is the "&New Report" entry just
                                    ' added, so the cast holds and that entry gets the same click
                                    ' handler as the file entries.
                                    AddHandler CType(TSMI_SCH_FEES_PEDNG.DropDownItems(TSMI_SCH_FEES_PEDNG.DropDownItems.Count - 1), System.Windows.Forms.ToolStripMenuItem).Click, AddressOf SCHOOL_REPORTS_CLICK
                                    ' A hidden trailing item with Tag "265791;;" and no click
                                    ' handler, so it takes no part in clicks.
                                    tsmi = TSMI_SCH_FEES_PEDNG.DropDownItems.Add("")
                                    tsmi.Tag = toolItems.Tag.ToString & ";" & ";" & ""
                                    tsmi.Visible = False

                                Else
                                    ' A missing folder is created, but no entries are added on
                                    ' this pass. The next call finds the folder empty and adds
                                    ' only the "&New Report" entry and the hidden item.
                                    IO.Directory.CreateDirectory(strReportsDirPath)
                                End If

                        End Select
                    End If
                End If
            Next
        Catch ex As Exception
            ' Any exception stops the loop, so menu items after the one that failed are left
            ' unbuilt for this call.
            Exceptions(ex.Message, "AddWinXtraAgencySubMenus")
        Finally
            apiWinImpClass = Nothing
            ' Items added to a collection have an Owner, so only a created item that never reached
            ' a menu is disposed here.
            If Not IsNothing(tsmi) AndAlso IsNothing(tsmi.Owner) Then tsmi.Dispose()
            tsmi = Nothing
            di = Nothing
            If Not IsNothing(menuItem) Then menuItem.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Shared click target for school report entries. The first Tag field selects the report, and
    ''' the folder and layout name fields are passed to the viewer. An empty name field comes from
    ''' the "&amp;New Report" entry.
    ''' </summary>
    Private Sub SCHOOL_REPORTS_CLICK(sender As System.Object, e As System.EventArgs)
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Tag is read late-bound from an Object sender. A Tag with no ";" yields a
            ' single-element array, so indexing field 1 throws, and the Catch below reports it.
            Dim varString As String() = sender.Tag.ToString.Split(CChar(";"))
            Select Case Val(varString(0))

                'EDUCATION INSTITUTE FEE

                Case 265791
                    Dim SchFeeClass As New GARRETRA.Printing.xtraStudentFeeList(service_fetch.GetConnectedDatabaseName)
                    ' CInt("265791") gives the numeric report id that is passed to the viewer
                    ' along with the folder and layout name.
                    SchFeeClass.xShow(Me, gblCompanyID, gblUserID, CInt(varString(0)), varString(1), varString(2))

            End Select

        Catch ex As Exception
            Exceptions(ex.Message, "SCHOOL_REPORTS_CLICK")
        Finally
            ' Runs on success and on failure alike, so the wait cursor never outlives the handler.
            Me.Cursor = Cursors.Default
        End Try

    End Sub
#End Region

    '---------------- ************************* ----------------------
    '  R E P O R T S    A G E N C Y    R G     S U M B E P U
    '---------------- ************************* ----------------------
    Public Sub AddWinXtraAgencyRGMenus()
        ' Follows the same pattern as the school builder, but it has no enable guard and selects
        ' items with negative Tags. Tag -1 fills TSMI_WXTRA_AG_RGDPENDING from Reports\AGRGDISP,
        ' and Tag -2 fills TSMI_WXTRA_AG_RGPAIDPENDING from Reports\AGRGPPEND.
        Dim tsmi As ToolStripItem = Nothing
        Dim di As IO.DirectoryInfo = Nothing
        Dim strReportsDirPath As String = ""
        Dim strReportname As String = ""
        Dim strReportDirFilePth As String = ""
        Dim apiWinImpClass As New APIImplements
        Dim menuItem As ToolStripMenuItem = Nothing
        Try
            For Each toolItems As ToolStripItem In TSMI_RTNGOODS.DropDownItems
                If toolItems.Text = "-" Then
                Else
                    ' Val gives a negative number for Tags such as "-1", while positive or
                    ' non-numeric Tags give zero or more and are left untouched.
                    If Val(toolItems.Tag) < 0 Then
                        di = Nothing
                        CType(toolItems, System.Windows.Forms.ToolStripMenuItem).DropDownItems.Clear()
                        Select Case Val(toolItems.Tag)
                            Case -1

                                strReportsDirPath = My.Application.Info.DirectoryPath & "\Reports\AGRGDISP"
                                If IO.Directory.Exists(strReportsDirPath) = True Then
                                    di = New IO.DirectoryInfo(strReportsDirPath)

                                    For Each Fl In di.GetFiles("*.repx")
                                        strReportname = StrConv(Fl.Name.Replace(".repx", "").Replace("-", " ").Replace("_", " "), VbStrConv.ProperCase)
                                        strReportDirFilePth = apiWinImpClass.GetShortPathName(Fl.DirectoryName, APIImplements.DirectoryPathLength.MAX_PATH)
                                        ' Each entry's Tag begins with the menu item's own Tag
                                        ' ("-1" here), and that first field is how
                                        ' WXTRA_AG_RG_REPORTS_CLICK is told which report group was
                                        ' picked.
                                        tsmi = TSMI_WXTRA_AG_RGDPENDING.DropDownItems.Add(strReportname, Nothing, AddressOf WXTRA_AG_RG_REPORTS_CLICK)

                                        tsmi.Tag = toolItems.Tag.ToString & ";" & strReportDirFilePth & ";" & Fl.Name.Replace(".repx", "")
                                        tsmi.ToolTipText = "Created on " & Fl.CreationTime.ToString("dd/MM/yyyy")
                                        tsmi.Visible = True
                                    Next
                                    If di.GetFiles("*.repx").Length > 0 Then
                                        TSMI_WXTRA_AG_RGDPENDING.DropDownItems.Add("-")
                                    End If

                                    strReportDirFilePth = apiWinImpClass.GetShortPathName(strReportsDirPath, APIImplements.DirectoryPathLength.MAX_PATH)
                                    tsmi = TSMI_WXTRA_AG_RGDPENDING.DropDownItems.Add("&New Report")
                                    tsmi.Tag = toolItems.Tag.ToString & ";" & strReportDirFilePth & ";" & ""
                                    ' This tooltip sets the -1 group's "&New Report" entry apart
                                    ' from the -2 group's, which reads "Built-in Agency RG Paid
                                    ' Report".
                                    tsmi.ToolTipText = "Built-in Agency RG Report"

                                    Dim ctr As Integer = di.GetFiles("*.repx").Length + 1
                                    AddHandler CType(TSMI_WXTRA_AG_RGDPENDING.DropDownItems(TSMI_WXTRA_AG_RGDPENDING.DropDownItems.Count - 1), System.Windows.Forms.ToolStripMenuItem).Click, AddressOf WXTRA_AG_RG_REPORTS_CLICK
                                    tsmi = TSMI_WXTRA_AG_RGDPENDING.DropDownItems.Add("")
                                    tsmi.Tag = toolItems.Tag.ToString & ";" & ";" & ""
                                    tsmi.Visible = False

                                Else
                                    IO.Directory.CreateDirectory(strReportsDirPath)
                                End If

                            ' The paid-pending group repeats the -1 steps against its own folder
                            ' and submenu, and its Tags begin with "-2".
                            Case -2

                                strReportsDirPath = My.Application.Info.DirectoryPath & "\Reports\AGRGPPEND"
                                If IO.Directory.Exists(strReportsDirPath) = True Then
                                    di = New IO.DirectoryInfo(strReportsDirPath)

                                    For Each Fl In di.GetFiles("*.repx")
                                        strReportname = StrConv(Fl.Name.Replace(".repx", "").Replace("-", " ").Replace("_", " "), VbStrConv.ProperCase)
                                        strReportDirFilePth = apiWinImpClass.GetShortPathName(Fl.DirectoryName, APIImplements.DirectoryPathLength.MAX_PATH)
                                        tsmi = TSMI_WXTRA_AG_RGPAIDPENDING.DropDownItems.Add(strReportname, Nothing, AddressOf WXTRA_AG_RG_REPORTS_CLICK)

                                        tsmi.Tag = toolItems.Tag.ToString & ";" & strReportDirFilePth & ";" & Fl.Name.Replace(".repx", "")
                                        tsmi.ToolTipText = "Created on " & Fl.CreationTime.ToString("dd/MM/yyyy")
                                        tsmi.Visible = True
                                    Next
                                    If di.GetFiles("*.repx").Length > 0 Then
                                        TSMI_WXTRA_AG_RGPAIDPENDING.DropDownItems.Add("-")
                                    End If

                                    strReportDirFilePth = apiWinImpClass.GetShortPathName(strReportsDirPath, APIImplements.DirectoryPathLength.MAX_PATH)
                                    tsmi = TSMI_WXTRA_AG_RGPAIDPENDING.DropDownItems.Add("&New Report")
                                    tsmi.Tag = toolItems.Tag.ToString & ";" & strReportDirFilePth & ";" & ""
                                    tsmi.ToolTipText = "Built-in Agency RG Paid Report"

                                    Dim ctr As Integer = di.GetFiles("*.repx").Length + 1
                                    AddHandler CType(TSMI_WXTRA_AG_RGPAIDPENDING.DropDownItems(TSMI_WXTRA_AG_RGPAIDPENDING.DropDownItems.Count - 1), System.Windows.Forms.ToolStripMenuItem).Click, AddressOf WXTRA_AG_RG_REPORTS_CLICK
                                    tsmi = TSMI_WXTRA_AG_RGPAIDPENDING.DropDownItems.Add("")
                                    tsmi.Tag = toolItems.Tag.ToString & ";" & ";" & ""
                                    tsmi.Visible = False

                                Else
                                    ' As in the -1 case, a missing AGRGPPEND folder is created,
                                    ' and the submenu stays empty until the next call.
                                    IO.Directory.CreateDirectory(strReportsDirPath)
                                End If

                        End Select
                    End If
                End If
            Next
        Catch ex As Exception
            ' A failure in either group ends the whole loop, so a -2 item that comes after a
            ' failing -1 item is not rebuilt.
            Exceptions(ex.Message, "AddWinXtraAgencyRGMenus")
        Finally
            apiWinImpClass = Nothing
            If Not IsNothing(tsmi) AndAlso IsNothing(tsmi.Owner) Then tsmi.Dispose()
            tsmi = Nothing
            di = Nothing
            If Not IsNothing(menuItem) Then menuItem.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Click handler for GST register entries. Only a Tag whose first field is -987654 opens
    ''' anything, and any other first value passes through the Select without effect. Compared with
    ''' the school handler, it also passes the accounting year gblACYear to the viewer.
    ''' </summary>
    Private Sub WXTRA_GST_REPORTS_CLICK(sender As System.Object, e As System.EventArgs)
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim varString As String() = sender.Tag.ToString.Split(CChar(";"))
            Select Case Val(varString(0))
                Case -987654
                    Dim GSTRGClass As New GARRETRA.Printing.xtraGSTRegister(service_fetch.GetConnectedDatabaseName)
                    ' Field 1 is the report folder and field 2 is the layout name; an empty name,
                    ' as produced by a "&New Report" style Tag, is passed through unchanged.
                    GSTRGClass.xShow(Me, gblCompanyID, gblUserID, CInt(varString(0)), varString(1), varString(2), gblACYear)
            End Select

        Catch ex As Exception
            Exceptions(ex.Message, "WXTRA_GST_REPORTS_CLICK")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

End Class
