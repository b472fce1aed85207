' Rebuilds two report submenus from the .repx report files found on disk: one for the GST register
' and one for yarn production reports. Each method scans its parent menu and picks the items whose
' numeric Tag is negative. It clears each such item's children, and for one fixed tag code it
' lists every .repx file in a folder under the application directory as an entry in a fixed target
' submenu. Those entries are followed by a New Report entry and a hidden placeholder. Every entry
' carries a semicolon-delimited Tag for the shared click handlers, and file entries also get a
' MouseDown handler (DeleteReportItems).
Option Compare Text
Imports sysmanage

Partial Public Class MDI_frm_Main
    Inherits System.Windows.Forms.Form

#Region "WinXtra Reports Menu Implementation"
    ''' <summary>
    ''' Tags are read with Val, so a tag such as "-987654" qualifies. A non-numeric tag gives 0 and
    ''' is skipped, along with separators.
    ''' </summary>
    Public Sub AddGSTRMenus()
        Dim tsMI_SubMenu As ToolStripItem = Nothing
        Dim dirInfo_Reports As IO.DirectoryInfo
        Dim strReportsPath_INV As String = ""
        Dim strReportfName As String = ""
        Dim strShortfPath As String = ""
        Dim apiImpl As New APIImplements
        Try
            For Each Ctrol As ToolStripItem In TSMI_GST.DropDownItems
                ' Option Compare Text governs this comparison. Separators added as "-" have that
                ' text and are passed over.
                If Ctrol.Text <> "-" Then
                    If Val(Ctrol.Tag) < 0 Then
                        dirInfo_Reports = Nothing
                        ' Clearing happens for every negative-tagged item, even one that has no
                        ' matching Case below.
                        CType(Ctrol, ToolStripMenuItem).DropDownItems.Clear()
                        Select Case Val(Ctrol.Tag)
                            Case -987654
                                strReportsPath_INV = My.Application.Info.DirectoryPath & "\Reports\GST_REG"
                                If IO.Directory.Exists(strReportsPath_INV) = True Then
                                    dirInfo_Reports = New IO.DirectoryInfo(strReportsPath_INV)
                                    For Each partInfo As IO.FileInfo In dirInfo_Reports.GetFiles("*.repx")
                                        ' Label example: "gst_sales-summary.repx" becomes "gst
                                        ' sales summary" and then, in ProperCase, "Gst Sales
                                        ' Summary". String.Replace is case-sensitive whatever
                                        ' Option Compare says, so only a lowercase ".repx" is
                                        ' stripped from the label.
                                        strReportfName = StrConv(partInfo.Name.Replace(".repx", "").Replace("-", " ").Replace("_", " "), VbStrConv.ProperCase)
                                        strShortfPath = apiImpl.GetShortPathName(partInfo.DirectoryName, APIImplements.DirectoryPathLength.MAX_PATH)
                                        tsMI_SubMenu = TSMI_GSTREG.DropDownItems.Add(strReportfName, Nothing, AddressOf WXTRA_GST_REPORTS_CLICK)
                                        ' Three semicolon-separated fields: the parent tag, the
                                        ' short directory path and the file base name, e.g.
                                        ' "-987654;<path>;gst_sales-summary".
                                        tsMI_SubMenu.Tag = Ctrol.Tag.ToString & ";" & strShortfPath & ";" & partInfo.Name.Replace(".repx", "")
                                        tsMI_SubMenu.ToolTipText = "Created on " & partInfo.CreationTime.ToString("dd/MM/yyyy")
                                        tsMI_SubMenu.Visible = True
                                        AddHandler tsMI_SubMenu.MouseDown, AddressOf DeleteReportItems
                                    Next
                                    ' The folder is listed a second time here, and the separator
                                    ' appears only when at least one report entry was added above.
                                    If dirInfo_Reports.GetFiles("*.repx").Length > 0 Then
                                        TSMI_GSTREG.DropDownItems.Add("-")
                                    End If
                                    strShortfPath = apiImpl.GetShortPathName(strReportsPath_INV, APIImplements.DirectoryPathLength.MAX_PATH)
                                    tsMI_SubMenu = TSMI_GSTREG.DropDownItems.Add("&New Report", Nothing, AddressOf WXTRA_GST_REPORTS_CLICK)
                                    ' The empty third field marks the new-report entry, since no
                                    ' file name exists for it yet.
                                    tsMI_SubMenu.Tag = Ctrol.Tag.ToString & ";" & strShortfPath & ";" & ""
                                    tsMI_SubMenu.ToolTipText = "Built-in GST Register Report"
                                    ' This hidden trailing item keeps only the parent tag, with
                                    ' empty path and name fields.
                                    tsMI_SubMenu = TSMI_GSTREG.DropDownItems.Add("")
                                    tsMI_SubMenu.Tag = Ctrol.Tag.ToString & ";" & ";" & ""
                                    tsMI_SubMenu.Visible = False
                                Else
                                    ' The folder is created so that a later call finds it; no
                                    ' entries are added on this pass.
                                    IO.Directory.CreateDirectory(strReportsPath_INV)
                                End If
                        End Select
                    End If
                End If
            Next
        Catch ex As Exception
            ' Any exception, including an I/O error while listing the folder, ends the whole
            ' rebuild, and items added before it stay in the menu.
            Exceptions(ex.Message, "AddGSTRMenus")
        End Try
    End Sub
    ''' <summary>
    ''' Follows the same scheme as AddGSTRMenus, but is keyed on tag -2222, the YRNPRODREP folder,
    ''' TSMI_WXTRA_PRODREPORT and WXTRA_REPORTS_CLICK.
    ''' </summary>
    Public Sub AddWinXtraInventoriesSubMenus()
        Dim tsMI_SubMenu As ToolStripItem = Nothing
        Dim dirInfo_Reports As IO.DirectoryInfo = Nothing
        Dim strReportsPath_INV As String = ""
        Dim strReportfName As String = ""
        Dim strShortfPath As String = ""
        Dim apiImpl As New APIImplements
        Try
            For Each Ctrol As ToolStripItem In mnu_Inventory.DropDownItems
                If Ctrol.Text <> "-" Then
                    If Val(Ctrol.Tag) < 0 Then
                        dirInfo_Reports = Nothing
                        CType(Ctrol, ToolStripMenuItem).DropDownItems.Clear()
                        Select Case Val(Ctrol.Tag)
                            Case -2222
                                strReportsPath_INV = My.Application.Info.DirectoryPath & "\Reports\YRNPRODREP"
                                If IO.Directory.Exists(strReportsPath_INV) = True Then
                                    dirInfo_Reports = New IO.DirectoryInfo(strReportsPath_INV)
                                    For Each partInfo As IO.FileInfo In dirInfo_Reports.GetFiles("*.repx")
                                        strReportfName = StrConv(partInfo.Name.Replace(".repx", "").Replace("-", " ").Replace("_", " "), VbStrConv.ProperCase)
                                        strShortfPath = apiImpl.GetShortPathName(partInfo.DirectoryName, APIImplements.DirectoryPathLength.MAX_PATH)
                                        tsMI_SubMenu = TSMI_WXTRA_PRODREPORT.DropDownItems.Add(strReportfName, Nothing, AddressOf WXTRA_REPORTS_CLICK)
                                        tsMI_SubMenu.Tag = Ctrol.Tag.ToString & ";" & strShortfPath & ";" & partInfo.Name.Replace(".repx", "")
                                        tsMI_SubMenu.ToolTipText = "Created on " & partInfo.CreationTime.ToString("dd/MM/yyyy")
                                        tsMI_SubMenu.Visible = True
                                        AddHandler tsMI_SubMenu.MouseDown, AddressOf DeleteReportItems
                                    Next
                                    If dirInfo_Reports.GetFiles("*.repx").Length > 0 Then
                                        TSMI_WXTRA_PRODREPORT.DropDownItems.Add("-")
                                    End If
                                    strShortfPath = apiImpl.GetShortPathName(strReportsPath_INV, APIImplements.DirectoryPathLength.MAX_PATH)
                                    ' Added without a handler, unlike the GST version, and wired
                                    ' up below instead.
                                    tsMI_SubMenu = TSMI_WXTRA_PRODREPORT.DropDownItems.Add("&New Report")
                                    tsMI_SubMenu.Tag = Ctrol.Tag.ToString & ";" & strShortfPath & ";" & ""
                                    tsMI_SubMenu.ToolTipText = "Built-in Yarn Production Report"
                                    ' The last item in the collection is the New Report entry just
                                    ' added, so its Click handler is attached here.
                                    AddHandler CType(Me.TSMI_WXTRA_PRODREPORT.DropDownItems(Me.TSMI_WXTRA_PRODREPORT.DropDownItems.Count - 1), ToolStripMenuItem).Click, AddressOf WXTRA_REPORTS_CLICK
                                    tsMI_SubMenu = TSMI_WXTRA_PRODREPORT.DropDownItems.Add("")
                                    tsMI_SubMenu.Tag = Ctrol.Tag.ToString & ";" & ";" & ""
                                    tsMI_SubMenu.Visible = False

                                Else
                                    IO.Directory.CreateDirectory(strReportsPath_INV)
                                End If
                        End Select
                    End If
                End If
            Next
        Catch ex As Exception
            ' Errors are reported under the label "AddSubMenus", not under this method's name.
            Exceptions(ex.Message, "AddSubMenus")
        Finally
            apiImpl = Nothing
            ' Disposes the last created item only if no strip owns it. An item that was attached
            ' to the menu is kept.
            If IsNothing(tsMI_SubMenu) = False AndAlso tsMI_SubMenu.Owner Is Nothing Then tsMI_SubMenu.Dispose() : tsMI_SubMenu = Nothing
            dirInfo_Reports = Nothing
        End Try
    End Sub
#End Region

End Class
