' Builds the report lists under the Agency menu from the .repx layout files kept in folders below
' the application's Reports directory. For each Agency drop-down item whose Tag is a negative
' number, the Select Case picks one folder and one submenu field. Every .repx file in that folder
' becomes an item wired to WXTRA_REPORTS_CLICK and DeleteReportItems, followed by a separator, a
' "New ..." item and a hidden blank item. Each item's Tag packs "<agency tag>;<GetShortPathName
' result>;<report name>" into one string for those handlers. A missing folder is created and its
' submenu stays empty until the next call.
Option Compare Text

Imports System.Windows.Forms
Imports C1.Win.C1FlexGrid
Imports System.IO
Imports System.Drawing.Printing
Imports sysmanage.APIImplements

Partial Public Class MDI_frm_Main
    Inherits System.Windows.Forms.Form

#Region " Windows Xtra Reports Specific Functions "

#Region " Add Windows Xtra Reports Specific Agency SubMenus "

    ''' <summary>
    ''' Can be called again to refresh the lists. Each pass clears the drop-down list of every
    ''' negative-tagged Agency item. It then adds new items to the TSMI_WXTRA_AG_* field chosen by
    ''' the tag, so what is cleared and what is filled are named separately. Any exception ends the
    ''' whole pass, so later submenus are left as they were.
    ''' </summary>
    Public Sub AddWinXtraAgencySubMenus()
        Dim d As ToolStripItem = Nothing
        Dim dinfo As IO.DirectoryInfo
        Dim fdr As String = "", dispTxt As String = ""
        Dim picType As String = ""
        ' rptDir is used only for its GetShortPathName calls. tsm is declared here and checked in
        ' Finally, but nothing in this method assigns it.
        Dim rptDir As New sysmanage.APIImplements : Dim tsm As ToolStripMenuItem = Nothing
        Try
            ' Only the direct children of mnu_Agency are walked. Deeper levels are reached only
            ' through the TSMI fields named in each Case.
            For Each tsi As ToolStripItem In mnu_Agency.DropDownItems
                ' Skips separator entries. Because of Option Compare Text this "<>" test ignores
                ' case, though "-" has no case anyway.
                If tsi.Text <> "-" Then
                    ' Val reads the leading number of the tag text and gives 0 for non-numeric
                    ' text, so such items are skipped. For example, a tag of "-1003" gives -1003
                    ' and enters the rebuild.
                    If Val(tsi.Tag) < 0 Then
                        ' Reset each pass so the Finally block never sees a DirectoryInfo left
                        ' over from an earlier item.
                        dinfo = Nothing
                        ' Assumes every negative-tagged item is a ToolStripMenuItem. Any other
                        ' item type throws an InvalidCastException, which goes to the Catch and
                        ' stops the loop.
                        CType(tsi, ToolStripMenuItem).DropDownItems.Clear()
                        ' Only -1000 through -1010 have a case. Any other negative tag is cleared
                        ' above but gets no new entries.
                        Select Case Val(tsi.Tag)
                            Case Is = -1000
                                ' Ledger layouts live in this folder under the executable's
                                ' directory. The other cases follow the same pattern, each with
                                ' its own folder name.
                                fdr = My.Application.Info.DirectoryPath & "\Reports\AGLDGER"
                                If (Directory.Exists(fdr)) Then
                                    dinfo = New IO.DirectoryInfo(fdr)
                                    ' GetFiles with a pattern searches only this folder, not
                                    ' subfolders. .NET does not promise any order for the results,
                                    ' so menu order follows whatever the file system returns.
                                    For Each fl As IO.FileInfo In dinfo.GetFiles("*.repx")
                                        ' Display text is the file name without ".repx", with
                                        ' dashes and underscores turned into spaces, in proper
                                        ' case. For example, "agent-ledger_v2.repx" becomes "agent
                                        ' ledger v2" and then "Agent Ledger V2".
                                        dispTxt = StrConv(fl.Name.Replace(".repx", "").Replace("-", " ").Replace("_", " "), vbProperCase)
                                        ' fl.DirectoryName is always fdr here because the search
                                        ' is not recursive. So this value is the same for every
                                        ' file in the folder.
                                        picType = rptDir.GetShortPathName(fl.DirectoryName, DirectoryPathLength.Max)
                                        ' This Add overload wires Click to WXTRA_REPORTS_CLICK
                                        ' directly. The "New" item below has to be wired by hand
                                        ' instead.
                                        d = TSMI_WXTRA_AG_LEDGR.DropDownItems.Add(dispTxt, Nothing, AddressOf WXTRA_REPORTS_CLICK)
                                        ' Example: tag "-1000", short path P and file
                                        ' "Ledger_A.repx" give "-1000;P;Ledger_A". The third field
                                        ' keeps the raw file name, underscores included, rather
                                        ' than the display text.
                                        d.Tag = tsi.Tag.ToString & ";" & picType & ";" & fl.Name.Replace(".repx", "")
                                        ' In the format string, "/" is replaced by the current
                                        ' culture's date separator, so the tooltip may show dashes
                                        ' or dots on some locales.
                                        d.ToolTipText = "Created on " & fl.CreationTime.ToString("dd/MM/yyyy")
                                        d.Visible = True
                                        ' Only file-based items get this MouseDown handler in
                                        ' every case. Built-in "New" items never get it.
                                        AddHandler d.MouseDown, AddressOf DeleteReportItems
                                    Next
                                    ' GetFiles reads the folder again, so the separator appears
                                    ' only when at least one layout exists. The count could differ
                                    ' from the loop's if files change in between.
                                    If dinfo.GetFiles("*.repx").Length > 0 Then
                                        TSMI_WXTRA_AG_LEDGR.DropDownItems.Add("-")
                                    End If
                                    ' The short path is now taken from fdr itself. That gives the
                                    ' "New" item the same second Tag field as the file items
                                    ' above.
                                    picType = rptDir.GetShortPathName(fdr, DirectoryPathLength.Max)
                                    ' Add(String) creates a plain item with no Click handler. The
                                    ' handler is attached further down through the last entry in
                                    ' the collection, which is this same item d.
                                    d = TSMI_WXTRA_AG_LEDGR.DropDownItems.Add("&New Ledger")
                                    ' The report-name field is left empty. This is how the "New"
                                    ' item's Tag differs from a file item's Tag.
                                    d.Tag = tsi.Tag.ToString & ";" & picType & ";" & ""
                                    d.ToolTipText = "Built-in Agency Ledger"
                                    ' j is computed from a third GetFiles call in every case, but
                                    ' nothing reads it.
                                    Dim j As Integer = dinfo.GetFiles("*.repx").Length + 1
                                    ' Only the ledger "New" item gets a shortcut hint.
                                    ' ShortcutKeyDisplayString only sets the text shown, and no
                                    ' ShortcutKeys value is assigned here, so Shift+F4 is not
                                    ' bound by this code.
                                    CType(TSMI_WXTRA_AG_LEDGR.DropDownItems(TSMI_WXTRA_AG_LEDGR.DropDownItems.Count - 1), ToolStripMenuItem).ShowShortcutKeys = False
                                    CType(TSMI_WXTRA_AG_LEDGR.DropDownItems(TSMI_WXTRA_AG_LEDGR.DropDownItems.Count - 1), ToolStripMenuItem).ShortcutKeyDisplayString = "Shift+F4"
                                    CType(TSMI_WXTRA_AG_LEDGR.DropDownItems(TSMI_WXTRA_AG_LEDGR.DropDownItems.Count - 1), ToolStripMenuItem).ShowShortcutKeys = True
                                    ' DropDownItems(Count - 1) is d, added just above, so this
                                    ' wires the "New Ledger" item's Click.
                                    AddHandler CType(TSMI_WXTRA_AG_LEDGR.DropDownItems(TSMI_WXTRA_AG_LEDGR.DropDownItems.Count - 1), ToolStripMenuItem).Click, AddressOf WXTRA_REPORTS_CLICK
                                    ' A hidden blank item closes the list. Its Tag, "<tag>;;", has
                                    ' both the path and the name fields empty.
                                    d = TSMI_WXTRA_AG_LEDGR.DropDownItems.Add("")
                                    d.Tag = tsi.Tag.ToString & ";" & ";" & ""
                                    d.Visible = False
                                Else
                                    ' When the folder is missing it is created and nothing is
                                    ' listed now. The next call finds the empty folder and adds
                                    ' the "New" item. A failure to create it, such as access
                                    ' denied, goes to the Catch.
                                    Directory.CreateDirectory(fdr)
                                End If
                            ' Payment list: same steps as the ledger case. The "New" item shows no
                            ' shortcut hint.
                            Case Is = -1001
                                fdr = My.Application.Info.DirectoryPath & "\Reports\AGPAYLIST"
                                If (Directory.Exists(fdr)) Then
                                    dinfo = New IO.DirectoryInfo(fdr)
                                    For Each fl As IO.FileInfo In dinfo.GetFiles("*.repx")
                                        ' Same name-to-caption rule as the ledger case: extension
                                        ' dropped, "-" and "_" become spaces, proper case.
                                        dispTxt = StrConv(fl.Name.Replace(".repx", "").Replace("-", " ").Replace("_", " "), vbProperCase)
                                        picType = rptDir.GetShortPathName(fl.DirectoryName, DirectoryPathLength.Max)
                                        d = TSMI_WXTRA_AG_PAYLIST.DropDownItems.Add(dispTxt, Nothing, AddressOf WXTRA_REPORTS_CLICK)
                                        d.Tag = tsi.Tag.ToString & ";" & picType & ";" & fl.Name.Replace(".repx", "")
                                        d.ToolTipText = "Created on " & fl.CreationTime.ToString("dd/MM/yyyy")
                                        d.Visible = True
                                        AddHandler d.MouseDown, AddressOf DeleteReportItems
                                    Next
                                    ' Separator only when the folder holds at least one .repx
                                    ' file.
                                    If dinfo.GetFiles("*.repx").Length > 0 Then
                                        TSMI_WXTRA_AG_PAYLIST.DropDownItems.Add("-")
                                    End If
                                    picType = rptDir.GetShortPathName(fdr, DirectoryPathLength.Max)
                                    d = TSMI_WXTRA_AG_PAYLIST.DropDownItems.Add("&New Payment List")
                                    d.Tag = tsi.Tag.ToString & ";" & picType & ";" & ""
                                    d.ToolTipText = "Built-in Agency Payment List"
                                    ' j is unused here as well.
                                    Dim j As Integer = dinfo.GetFiles("*.repx").Length + 1
                                    ' Wires Click on the "New Payment List" item, the last entry
                                    ' added.
                                    AddHandler CType(TSMI_WXTRA_AG_PAYLIST.DropDownItems(TSMI_WXTRA_AG_PAYLIST.DropDownItems.Count - 1), ToolStripMenuItem).Click, AddressOf WXTRA_REPORTS_CLICK
                                    ' Hidden closing item with empty path and name fields, as in
                                    ' the ledger case.
                                    d = TSMI_WXTRA_AG_PAYLIST.DropDownItems.Add("")
                                    d.Tag = tsi.Tag.ToString & ";" & ";" & ""
                                    d.Visible = False
                                Else
                                    ' A missing folder is created, leaving this submenu empty for
                                    ' now.
                                    Directory.CreateDirectory(fdr)
                                End If
                            ' Commission list: same steps. The hidden closing item also gets the
                            ' DeleteReportItems MouseDown handler, which the ledger and payment
                            ' cases do not add.
                            Case Is = -1002
                                fdr = My.Application.Info.DirectoryPath & "\Reports\AGCOMLIST"
                                If (Directory.Exists(fdr)) Then
                                    dinfo = New IO.DirectoryInfo(fdr)
                                    For Each fl As IO.FileInfo In dinfo.GetFiles("*.repx")
                                        dispTxt = StrConv(fl.Name.Replace(".repx", "").Replace("-", " ").Replace("_", " "), vbProperCase)
                                        picType = rptDir.GetShortPathName(fl.DirectoryName, DirectoryPathLength.Max)
                                        d = TSMI_WXTRA_AG_COMMLIST.DropDownItems.Add(dispTxt, Nothing, AddressOf WXTRA_REPORTS_CLICK)
                                        d.Tag = tsi.Tag.ToString & ";" & picType & ";" & fl.Name.Replace(".repx", "")
                                        d.ToolTipText = "Created on " & fl.CreationTime.ToString("dd/MM/yyyy")
                                        d.Visible = True
                                        AddHandler d.MouseDown, AddressOf DeleteReportItems
                                    Next
                                    ' Separator only if layouts exist.
                                    If dinfo.GetFiles("*.repx").Length > 0 Then
                                        TSMI_WXTRA_AG_COMMLIST.DropDownItems.Add("-")
                                    End If
                                    picType = rptDir.GetShortPathName(fdr, DirectoryPathLength.Max)
                                    d = TSMI_WXTRA_AG_COMMLIST.DropDownItems.Add("&New Commission List")
                                    d.Tag = tsi.Tag.ToString & ";" & picType & ";" & ""
                                    d.ToolTipText = "Built-in Agency Commission List"
                                    Dim j As Integer = dinfo.GetFiles("*.repx").Length + 1
                                    ' Click on "New Commission List" goes to the same
                                    ' WXTRA_REPORTS_CLICK as the file items.
                                    AddHandler CType(TSMI_WXTRA_AG_COMMLIST.DropDownItems(TSMI_WXTRA_AG_COMMLIST.DropDownItems.Count - 1), ToolStripMenuItem).Click, AddressOf WXTRA_REPORTS_CLICK
                                    d = TSMI_WXTRA_AG_COMMLIST.DropDownItems.Add("")
                                    d.Tag = tsi.Tag.ToString & ";" & ";" & ""
                                    d.Visible = False
                                    ' Here the hidden blank item with "<tag>;;" also gets the
                                    ' MouseDown handler. Cases -1005 and -1006 do the same.
                                    AddHandler d.MouseDown, AddressOf DeleteReportItems
                                Else
                                    ' Folder created when absent; nothing listed this pass.
                                    Directory.CreateDirectory(fdr)
                                End If
                            ' Dispatch report: same steps. The hidden item has no MouseDown
                            ' handler.
                            Case Is = -1003
                                fdr = My.Application.Info.DirectoryPath & "\Reports\AG_DISP"
                                If (Directory.Exists(fdr)) Then
                                    dinfo = New IO.DirectoryInfo(fdr)
                                    For Each fl As IO.FileInfo In dinfo.GetFiles("*.repx")
                                        dispTxt = StrConv(fl.Name.Replace(".repx", "").Replace("-", " ").Replace("_", " "), vbProperCase)
                                        picType = rptDir.GetShortPathName(fl.DirectoryName, DirectoryPathLength.Max)
                                        d = TSMI_WXTRA_AG_DISPREPO.DropDownItems.Add(dispTxt, Nothing, AddressOf WXTRA_REPORTS_CLICK)
                                        d.Tag = tsi.Tag.ToString & ";" & picType & ";" & fl.Name.Replace(".repx", "")
                                        d.ToolTipText = "Created on " & fl.CreationTime.ToString("dd/MM/yyyy")
                                        d.Visible = True
                                        AddHandler d.MouseDown, AddressOf DeleteReportItems
                                    Next
                                    ' Separator only if layouts exist.
                                    If dinfo.GetFiles("*.repx").Length > 0 Then
                                        TSMI_WXTRA_AG_DISPREPO.DropDownItems.Add("-")
                                    End If
                                    picType = rptDir.GetShortPathName(fdr, DirectoryPathLength.Max)
                                    d = TSMI_WXTRA_AG_DISPREPO.DropDownItems.Add("&New Dispatch Report")
                                    d.Tag = tsi.Tag.ToString & ";" & picType & ";" & ""
                                    d.ToolTipText = "Built-in Agency Dispatch Report"
                                    Dim j As Integer = dinfo.GetFiles("*.repx").Length + 1
                                    ' Click on "New Dispatch Report" goes to WXTRA_REPORTS_CLICK.
                                    AddHandler CType(TSMI_WXTRA_AG_DISPREPO.DropDownItems(TSMI_WXTRA_AG_DISPREPO.DropDownItems.Count - 1), ToolStripMenuItem).Click, AddressOf WXTRA_REPORTS_CLICK
                                    d = TSMI_WXTRA_AG_DISPREPO.DropDownItems.Add("")
                                    d.Tag = tsi.Tag.ToString & ";" & ";" & ""
                                    d.Visible = False
                                Else
                                    ' Folder created when absent.
                                    Directory.CreateDirectory(fdr)
                                End If
                            ' DD return report: same steps. The folder name differs from the menu
                            ' field's name, so changing one does not follow from the other.
                            Case Is = -1004
                                fdr = My.Application.Info.DirectoryPath & "\Reports\DDRREPO"
                                If (Directory.Exists(fdr)) Then
                                    dinfo = New IO.DirectoryInfo(fdr)
                                    For Each fl As IO.FileInfo In dinfo.GetFiles("*.repx")
                                        dispTxt = StrConv(fl.Name.Replace(".repx", "").Replace("-", " ").Replace("_", " "), vbProperCase)
                                        picType = rptDir.GetShortPathName(fl.DirectoryName, DirectoryPathLength.Max)
                                        d = TSMI_WXTRA_AG_DDR.DropDownItems.Add(dispTxt, Nothing, AddressOf WXTRA_REPORTS_CLICK)
                                        d.Tag = tsi.Tag.ToString & ";" & picType & ";" & fl.Name.Replace(".repx", "")
                                        d.ToolTipText = "Created on " & fl.CreationTime.ToString("dd/MM/yyyy")
                                        d.Visible = True
                                        AddHandler d.MouseDown, AddressOf DeleteReportItems
                                    Next
                                    ' Separator only if layouts exist.
                                    If dinfo.GetFiles("*.repx").Length > 0 Then
                                        TSMI_WXTRA_AG_DDR.DropDownItems.Add("-")
                                    End If
                                    picType = rptDir.GetShortPathName(fdr, DirectoryPathLength.Max)
                                    d = TSMI_WXTRA_AG_DDR.DropDownItems.Add("&New DD Return Report")
                                    d.Tag = tsi.Tag.ToString & ";" & picType & ";" & ""
                                    d.ToolTipText = "Built-in Agency DD Retrun Report"
                                    Dim j As Integer = dinfo.GetFiles("*.repx").Length + 1
                                    ' Click on "New DD Return Report" goes to WXTRA_REPORTS_CLICK.
                                    AddHandler CType(TSMI_WXTRA_AG_DDR.DropDownItems(TSMI_WXTRA_AG_DDR.DropDownItems.Count - 1), ToolStripMenuItem).Click, AddressOf WXTRA_REPORTS_CLICK
                                    d = TSMI_WXTRA_AG_DDR.DropDownItems.Add("")
                                    d.Tag = tsi.Tag.ToString & ";" & ";" & ""
                                    d.Visible = False
                                Else
                                    ' Folder created when absent.
                                    Directory.CreateDirectory(fdr)
                                End If
                            ' Final total-transactions report: same steps. The hidden closing item
                            ' also gets the MouseDown handler.
                            Case Is = -1005
                                fdr = My.Application.Info.DirectoryPath & "\Reports\AGFINAL"
                                If (Directory.Exists(fdr)) Then
                                    dinfo = New IO.DirectoryInfo(fdr)
                                    For Each fl As IO.FileInfo In dinfo.GetFiles("*.repx")
                                        dispTxt = StrConv(fl.Name.Replace(".repx", "").Replace("-", " ").Replace("_", " "), vbProperCase)
                                        picType = rptDir.GetShortPathName(fl.DirectoryName, DirectoryPathLength.Max)
                                        d = TSMI_WXTRA_AG_FINAL.DropDownItems.Add(dispTxt, Nothing, AddressOf WXTRA_REPORTS_CLICK)
                                        d.Tag = tsi.Tag.ToString & ";" & picType & ";" & fl.Name.Replace(".repx", "")
                                        d.ToolTipText = "Created on " & fl.CreationTime.ToString("dd/MM/yyyy")
                                        d.Visible = True
                                        AddHandler d.MouseDown, AddressOf DeleteReportItems
                                    Next
                                    ' Separator only if layouts exist.
                                    If dinfo.GetFiles("*.repx").Length > 0 Then
                                        TSMI_WXTRA_AG_FINAL.DropDownItems.Add("-")
                                    End If
                                    picType = rptDir.GetShortPathName(fdr, DirectoryPathLength.Max)
                                    d = TSMI_WXTRA_AG_FINAL.DropDownItems.Add("&New Total Transactions Report")
                                    d.Tag = tsi.Tag.ToString & ";" & picType & ";" & ""
                                    d.ToolTipText = "Built-in Agency Total Transactions (Final) Report"
                                    Dim j As Integer = dinfo.GetFiles("*.repx").Length + 1
                                    ' Click on the "New Total Transactions Report" item goes to
                                    ' WXTRA_REPORTS_CLICK.
                                    AddHandler CType(TSMI_WXTRA_AG_FINAL.DropDownItems(TSMI_WXTRA_AG_FINAL.DropDownItems.Count - 1), ToolStripMenuItem).Click, AddressOf WXTRA_REPORTS_CLICK
                                    d = TSMI_WXTRA_AG_FINAL.DropDownItems.Add("")
                                    d.Tag = tsi.Tag.ToString & ";" & ";" & ""
                                    d.Visible = False
                                    ' The hidden item gets the same MouseDown handler as the file
                                    ' items.
                                    AddHandler d.MouseDown, AddressOf DeleteReportItems
                                Else
                                    ' Folder created when absent.
                                    Directory.CreateDirectory(fdr)
                                End If
                            ' Post register report: same steps. The hidden closing item also gets
                            ' the MouseDown handler.
                            Case Is = -1006
                                fdr = My.Application.Info.DirectoryPath & "\Reports\POSTREG"
                                If (Directory.Exists(fdr)) Then
                                    dinfo = New IO.DirectoryInfo(fdr)
                                    For Each fl As IO.FileInfo In dinfo.GetFiles("*.repx")
                                        dispTxt = StrConv(fl.Name.Replace(".repx", "").Replace("-", " ").Replace("_", " "), vbProperCase)
                                        picType = rptDir.GetShortPathName(fl.DirectoryName, DirectoryPathLength.Max)
                                        d = TSMI_WXTRA_AG_PSTREG.DropDownItems.Add(dispTxt, Nothing, AddressOf WXTRA_REPORTS_CLICK)
                                        d.Tag = tsi.Tag.ToString & ";" & picType & ";" & fl.Name.Replace(".repx", "")
                                        d.ToolTipText = "Created on " & fl.CreationTime.ToString("dd/MM/yyyy")
                                        d.Visible = True
                                        AddHandler d.MouseDown, AddressOf DeleteReportItems
                                    Next
                                    ' Separator only if layouts exist.
                                    If dinfo.GetFiles("*.repx").Length > 0 Then
                                        TSMI_WXTRA_AG_PSTREG.DropDownItems.Add("-")
                                    End If
                                    picType = rptDir.GetShortPathName(fdr, DirectoryPathLength.Max)
                                    d = TSMI_WXTRA_AG_PSTREG.DropDownItems.Add("&New Post Register Report")
                                    d.Tag = tsi.Tag.ToString & ";" & picType & ";" & ""
                                    d.ToolTipText = "Built-in POst Register Report"
                                    Dim j As Integer = dinfo.GetFiles("*.repx").Length + 1
                                    ' Click on the "New Post Register Report" item goes to
                                    ' WXTRA_REPORTS_CLICK.
                                    AddHandler CType(TSMI_WXTRA_AG_PSTREG.DropDownItems(TSMI_WXTRA_AG_PSTREG.DropDownItems.Count - 1), ToolStripMenuItem).Click, AddressOf WXTRA_REPORTS_CLICK
                                    d = TSMI_WXTRA_AG_PSTREG.DropDownItems.Add("")
                                    d.Tag = tsi.Tag.ToString & ";" & ";" & ""
                                    d.Visible = False
                                    ' The hidden item gets DeleteReportItems, as in cases -1002
                                    ' and -1005.
                                    AddHandler d.MouseDown, AddressOf DeleteReportItems
                                Else
                                    ' Folder created when absent.
                                    Directory.CreateDirectory(fdr)
                                End If
                            ' Account register: same steps. The hidden item has no MouseDown
                            ' handler.
                            Case Is = -1007
                                fdr = My.Application.Info.DirectoryPath & "\Reports\AGREGISTR"
                                If (Directory.Exists(fdr)) Then
                                    dinfo = New IO.DirectoryInfo(fdr)
                                    For Each fl As IO.FileInfo In dinfo.GetFiles("*.repx")
                                        dispTxt = StrConv(fl.Name.Replace(".repx", "").Replace("-", " ").Replace("_", " "), vbProperCase)
                                        picType = rptDir.GetShortPathName(fl.DirectoryName, DirectoryPathLength.Max)
                                        d = TSMI_WXTRA_AG_REGISTER.DropDownItems.Add(dispTxt, Nothing, AddressOf WXTRA_REPORTS_CLICK)
                                        d.Tag = tsi.Tag.ToString & ";" & picType & ";" & fl.Name.Replace(".repx", "")
                                        d.ToolTipText = "Created on " & fl.CreationTime.ToString("dd/MM/yyyy")
                                        d.Visible = True
                                        AddHandler d.MouseDown, AddressOf DeleteReportItems
                                    Next
                                    ' Separator only if layouts exist.
                                    If dinfo.GetFiles("*.repx").Length > 0 Then
                                        TSMI_WXTRA_AG_REGISTER.DropDownItems.Add("-")
                                    End If
                                    picType = rptDir.GetShortPathName(fdr, DirectoryPathLength.Max)
                                    d = TSMI_WXTRA_AG_REGISTER.DropDownItems.Add("&New Account Register")
                                    d.Tag = tsi.Tag.ToString & ";" & picType & ";" & ""
                                    d.ToolTipText = "Built-in Agency Account Register"
                                    Dim j As Integer = dinfo.GetFiles("*.repx").Length + 1
                                    ' Click on "New Account Register" goes to WXTRA_REPORTS_CLICK.
                                    AddHandler CType(TSMI_WXTRA_AG_REGISTER.DropDownItems(TSMI_WXTRA_AG_REGISTER.DropDownItems.Count - 1), ToolStripMenuItem).Click, AddressOf WXTRA_REPORTS_CLICK
                                    d = TSMI_WXTRA_AG_REGISTER.DropDownItems.Add("")
                                    d.Tag = tsi.Tag.ToString & ";" & ";" & ""
                                    d.Visible = False
                                Else
                                    ' Folder created when absent.
                                    Directory.CreateDirectory(fdr)
                                End If
                            ' Dealing report: same steps. The hidden item has no MouseDown
                            ' handler.
                            Case Is = -1008
                                fdr = My.Application.Info.DirectoryPath & "\Reports\AGDEALING"
                                If (Directory.Exists(fdr)) Then
                                    dinfo = New IO.DirectoryInfo(fdr)
                                    For Each fl As IO.FileInfo In dinfo.GetFiles("*.repx")
                                        dispTxt = StrConv(fl.Name.Replace(".repx", "").Replace("-", " ").Replace("_", " "), vbProperCase)
                                        picType = rptDir.GetShortPathName(fl.DirectoryName, DirectoryPathLength.Max)
                                        d = TSMI_WXTRA_AG_DEALING.DropDownItems.Add(dispTxt, Nothing, AddressOf WXTRA_REPORTS_CLICK)
                                        d.Tag = tsi.Tag.ToString & ";" & picType & ";" & fl.Name.Replace(".repx", "")
                                        d.ToolTipText = "Created on " & fl.CreationTime.ToString("dd/MM/yyyy")
                                        d.Visible = True
                                        AddHandler d.MouseDown, AddressOf DeleteReportItems
                                    Next
                                    ' Separator only if layouts exist.
                                    If dinfo.GetFiles("*.repx").Length > 0 Then
                                        TSMI_WXTRA_AG_DEALING.DropDownItems.Add("-")
                                    End If
                                    picType = rptDir.GetShortPathName(fdr, DirectoryPathLength.Max)
                                    d = TSMI_WXTRA_AG_DEALING.DropDownItems.Add("&New Dealing Report")
                                    d.Tag = tsi.Tag.ToString & ";" & picType & ";" & ""
                                    d.ToolTipText = "Built-in Agency Dealing Report"
                                    Dim j As Integer = dinfo.GetFiles("*.repx").Length + 1
                                    ' Click on "New Dealing Report" goes to WXTRA_REPORTS_CLICK.
                                    AddHandler CType(TSMI_WXTRA_AG_DEALING.DropDownItems(TSMI_WXTRA_AG_DEALING.DropDownItems.Count - 1), ToolStripMenuItem).Click, AddressOf WXTRA_REPORTS_CLICK
                                    d = TSMI_WXTRA_AG_DEALING.DropDownItems.Add("")
                                    d.Tag = tsi.Tag.ToString & ";" & ";" & ""
                                    d.Visible = False
                                Else
                                    ' Folder created when absent.
                                    Directory.CreateDirectory(fdr)
                                End If
                            ' Check list: same steps. The hidden item has no MouseDown handler.
                            Case Is = -1009
                                fdr = My.Application.Info.DirectoryPath & "\Reports\AGCHKLST"
                                If (Directory.Exists(fdr)) Then
                                    dinfo = New IO.DirectoryInfo(fdr)
                                    For Each fl As IO.FileInfo In dinfo.GetFiles("*.repx")
                                        dispTxt = StrConv(fl.Name.Replace(".repx", "").Replace("-", " ").Replace("_", " "), vbProperCase)
                                        picType = rptDir.GetShortPathName(fl.DirectoryName, DirectoryPathLength.Max)
                                        d = TSMI_WXTRA_AG_CHKLIST.DropDownItems.Add(dispTxt, Nothing, AddressOf WXTRA_REPORTS_CLICK)
                                        d.Tag = tsi.Tag.ToString & ";" & picType & ";" & fl.Name.Replace(".repx", "")
                                        d.ToolTipText = "Created on " & fl.CreationTime.ToString("dd/MM/yyyy")
                                        d.Visible = True
                                        AddHandler d.MouseDown, AddressOf DeleteReportItems
                                    Next
                                    ' Separator only if layouts exist.
                                    If dinfo.GetFiles("*.repx").Length > 0 Then
                                        TSMI_WXTRA_AG_CHKLIST.DropDownItems.Add("-")
                                    End If
                                    picType = rptDir.GetShortPathName(fdr, DirectoryPathLength.Max)
                                    d = TSMI_WXTRA_AG_CHKLIST.DropDownItems.Add("&New Check List")
                                    d.Tag = tsi.Tag.ToString & ";" & picType & ";" & ""
                                    d.ToolTipText = "Built-in Agency Account Check List"
                                    Dim j As Integer = dinfo.GetFiles("*.repx").Length + 1
                                    ' Click on "New Check List" goes to WXTRA_REPORTS_CLICK.
                                    AddHandler CType(TSMI_WXTRA_AG_CHKLIST.DropDownItems(TSMI_WXTRA_AG_CHKLIST.DropDownItems.Count - 1), ToolStripMenuItem).Click, AddressOf WXTRA_REPORTS_CLICK
                                    d = TSMI_WXTRA_AG_CHKLIST.DropDownItems.Add("")
                                    d.Tag = tsi.Tag.ToString & ";" & ";" & ""
                                    d.Visible = False
                                Else
                                    ' Folder created when absent.
                                    Directory.CreateDirectory(fdr)
                                End If
                            ' Outstanding list, kept in the folder spelled "AGPendig". Windows
                            ' paths ignore case, but the spelling itself must match the folder on
                            ' disk.
                            Case Is = -1010
                                fdr = My.Application.Info.DirectoryPath & "\Reports\AGPendig"
                                If (Directory.Exists(fdr)) Then
                                    dinfo = New IO.DirectoryInfo(fdr)
                                    For Each fl As IO.FileInfo In dinfo.GetFiles("*.repx")
                                        dispTxt = StrConv(fl.Name.Replace(".repx", "").Replace("-", " ").Replace("_", " "), vbProperCase)
                                        picType = rptDir.GetShortPathName(fl.DirectoryName, DirectoryPathLength.Max)
                                        d = TSMI_WXTRA_AG_PENDING.DropDownItems.Add(dispTxt, Nothing, AddressOf WXTRA_REPORTS_CLICK)
                                        d.Tag = tsi.Tag.ToString & ";" & picType & ";" & fl.Name.Replace(".repx", "")
                                        d.ToolTipText = "Created on " & fl.CreationTime.ToString("dd/MM/yyyy")
                                        d.Visible = True
                                        AddHandler d.MouseDown, AddressOf DeleteReportItems
                                    Next
                                    ' Separator only if layouts exist.
                                    If dinfo.GetFiles("*.repx").Length > 0 Then
                                        TSMI_WXTRA_AG_PENDING.DropDownItems.Add("-")
                                    End If
                                    picType = rptDir.GetShortPathName(fdr, DirectoryPathLength.Max)
                                    d = TSMI_WXTRA_AG_PENDING.DropDownItems.Add("&New Outstanding List")
                                    d.Tag = tsi.Tag.ToString & ";" & picType & ";" & ""
                                    d.ToolTipText = "Built-in Agency Outstanding List"
                                    Dim j As Integer = dinfo.GetFiles("*.repx").Length + 1
                                    ' Click on "New Outstanding List" goes to WXTRA_REPORTS_CLICK.
                                    AddHandler CType(TSMI_WXTRA_AG_PENDING.DropDownItems(TSMI_WXTRA_AG_PENDING.DropDownItems.Count - 1), ToolStripMenuItem).Click, AddressOf WXTRA_REPORTS_CLICK
                                    d = TSMI_WXTRA_AG_PENDING.DropDownItems.Add("")
                                    d.Tag = tsi.Tag.ToString & ";" & ";" & ""
                                    d.Visible = False
                                Else
                                    ' Folder created when absent.
                                    Directory.CreateDirectory(fdr)
                                End If
                        End Select
                    End If
                End If
            Next
        Catch ex As Exception
            ' Passes the message and method name to the form's Exceptions routine. Menus already
            ' rebuilt keep their new items, and later ones are left as they were.
            Exceptions(ex.Message, "AddWinXtraAgencySubMenus")
        Finally
            ' d holds the last item created. It is disposed only if it has no Owner, meaning it
            ' was never added to a collection, so items already placed in a menu are left alone.
            rptDir = Nothing : If (Not IsNothing(d)) AndAlso IsNothing(d.Owner) Then d.Dispose()
            ' tsm is only disposed if set. Clearing the locals has no effect on the menu items,
            ' which stay referenced by their collections.
            d = Nothing : dinfo = Nothing : If (Not IsNothing(tsm)) Then tsm.Dispose()
        End Try
    End Sub

#End Region

#End Region

End Class
