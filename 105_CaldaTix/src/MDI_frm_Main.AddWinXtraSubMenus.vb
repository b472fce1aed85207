' Fills the main form's report menus from .repx files kept in folders under the application's
' Reports directory. AddWinXtraSubMenus walks the top-level items of ttsm_winrepo and empties each
' one whose Tag reads as a negative number; most such numbers then select, through a Select Case,
' one folder and one TSMI_WXTRA_ submenu field. When the folder exists, its .repx files become
' entries wired to WXTRA_REPORTS_CLICK, and in most cases also to DeleteReportItems. A separator,
' a New Report entry and a hidden entry follow, each entry tagged with the category, a short
' folder and a report name joined by ';'. When the folder is missing it is created instead. The
' locals strPath, shortfilename, returnValue and i are shared by all categories and reassigned per
' case, and once the loop ends or throws the Finally block builds the agency menus (only when
' gblCompanyNature starts with "AGE") and then the inventory, VAT, master and GST menus.
Option Compare Text
Imports C1.Win.C1FlexGrid
Imports System.IO
Imports System.Xml.XPath
Imports System.Runtime.InteropServices
Imports Infragistics.Win.UltraWinDock
Imports Infragistics.Win.UltraWinTabbedMdi
Imports GARRETRA.Common
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraPrinting.Native
Imports CaldaTix.sysmanage
Imports GARRETRA.Core
Imports Infragistics.Win.UltraWinTabControl
Imports GARRETRA.Masters.Items
Imports GARRETRA.Corporate

Partial Public Class MDI_frm_Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds each report category submenu under ttsm_winrepo. Each one gets an entry per
    ''' .repx file in its folder, a separator when there are files, a "New Report" entry and a
    ''' hidden trailing entry. It then builds the other report menus.
    ''' </summary>
    Sub AddWinXtraSubMenus()
        ' Loop variable for the top-level items of ttsm_winrepo. It is typed as ToolStripItem
        ' rather than ToolStripMenuItem because the collection may hold other item kinds. The cast
        ' to ToolStripMenuItem happens only after an item has passed both the "-" text test and
        ' the negative-tag test.
        Dim rptmenuitem As ToolStripItem
        ' Holds whichever item a case created most recently, across all categories, so it outlives
        ' each case. It starts as Nothing so the Finally block can test it even when the loop adds
        ' nothing, for example when no item in ttsm_winrepo has a negative tag.
        Dim returnValue As ToolStripItem = Nothing
        ' Set per category to the DirectoryInfo of the folder being listed. It is reset to Nothing
        ' before each Select Case and in Finally, and nothing reads it once its case has ended.
        Dim hdrPath As IO.DirectoryInfo
        ' Folder path of the current category, assigned first thing in every case that reads a
        ' folder. Because it is shared, a new case must set it before use; otherwise the
        ' CreateDirectory call and the New Report short path would use the previous category's
        ' folder.
        Dim strPath As String = ""
        ' Caption built for one .repx file. It is overwritten for every file in every category, so
        ' it is only meaningful inside a file loop.
        Dim repname As String = ""
        ' Holds the result of i.GetShortPathName. Inside a file loop it is the current file's
        ' folder; after each loop the case assigns it again from strPath before building the New
        ' Report tag.
        Dim shortfilename As String = ""
        ' Used only for GetShortPathName calls below. It is created once and shared by every
        ' category.
        Dim i As APIImplements = New sysmanage.APIImplements()
        ' The Try wraps the whole For Each rather than each category. So a single failure stops
        ' all later categories, and the Finally block is what still builds the other report menus
        ' afterwards.
        Try

            ' Items whose text is "-" are separators and are passed over. With Option Compare
            ' Text this test is case-insensitive, which has no effect for "-".
            For Each rptmenuitem In ttsm_winrepo.DropDownItems
                ' Only the Text is compared. An item whose Text is "-" is skipped even when its
                ' Tag is negative, and the empty Then branch is what produces the skip.
                If rptmenuitem.Text = "-" Then
                Else
                    ' Only items whose Tag reads as a negative number are report categories.
                    ' Val returns 0 for text that does not start with a number, so such items
                    ' are skipped like zero or positive tags.
                    If Val(rptmenuitem.Tag) < 0 Then
                        ' Reset so that a category whose case never assigns hdrPath, such as -33
                        ' or a tag with no Case, carries no DirectoryInfo over from the previous
                        ' category.
                        hdrPath = Nothing
                        ' The submenu is emptied before the Select Case runs. A tag with no
                        ' matching Case, and the Case -33 branch, leave it empty. The CType
                        ' throws if the item is not a ToolStripMenuItem; the Catch below then
                        ' ends the loop, and the remaining categories are not built.
                        CType(rptmenuitem, ToolStripMenuItem).DropDownItems.Clear()
                        ' Each negative tag picks one folder under Reports and one fixed
                        ' submenu field. The entries go into that field, not into rptmenuitem
                        ' itself, so the tag number and the field must be kept in step when a
                        ' case is added or moved.
                        Select Case Val(rptmenuitem.Tag)

                            ' Select Case compares the Double that Val returns. The Case values
                            ' never overlap, so their order in the source does not change which
                            ' branch runs. A Tag of "-1", the Integer -1 or even "-1x" reaches
                            ' this branch, because Val stops reading at the first character that
                            ' cannot be part of a number.
                            Case -1
                                ' DirectoryPath has no trailing separator, so the folder part
                                ' starts with '\'.
                                strPath = My.Application.Info.DirectoryPath & "\Reports\REGISTER"
                                ' Checked before listing because DirectoryInfo.GetFiles throws
                                ' DirectoryNotFoundException for a missing folder. That exception
                                ' would go to the Catch and end the loop for every later category.
                                If Directory.Exists(strPath) Then
                                    ' One DirectoryInfo serves both the file loop and the second
                                    ' GetFiles call below, so both listings read the same path.
                                    hdrPath = New System.IO.DirectoryInfo(strPath)

                                    ' GetFiles with only a pattern lists the top folder and not
                                    ' its subfolders, and the framework does not guarantee the
                                    ' order of the result, so menu order follows whatever the file
                                    ' system returns. Since every file comes from this one folder,
                                    ' fl.DirectoryName is the same for each of them.
                                    For Each fl As System.IO.FileInfo In hdrPath.GetFiles("*.repx")
                                        ' The caption is the file name without ".repx", with
                                        ' '-' and '_' turned into spaces and each word
                                        ' capitalised. Example: "stock_by-party.repx" shows as
                                        ' "Stock By Party".
                                        repname = StrConv(fl.Name.Replace(".repx", "").Replace("-", " ").Replace("_", " "), VbStrConv.ProperCase)
                                        ' Each file's entry stores the short form of its
                                        ' folder, as returned by GetShortPathName with the
                                        ' _max_path buffer length. The file name itself is
                                        ' kept separately in the last tag field.
                                        shortfilename = i.GetShortPathName(fl.DirectoryName, APIImplements.DirectoryPathLength._max_path)
                                        ' The three-argument Add creates the entry and subscribes
                                        ' WXTRA_REPORTS_CLICK to its Click event in one step.
                                        ' Clear ran on rptmenuitem, not on TSMI_WXTRA_REGISTER, so
                                        ' this list starts empty only when the two are the same
                                        ' item; otherwise entries from an earlier call stay ahead
                                        ' of the new ones.
                                        returnValue = TSMI_WXTRA_REGISTER.DropDownItems.Add(repname, Nothing, AddressOf WXTRA_REPORTS_CLICK)
                                        ' The three fields are the category number, the short
                                        ' folder and the file name without ".repx". Example: tag
                                        ' -1 and file "stock_by-party.repx" give "-1;<short
                                        ' folder>;stock_by-party", which keeps the raw name rather
                                        ' than the proper-cased caption. String.Replace ignores
                                        ' Option Compare Text, so only a lowercase ".repx" is
                                        ' removed, and every occurrence of it is removed, not just
                                        ' the last.
                                        returnValue.Tag = rptmenuitem.Tag.ToString + ";" + shortfilename + ";" + fl.Name.Replace(".repx", "")
                                        ' The '/' in this format is replaced by the current
                                        ' culture's date separator.
                                        returnValue.ToolTipText = "Created on " + fl.CreationTime.ToString("dd/MM/yyyy")
                                        ' Items are visible by default, so this only states the
                                        ' intended state. In each case the hidden trailing entry
                                        ' is the item set the other way.
                                        returnValue.Visible = True
                                        ' Existing report entries also get DeleteReportItems
                                        ' on MouseDown. In this case New Report and the hidden
                                        ' entry do not.
                                        AddHandler returnValue.MouseDown, AddressOf DeleteReportItems
                                    Next
                                    ' The folder is listed a second time here. The separator
                                    ' is added only when that listing finds at least one .repx
                                    ' file, so an empty folder gives just "New Report" and the
                                    ' hidden item.
                                    If hdrPath.GetFiles("*.repx").Length > 0 Then
                                        ' On a menu's item collection, Add with the text "-"
                                        ' creates a ToolStripSeparator rather than a menu item.
                                        ' That is why the separator gets no Tag and no handlers.
                                        TSMI_WXTRA_REGISTER.DropDownItems.Add("-")
                                    End If
                                    ' shortfilename is reset to the category folder itself.
                                    ' Without this, the New Report tag would carry whatever
                                    ' the loop last left, which is an earlier category's
                                    ' folder or an empty string.
                                    shortfilename = i.GetShortPathName(strPath, APIImplements.DirectoryPathLength._max_path)


                                    ' Add with text only creates a ToolStripMenuItem with no Click
                                    ' handler, so the handler must be attached separately below.
                                    ' The '&' marks N as the access key and is not shown in the
                                    ' caption.
                                    returnValue = TSMI_WXTRA_REGISTER.DropDownItems.Add("&New Report")
                                    ' New Report's tag has an empty third field. That is the
                                    ' only thing in the tag that sets it apart from an
                                    ' existing report's tag.
                                    returnValue.Tag = rptmenuitem.Tag.ToString + ";" + shortfilename + ";"
                                    ' A fixed category label. Unlike the report entries, the New
                                    ' Report entry shows no creation date.
                                    returnValue.ToolTipText = "Built-in Register"
                                    ' The last item in the collection is the New Report entry
                                    ' just added, so this hooks the same item as returnValue.
                                    AddHandler TSMI_WXTRA_REGISTER.DropDownItems.Item(TSMI_WXTRA_REGISTER.DropDownItems.Count - 1).Click, AddressOf WXTRA_REPORTS_CLICK

                                    ' A hidden last entry whose tag carries only the category
                                    ' number, with empty path and name fields ("-1;;"). It is
                                    ' never shown to the user.
                                    returnValue = TSMI_WXTRA_REGISTER.DropDownItems.Add("")
                                    ' For category -1 this builds "-1;;". Both the folder field
                                    ' and the name field are empty, whereas the New Report tag
                                    ' still has the short folder in its middle field.
                                    returnValue.Tag = rptmenuitem.Tag.ToString + ";" + ";" + ""
                                    ' A hidden item stays in DropDownItems. It still counts toward
                                    ' DropDownItems.Count and is still reached by any code that
                                    ' walks the collection.
                                    returnValue.Visible = False


                                Else
                                    ' When the folder is missing it is created, but nothing is
                                    ' added this run. The submenu stays empty until this
                                    ' method runs again and finds the folder.
                                    Directory.CreateDirectory(strPath)
                                End If

                            ' Same layout as the REGISTER case, reading Reports\PAYMTREG into
                            ' TSMI_WXTRA_PAY_REG. Report entries get DeleteReportItems on
                            ' MouseDown, and New Report is added by text and then hooked through
                            ' the last index.
                            Case -2
                                strPath = My.Application.Info.DirectoryPath & "\Reports\PAYMTREG"
                                If Directory.Exists(strPath) Then
                                    hdrPath = New System.IO.DirectoryInfo(strPath)

                                    For Each fl As System.IO.FileInfo In hdrPath.GetFiles("*.repx")
                                        repname = StrConv(fl.Name.Replace(".repx", "").Replace("-", " ").Replace("_", " "), VbStrConv.ProperCase)
                                        ' All files listed here share one folder, so each pass
                                        ' returns the same value. Only the last result survives
                                        ' the loop, and it is replaced from strPath right after.
                                        shortfilename = i.GetShortPathName(fl.DirectoryName, APIImplements.DirectoryPathLength._max_path)
                                        returnValue = TSMI_WXTRA_PAY_REG.DropDownItems.Add(repname, Nothing, AddressOf WXTRA_REPORTS_CLICK)
                                        returnValue.Tag = rptmenuitem.Tag.ToString + ";" + shortfilename + ";" + fl.Name.Replace(".repx", "")
                                        returnValue.ToolTipText = "Created on " + fl.CreationTime.ToString("dd/MM/yyyy")
                                        returnValue.Visible = True
                                        AddHandler returnValue.MouseDown, AddressOf DeleteReportItems
                                    Next
                                    ' This second listing is taken after the loop, so if files are
                                    ' added or removed in between, the separator follows this
                                    ' later count rather than the number of entries actually
                                    ' added.
                                    If hdrPath.GetFiles("*.repx").Length > 0 Then
                                        TSMI_WXTRA_PAY_REG.DropDownItems.Add("-")
                                    End If
                                    shortfilename = i.GetShortPathName(strPath, APIImplements.DirectoryPathLength._max_path)


                                    returnValue = TSMI_WXTRA_PAY_REG.DropDownItems.Add("&New Report")
                                    returnValue.Tag = rptmenuitem.Tag.ToString + ";" + shortfilename + ";"
                                    returnValue.ToolTipText = "Built-in Payment Register"
                                    ' Count - 1 points at "&New Report" only because nothing is
                                    ' added between that Add and this line. Inserting another item
                                    ' in between would attach the handler to the wrong entry.
                                    AddHandler TSMI_WXTRA_PAY_REG.DropDownItems.Item(TSMI_WXTRA_PAY_REG.DropDownItems.Count - 1).Click, AddressOf WXTRA_REPORTS_CLICK

                                    returnValue = TSMI_WXTRA_PAY_REG.DropDownItems.Add("")
                                    ' Gives "-2;;". In this case the hidden entry has no handlers
                                    ' at all.
                                    returnValue.Tag = rptmenuitem.Tag.ToString + ";" + ";" + ""
                                    returnValue.Visible = False

                                Else
                                    ' Directory.CreateDirectory also creates every missing parent.
                                    ' When Reports itself is absent, the first category to run
                                    ' creates it together with its own folder.
                                    Directory.CreateDirectory(strPath)
                                End If

                            ' Reads Reports\TDS into TSMI_WXTRA_TDSREG, with the same handler
                            ' wiring as the REGISTER case.
                            Case -4
                                strPath = My.Application.Info.DirectoryPath & "\Reports\TDS"
                                If Directory.Exists(strPath) Then
                                    hdrPath = New System.IO.DirectoryInfo(strPath)

                                    For Each fl As System.IO.FileInfo In hdrPath.GetFiles("*.repx")
                                        repname = StrConv(fl.Name.Replace(".repx", "").Replace("-", " ").Replace("_", " "), VbStrConv.ProperCase)
                                        shortfilename = i.GetShortPathName(fl.DirectoryName, APIImplements.DirectoryPathLength._max_path)
                                        ' Worked example with tag -4: "tds_q1.repx" becomes "tds
                                        ' q1" after the replacements and "Tds Q1" after
                                        ' ProperCase. Its tag is "-4;<short folder>;tds_q1".
                                        returnValue = TSMI_WXTRA_TDSREG.DropDownItems.Add(repname, Nothing, AddressOf WXTRA_REPORTS_CLICK)
                                        returnValue.Tag = rptmenuitem.Tag.ToString + ";" + shortfilename + ";" + fl.Name.Replace(".repx", "")
                                        returnValue.ToolTipText = "Created on " + fl.CreationTime.ToString("dd/MM/yyyy")
                                        returnValue.Visible = True
                                        AddHandler returnValue.MouseDown, AddressOf DeleteReportItems
                                    Next
                                    If hdrPath.GetFiles("*.repx").Length > 0 Then
                                        TSMI_WXTRA_TDSREG.DropDownItems.Add("-")
                                    End If
                                    shortfilename = i.GetShortPathName(strPath, APIImplements.DirectoryPathLength._max_path)

                                    returnValue = TSMI_WXTRA_TDSREG.DropDownItems.Add("&New Report")
                                    returnValue.Tag = rptmenuitem.Tag.ToString + ";" + shortfilename + ";"
                                    returnValue.ToolTipText = "Built-in TDS Register"
                                    AddHandler TSMI_WXTRA_TDSREG.DropDownItems.Item(TSMI_WXTRA_TDSREG.DropDownItems.Count - 1).Click, AddressOf WXTRA_REPORTS_CLICK

                                    returnValue = TSMI_WXTRA_TDSREG.DropDownItems.Add("")
                                    returnValue.Tag = rptmenuitem.Tag.ToString + ";" + ";" + ""
                                    returnValue.Visible = False

                                Else
                                    ' Directory.Exists returns False when the path names a file
                                    ' rather than a folder. CreateDirectory then throws an
                                    ' IOException, which ends the loop through the Catch.
                                    Directory.CreateDirectory(strPath)
                                End If
                            ' Written before -3 in the source; because Case values do not overlap,
                            ' the position has no effect. Reads Reports\INVREG into
                            ' TSMI_WXTRA_INV_REG, with MouseDown on report entries and New Report
                            ' hooked through the last index.
                            Case -18
                                strPath = My.Application.Info.DirectoryPath & "\Reports\INVREG"
                                If Directory.Exists(strPath) Then
                                    hdrPath = New System.IO.DirectoryInfo(strPath)

                                    For Each fl As System.IO.FileInfo In hdrPath.GetFiles("*.repx")
                                        repname = StrConv(fl.Name.Replace(".repx", "").Replace("-", " ").Replace("_", " "), VbStrConv.ProperCase)
                                        shortfilename = i.GetShortPathName(fl.DirectoryName, APIImplements.DirectoryPathLength._max_path)
                                        returnValue = TSMI_WXTRA_INV_REG.DropDownItems.Add(repname, Nothing, AddressOf WXTRA_REPORTS_CLICK)
                                        returnValue.Tag = rptmenuitem.Tag.ToString + ";" + shortfilename + ";" + fl.Name.Replace(".repx", "")
                                        ' CreationTime is the file system's creation stamp
                                        ' converted to local time. It is formatted as two-digit
                                        ' day, two-digit month and four-digit year.
                                        returnValue.ToolTipText = "Created on " + fl.CreationTime.ToString("dd/MM/yyyy")
                                        returnValue.Visible = True
                                        AddHandler returnValue.MouseDown, AddressOf DeleteReportItems
                                    Next
                                    If hdrPath.GetFiles("*.repx").Length > 0 Then
                                        TSMI_WXTRA_INV_REG.DropDownItems.Add("-")
                                    End If
                                    shortfilename = i.GetShortPathName(strPath, APIImplements.DirectoryPathLength._max_path)


                                    returnValue = TSMI_WXTRA_INV_REG.DropDownItems.Add("&New Report")
                                    returnValue.Tag = rptmenuitem.Tag.ToString + ";" + shortfilename + ";"
                                    returnValue.ToolTipText = "Built-in Invoice Register"
                                    ' Same index rule as in the other cases: the handler lands on
                                    ' New Report only while it is still the last item in
                                    ' TSMI_WXTRA_INV_REG.
                                    AddHandler TSMI_WXTRA_INV_REG.DropDownItems.Item(TSMI_WXTRA_INV_REG.DropDownItems.Count - 1).Click, AddressOf WXTRA_REPORTS_CLICK

                                    returnValue = TSMI_WXTRA_INV_REG.DropDownItems.Add("")
                                    returnValue.Tag = rptmenuitem.Tag.ToString + ";" + ";" + ""
                                    returnValue.Visible = False

                                Else
                                    Directory.CreateDirectory(strPath)
                                End If
                            ' Reads Reports\LEDGRTRANS into TSMI_WXTRA_LEDGR_WITH_TRANS. Report
                            ' entries keep the MouseDown handler. In source order this is the
                            ' first case that hooks New Report through the Add overload instead of
                            ' through the last index.
                            Case -3
                                strPath = My.Application.Info.DirectoryPath & "\Reports\LEDGRTRANS"
                                If Directory.Exists(strPath) Then
                                    hdrPath = New System.IO.DirectoryInfo(strPath)

                                    For Each fl As System.IO.FileInfo In hdrPath.GetFiles("*.repx")
                                        repname = StrConv(fl.Name.Replace(".repx", "").Replace("-", " ").Replace("_", " "), VbStrConv.ProperCase)
                                        shortfilename = i.GetShortPathName(fl.DirectoryName, APIImplements.DirectoryPathLength._max_path)
                                        returnValue = TSMI_WXTRA_LEDGR_WITH_TRANS.DropDownItems.Add(repname, Nothing, AddressOf WXTRA_REPORTS_CLICK)
                                        returnValue.Tag = rptmenuitem.Tag.ToString + ";" + shortfilename + ";" + fl.Name.Replace(".repx", "")
                                        returnValue.ToolTipText = "Created on " + fl.CreationTime.ToString("dd/MM/yyyy")
                                        returnValue.Visible = True
                                        AddHandler returnValue.MouseDown, AddressOf DeleteReportItems
                                    Next
                                    If hdrPath.GetFiles("*.repx").Length > 0 Then
                                        TSMI_WXTRA_LEDGR_WITH_TRANS.DropDownItems.Add("-")
                                    End If
                                    shortfilename = i.GetShortPathName(strPath, APIImplements.DirectoryPathLength._max_path)


                                    ' This Add overload hooks WXTRA_REPORTS_CLICK as the Click
                                    ' handler directly, so no separate AddHandler follows.
                                    returnValue = TSMI_WXTRA_LEDGR_WITH_TRANS.DropDownItems.Add("&New Report", Nothing, AddressOf WXTRA_REPORTS_CLICK)
                                    returnValue.Tag = rptmenuitem.Tag.ToString + ";" + shortfilename + ";"
                                    returnValue.ToolTipText = "Built-in Ledger With Transactions"

                                    returnValue = TSMI_WXTRA_LEDGR_WITH_TRANS.DropDownItems.Add("")
                                    ' Gives "-3;;". The empty caption together with Visible set to
                                    ' False keeps it out of sight.
                                    returnValue.Tag = rptmenuitem.Tag.ToString + ";" + ";" + ""
                                    returnValue.Visible = False

                                Else
                                    Directory.CreateDirectory(strPath)
                                End If
                            ' Reads Reports\TAKAREG into TSMI_WXTRA_TKAREG. The folder name and
                            ' the field name are spelled differently, so a search for one will not
                            ' find the other. The handler wiring follows the REGISTER case.
                            Case -5
                                strPath = My.Application.Info.DirectoryPath & "\Reports\TAKAREG"
                                If Directory.Exists(strPath) Then
                                    hdrPath = New System.IO.DirectoryInfo(strPath)

                                    For Each fl As System.IO.FileInfo In hdrPath.GetFiles("*.repx")
                                        repname = StrConv(fl.Name.Replace(".repx", "").Replace("-", " ").Replace("_", " "), VbStrConv.ProperCase)
                                        shortfilename = i.GetShortPathName(fl.DirectoryName, APIImplements.DirectoryPathLength._max_path)
                                        returnValue = TSMI_WXTRA_TKAREG.DropDownItems.Add(repname, Nothing, AddressOf WXTRA_REPORTS_CLICK)
                                        returnValue.Tag = rptmenuitem.Tag.ToString + ";" + shortfilename + ";" + fl.Name.Replace(".repx", "")
                                        returnValue.ToolTipText = "Created on " + fl.CreationTime.ToString("dd/MM/yyyy")
                                        returnValue.Visible = True
                                        AddHandler returnValue.MouseDown, AddressOf DeleteReportItems
                                    Next
                                    If hdrPath.GetFiles("*.repx").Length > 0 Then
                                        TSMI_WXTRA_TKAREG.DropDownItems.Add("-")
                                    End If
                                    shortfilename = i.GetShortPathName(strPath, APIImplements.DirectoryPathLength._max_path)

                                    returnValue = TSMI_WXTRA_TKAREG.DropDownItems.Add("&New Report")
                                    returnValue.Tag = rptmenuitem.Tag.ToString + ";" + shortfilename + ";"
                                    returnValue.ToolTipText = "Built-in Taka Register"
                                    ' Hooks New Report by index, as in the REGISTER case; no item
                                    ' is added between the Add and this line.
                                    AddHandler TSMI_WXTRA_TKAREG.DropDownItems.Item(TSMI_WXTRA_TKAREG.DropDownItems.Count - 1).Click, AddressOf WXTRA_REPORTS_CLICK

                                    returnValue = TSMI_WXTRA_TKAREG.DropDownItems.Add("")
                                    returnValue.Tag = rptmenuitem.Tag.ToString + ";" + ";" + ""
                                    returnValue.Visible = False

                                Else
                                    Directory.CreateDirectory(strPath)
                                End If
                            ' Reads Reports\Pending into TSMI_WXTRA_OUTSTNDG. Windows paths ignore
                            ' case by default, so this also matches a folder named PENDING. The
                            ' handlers differ from most cases, as the comments inside this case
                            ' note.
                            Case -6
                                strPath = My.Application.Info.DirectoryPath & "\Reports\Pending"
                                If Directory.Exists(strPath) Then
                                    hdrPath = New System.IO.DirectoryInfo(strPath)

                                    For Each fl As System.IO.FileInfo In hdrPath.GetFiles("*.repx")
                                        repname = StrConv(fl.Name.Replace(".repx", "").Replace("-", " ").Replace("_", " "), VbStrConv.ProperCase)
                                        shortfilename = i.GetShortPathName(fl.DirectoryName, APIImplements.DirectoryPathLength._max_path)
                                        returnValue = TSMI_WXTRA_OUTSTNDG.DropDownItems.Add(repname, Nothing, AddressOf WXTRA_REPORTS_CLICK)
                                        returnValue.Tag = rptmenuitem.Tag.ToString + ";" + shortfilename + ";" + fl.Name.Replace(".repx", "")
                                        returnValue.ToolTipText = "Created on " + fl.CreationTime.ToString("dd/MM/yyyy")
                                        ' In this case report entries get no MouseDown
                                        ' handler.
                                        returnValue.Visible = True
                                    Next
                                    If hdrPath.GetFiles("*.repx").Length > 0 Then
                                        TSMI_WXTRA_OUTSTNDG.DropDownItems.Add("-")
                                    End If
                                    ' Set from strPath as in every case, so the New Report tag
                                    ' carries the Pending folder even when the loop above found no
                                    ' files.
                                    shortfilename = i.GetShortPathName(strPath, APIImplements.DirectoryPathLength._max_path)

                                    returnValue = TSMI_WXTRA_OUTSTNDG.DropDownItems.Add("&New Report")
                                    returnValue.Tag = rptmenuitem.Tag.ToString + ";" + shortfilename + ";"
                                    returnValue.ToolTipText = "Built-in Party Outstanding List"
                                    AddHandler TSMI_WXTRA_OUTSTNDG.DropDownItems.Item(TSMI_WXTRA_OUTSTNDG.DropDownItems.Count - 1).Click, AddressOf WXTRA_REPORTS_CLICK
                                    ' The New Report handler was attached before this Add, while
                                    ' Count - 1 still pointed at New Report. After this line the
                                    ' last item is the hidden entry, so moving that AddHandler
                                    ' below here would hook the wrong item.
                                    returnValue = TSMI_WXTRA_OUTSTNDG.DropDownItems.Add("")
                                    ' Gives "-6;;". This is the item whose MouseDown goes to
                                    ' DeleteReportItems in this case.
                                    returnValue.Tag = rptmenuitem.Tag.ToString + ";" + ";" + ""
                                    returnValue.Visible = False
                                    ' Here the hidden trailing entry gets DeleteReportItems on
                                    ' MouseDown, unlike the report entries of this case.
                                    AddHandler returnValue.MouseDown, AddressOf DeleteReportItems
                                Else
                                    Directory.CreateDirectory(strPath)
                                End If
                            ' Reads Reports\PAYBILLDETAIL into TSMI_WXTRA_PAY_DETAILS. Report
                            ' entries get MouseDown, and New Report is hooked through the last
                            ' index, as in the REGISTER case.
                            Case -7
                                strPath = My.Application.Info.DirectoryPath & "\Reports\PAYBILLDETAIL"
                                If Directory.Exists(strPath) Then
                                    hdrPath = New System.IO.DirectoryInfo(strPath)

                                    For Each fl As System.IO.FileInfo In hdrPath.GetFiles("*.repx")
                                        repname = StrConv(fl.Name.Replace(".repx", "").Replace("-", " ").Replace("_", " "), VbStrConv.ProperCase)
                                        shortfilename = i.GetShortPathName(fl.DirectoryName, APIImplements.DirectoryPathLength._max_path)
                                        returnValue = TSMI_WXTRA_PAY_DETAILS.DropDownItems.Add(repname, Nothing, AddressOf WXTRA_REPORTS_CLICK)
                                        returnValue.Tag = rptmenuitem.Tag.ToString + ";" + shortfilename + ";" + fl.Name.Replace(".repx", "")
                                        returnValue.ToolTipText = "Created on " + fl.CreationTime.ToString("dd/MM/yyyy")
                                        returnValue.Visible = True
                                        AddHandler returnValue.MouseDown, AddressOf DeleteReportItems
                                    Next
                                    If hdrPath.GetFiles("*.repx").Length > 0 Then
                                        TSMI_WXTRA_PAY_DETAILS.DropDownItems.Add("-")
                                    End If
                                    shortfilename = i.GetShortPathName(strPath, APIImplements.DirectoryPathLength._max_path)


                                    returnValue = TSMI_WXTRA_PAY_DETAILS.DropDownItems.Add("&New Report")
                                    returnValue.Tag = rptmenuitem.Tag.ToString + ";" + shortfilename + ";"
                                    returnValue.ToolTipText = "Built-in Payment Detail Report"
                                    ' Runs after the Add of New Report and before the hidden entry
                                    ' is added, which keeps Count - 1 on New Report.
                                    AddHandler TSMI_WXTRA_PAY_DETAILS.DropDownItems.Item(TSMI_WXTRA_PAY_DETAILS.DropDownItems.Count - 1).Click, AddressOf WXTRA_REPORTS_CLICK
                                    returnValue = TSMI_WXTRA_PAY_DETAILS.DropDownItems.Add("")
                                    returnValue.Tag = rptmenuitem.Tag.ToString + ";" + ";" + ""
                                    returnValue.Visible = False

                                Else
                                    Directory.CreateDirectory(strPath)
                                End If
                            ' Reads Reports\stkdetail into TSMI_WXTRA_STK_DETL_PROD. Report
                            ' entries get MouseDown, and New Report gets its Click handler through
                            ' the Add overload.
                            Case -12
                                strPath = My.Application.Info.DirectoryPath & "\Reports\stkdetail"
                                If Directory.Exists(strPath) Then
                                    hdrPath = New System.IO.DirectoryInfo(strPath)

                                    For Each fl As System.IO.FileInfo In hdrPath.GetFiles("*.repx")
                                        repname = StrConv(fl.Name.Replace(".repx", "").Replace("-", " ").Replace("_", " "), VbStrConv.ProperCase)
                                        shortfilename = i.GetShortPathName(fl.DirectoryName, APIImplements.DirectoryPathLength._max_path)
                                        returnValue = TSMI_WXTRA_STK_DETL_PROD.DropDownItems.Add(repname, Nothing, AddressOf WXTRA_REPORTS_CLICK)
                                        returnValue.Tag = rptmenuitem.Tag.ToString + ";" + shortfilename + ";" + fl.Name.Replace(".repx", "")
                                        returnValue.ToolTipText = "Created on " + fl.CreationTime.ToString("dd/MM/yyyy")
                                        returnValue.Visible = True
                                        AddHandler returnValue.MouseDown, AddressOf DeleteReportItems
                                    Next
                                    If hdrPath.GetFiles("*.repx").Length > 0 Then
                                        TSMI_WXTRA_STK_DETL_PROD.DropDownItems.Add("-")
                                    End If
                                    shortfilename = i.GetShortPathName(strPath, APIImplements.DirectoryPathLength._max_path)


                                    ' This overload already subscribes the Click handler. Adding
                                    ' an AddHandler on the same item as well would make a single
                                    ' click call WXTRA_REPORTS_CLICK twice.
                                    returnValue = TSMI_WXTRA_STK_DETL_PROD.DropDownItems.Add("&New Report", Nothing, AddressOf WXTRA_REPORTS_CLICK)
                                    returnValue.Tag = rptmenuitem.Tag.ToString + ";" + shortfilename + ";"
                                    returnValue.ToolTipText = "Built-in Product Detailed Stock Report"

                                    returnValue = TSMI_WXTRA_STK_DETL_PROD.DropDownItems.Add("")
                                    returnValue.Tag = rptmenuitem.Tag.ToString + ";" + ";" + ""
                                    returnValue.Visible = False

                                Else
                                    Directory.CreateDirectory(strPath)
                                End If
                            ' Reads Reports\DESGSTOK into TSMI_WXTRA_STK_DESG_STK, wired like the
                            ' stkdetail case.
                            Case -13
                                strPath = My.Application.Info.DirectoryPath & "\Reports\DESGSTOK"
                                If Directory.Exists(strPath) Then
                                    hdrPath = New System.IO.DirectoryInfo(strPath)

                                    For Each fl As System.IO.FileInfo In hdrPath.GetFiles("*.repx")
                                        repname = StrConv(fl.Name.Replace(".repx", "").Replace("-", " ").Replace("_", " "), VbStrConv.ProperCase)
                                        shortfilename = i.GetShortPathName(fl.DirectoryName, APIImplements.DirectoryPathLength._max_path)
                                        returnValue = TSMI_WXTRA_STK_DESG_STK.DropDownItems.Add(repname, Nothing, AddressOf WXTRA_REPORTS_CLICK)
                                        returnValue.Tag = rptmenuitem.Tag.ToString + ";" + shortfilename + ";" + fl.Name.Replace(".repx", "")
                                        returnValue.ToolTipText = "Created on " + fl.CreationTime.ToString("dd/MM/yyyy")
                                        returnValue.Visible = True
                                        AddHandler returnValue.MouseDown, AddressOf DeleteReportItems
                                    Next
                                    If hdrPath.GetFiles("*.repx").Length > 0 Then
                                        TSMI_WXTRA_STK_DESG_STK.DropDownItems.Add("-")
                                    End If
                                    shortfilename = i.GetShortPathName(strPath, APIImplements.DirectoryPathLength._max_path)


                                    returnValue = TSMI_WXTRA_STK_DESG_STK.DropDownItems.Add("&New Report", Nothing, AddressOf WXTRA_REPORTS_CLICK)
                                    returnValue.Tag = rptmenuitem.Tag.ToString + ";" + shortfilename + ";"
                                    ' The '/' in this tooltip is plain text. Only a format string
                                    ' passed to ToString, as in the "Created on" tooltips, treats
                                    ' '/' as the date separator.
                                    returnValue.ToolTipText = "Built-in Design/LOT Stock Report"

                                    returnValue = TSMI_WXTRA_STK_DESG_STK.DropDownItems.Add("")
                                    returnValue.Tag = rptmenuitem.Tag.ToString + ";" + ";" + ""
                                    returnValue.Visible = False

                                Else
                                    Directory.CreateDirectory(strPath)
                                End If
                            ' Reads Reports\PRODLDGER into TSMI_WXTRA_PRO_LEDGR. Report entries
                            ' and the hidden entry are wired as in the Pending case, but New
                            ' Report uses the Add overload.
                            Case -14
                                strPath = My.Application.Info.DirectoryPath & "\Reports\PRODLDGER"
                                If Directory.Exists(strPath) Then
                                    hdrPath = New System.IO.DirectoryInfo(strPath)

                                    For Each fl As System.IO.FileInfo In hdrPath.GetFiles("*.repx")
                                        repname = StrConv(fl.Name.Replace(".repx", "").Replace("-", " ").Replace("_", " "), VbStrConv.ProperCase)
                                        shortfilename = i.GetShortPathName(fl.DirectoryName, APIImplements.DirectoryPathLength._max_path)
                                        returnValue = TSMI_WXTRA_PRO_LEDGR.DropDownItems.Add(repname, Nothing, AddressOf WXTRA_REPORTS_CLICK)
                                        returnValue.Tag = rptmenuitem.Tag.ToString + ";" + shortfilename + ";" + fl.Name.Replace(".repx", "")
                                        returnValue.ToolTipText = "Created on " + fl.CreationTime.ToString("dd/MM/yyyy")
                                        ' In this case report entries get no MouseDown
                                        ' handler.
                                        returnValue.Visible = True
                                    Next
                                    If hdrPath.GetFiles("*.repx").Length > 0 Then
                                        TSMI_WXTRA_PRO_LEDGR.DropDownItems.Add("-")
                                    End If
                                    shortfilename = i.GetShortPathName(strPath, APIImplements.DirectoryPathLength._max_path)


                                    ' Because the overload hooks the Click handler, nothing here
                                    ' relies on Count - 1. Items can be inserted before the hidden
                                    ' entry without moving this handler.
                                    returnValue = TSMI_WXTRA_PRO_LEDGR.DropDownItems.Add("&New Report", Nothing, AddressOf WXTRA_REPORTS_CLICK)
                                    returnValue.Tag = rptmenuitem.Tag.ToString + ";" + shortfilename + ";"
                                    returnValue.ToolTipText = "Built-in Product Ledger"

                                    returnValue = TSMI_WXTRA_PRO_LEDGR.DropDownItems.Add("")
                                    returnValue.Tag = rptmenuitem.Tag.ToString + ";" + ";" + ""
                                    returnValue.Visible = False
                                    ' The hidden trailing entry here gets DeleteReportItems on
                                    ' MouseDown.
                                    AddHandler returnValue.MouseDown, AddressOf DeleteReportItems

                                Else
                                    Directory.CreateDirectory(strPath)
                                End If
                            ' Reads Reports\FINDITEM into TSMI_WXTRA_PRO_REG_BILS. This is the
                            ' only case that gives New Report a shortcut text; otherwise the
                            ' handlers are wired as in the Pending case.
                            Case -15
                                strPath = My.Application.Info.DirectoryPath & "\Reports\FINDITEM"
                                If Directory.Exists(strPath) Then
                                    hdrPath = New System.IO.DirectoryInfo(strPath)

                                    For Each fl As System.IO.FileInfo In hdrPath.GetFiles("*.repx")
                                        repname = StrConv(fl.Name.Replace(".repx", "").Replace("-", " ").Replace("_", " "), VbStrConv.ProperCase)
                                        shortfilename = i.GetShortPathName(fl.DirectoryName, APIImplements.DirectoryPathLength._max_path)
                                        returnValue = TSMI_WXTRA_PRO_REG_BILS.DropDownItems.Add(repname, Nothing, AddressOf WXTRA_REPORTS_CLICK)
                                        returnValue.Tag = rptmenuitem.Tag.ToString + ";" + shortfilename + ";" + fl.Name.Replace(".repx", "")
                                        returnValue.ToolTipText = "Created on " + fl.CreationTime.ToString("dd/MM/yyyy")
                                        ' In this case report entries get no MouseDown
                                        ' handler.
                                        returnValue.Visible = True
                                    Next
                                    If hdrPath.GetFiles("*.repx").Length > 0 Then
                                        TSMI_WXTRA_PRO_REG_BILS.DropDownItems.Add("-")
                                    End If
                                    shortfilename = i.GetShortPathName(strPath, APIImplements.DirectoryPathLength._max_path)


                                    returnValue = TSMI_WXTRA_PRO_REG_BILS.DropDownItems.Add("&New Report")
                                    returnValue.Tag = rptmenuitem.Tag.ToString + ";" + shortfilename + ";"
                                    returnValue.ToolTipText = "Built-in Product Register from Bills"
                                    ' ShortcutKeyDisplayString only sets the text shown beside
                                    ' the item. It binds no key, so Alt+F5 has to be handled
                                    ' elsewhere for it to do anything.
                                    CType(TSMI_WXTRA_PRO_REG_BILS.DropDownItems.Item(TSMI_WXTRA_PRO_REG_BILS.DropDownItems.Count - 1), ToolStripMenuItem).ShowShortcutKeys = False
                                    ' Each of these lines casts the last item anew instead of
                                    ' using returnValue. That item is New Report, which Add with
                                    ' text creates as a ToolStripMenuItem, so the cast succeeds.
                                    ' The sequence of off, then the text, then on leaves the
                                    ' shortcut text shown as "Alt+F5".
                                    CType(TSMI_WXTRA_PRO_REG_BILS.DropDownItems.Item(TSMI_WXTRA_PRO_REG_BILS.DropDownItems.Count - 1), ToolStripMenuItem).ShortcutKeyDisplayString = "Alt+F5"
                                    CType(TSMI_WXTRA_PRO_REG_BILS.DropDownItems.Item(TSMI_WXTRA_PRO_REG_BILS.DropDownItems.Count - 1), ToolStripMenuItem).ShowShortcutKeys = True
                                    ' Still New Report: setting properties through the casts added
                                    ' nothing to the collection, so Count - 1 has not moved.
                                    AddHandler TSMI_WXTRA_PRO_REG_BILS.DropDownItems.Item(TSMI_WXTRA_PRO_REG_BILS.DropDownItems.Count - 1).Click, AddressOf WXTRA_REPORTS_CLICK

                                    returnValue = TSMI_WXTRA_PRO_REG_BILS.DropDownItems.Add("")
                                    returnValue.Tag = rptmenuitem.Tag.ToString + ";" + ";" + ""
                                    ' Gives "-15;;"; the MouseDown handler is attached to this
                                    ' hidden item just below.
                                    returnValue.Visible = False
                                    ' The hidden trailing entry here gets DeleteReportItems on
                                    ' MouseDown.
                                    AddHandler returnValue.MouseDown, AddressOf DeleteReportItems

                                Else
                                    Directory.CreateDirectory(strPath)
                                End If

                            ' Reads Reports\PROSTOK into TSMI_WXTRA_STK_PROD. Report entries get
                            ' MouseDown, and New Report is hooked through the last index.
                            Case -17
                                strPath = My.Application.Info.DirectoryPath & "\Reports\PROSTOK"
                                If Directory.Exists(strPath) Then
                                    hdrPath = New System.IO.DirectoryInfo(strPath)

                                    For Each fl As System.IO.FileInfo In hdrPath.GetFiles("*.repx")
                                        repname = StrConv(fl.Name.Replace(".repx", "").Replace("-", " ").Replace("_", " "), VbStrConv.ProperCase)
                                        shortfilename = i.GetShortPathName(fl.DirectoryName, APIImplements.DirectoryPathLength._max_path)
                                        returnValue = TSMI_WXTRA_STK_PROD.DropDownItems.Add(repname, Nothing, AddressOf WXTRA_REPORTS_CLICK)
                                        returnValue.Tag = rptmenuitem.Tag.ToString + ";" + shortfilename + ";" + fl.Name.Replace(".repx", "")
                                        returnValue.ToolTipText = "Created on " + fl.CreationTime.ToString("dd/MM/yyyy")
                                        returnValue.Visible = True
                                        AddHandler returnValue.MouseDown, AddressOf DeleteReportItems
                                    Next
                                    If hdrPath.GetFiles("*.repx").Length > 0 Then
                                        TSMI_WXTRA_STK_PROD.DropDownItems.Add("-")
                                    End If
                                    shortfilename = i.GetShortPathName(strPath, APIImplements.DirectoryPathLength._max_path)


                                    returnValue = TSMI_WXTRA_STK_PROD.DropDownItems.Add("&New Report")
                                    returnValue.Tag = rptmenuitem.Tag.ToString + ";" + shortfilename + ";"
                                    returnValue.ToolTipText = "Built-in Product Stock"

                                    ' Must stay before the hidden entry's Add on the next line,
                                    ' because that Add moves the last index onto the hidden entry.
                                    AddHandler TSMI_WXTRA_STK_PROD.DropDownItems.Item(TSMI_WXTRA_STK_PROD.DropDownItems.Count - 1).Click, AddressOf WXTRA_REPORTS_CLICK
                                    returnValue = TSMI_WXTRA_STK_PROD.DropDownItems.Add("")
                                    returnValue.Tag = rptmenuitem.Tag.ToString + ";" + ";" + ""
                                    returnValue.Visible = False

                                Else
                                    Directory.CreateDirectory(strPath)
                                End If
                            ' Reads Reports\DSGMENUSTK into TSMI_WXTRA_STK_DESG_MENU, wired like
                            ' the stkdetail case: MouseDown on report entries and the Add overload
                            ' for New Report.
                            Case -19
                                strPath = My.Application.Info.DirectoryPath & "\Reports\DSGMENUSTK"
                                If Directory.Exists(strPath) Then
                                    hdrPath = New System.IO.DirectoryInfo(strPath)

                                    For Each fl As System.IO.FileInfo In hdrPath.GetFiles("*.repx")
                                        repname = StrConv(fl.Name.Replace(".repx", "").Replace("-", " ").Replace("_", " "), VbStrConv.ProperCase)
                                        shortfilename = i.GetShortPathName(fl.DirectoryName, APIImplements.DirectoryPathLength._max_path)
                                        returnValue = TSMI_WXTRA_STK_DESG_MENU.DropDownItems.Add(repname, Nothing, AddressOf WXTRA_REPORTS_CLICK)
                                        returnValue.Tag = rptmenuitem.Tag.ToString + ";" + shortfilename + ";" + fl.Name.Replace(".repx", "")
                                        returnValue.ToolTipText = "Created on " + fl.CreationTime.ToString("dd/MM/yyyy")
                                        returnValue.Visible = True
                                        AddHandler returnValue.MouseDown, AddressOf DeleteReportItems
                                    Next
                                    If hdrPath.GetFiles("*.repx").Length > 0 Then
                                        TSMI_WXTRA_STK_DESG_MENU.DropDownItems.Add("-")
                                    End If
                                    shortfilename = i.GetShortPathName(strPath, APIImplements.DirectoryPathLength._max_path)


                                    returnValue = TSMI_WXTRA_STK_DESG_MENU.DropDownItems.Add("&New Report", Nothing, AddressOf WXTRA_REPORTS_CLICK)
                                    returnValue.Tag = rptmenuitem.Tag.ToString + ";" + shortfilename + ";"
                                    returnValue.ToolTipText = "Built-in Design Menu to Menu Stock"

                                    returnValue = TSMI_WXTRA_STK_DESG_MENU.DropDownItems.Add("")
                                    returnValue.Tag = rptmenuitem.Tag.ToString + ";" + ";" + ""
                                    returnValue.Visible = False

                                Else
                                    Directory.CreateDirectory(strPath)
                                End If
                            ' Reads Reports\TRNANLIS into TSMI_WXTRA_AC_ANL_MNU_HEAD, wired like
                            ' the stkdetail case.
                            Case -20
                                strPath = My.Application.Info.DirectoryPath & "\Reports\TRNANLIS"
                                If Directory.Exists(strPath) Then
                                    hdrPath = New System.IO.DirectoryInfo(strPath)

                                    For Each fl As System.IO.FileInfo In hdrPath.GetFiles("*.repx")
                                        repname = StrConv(fl.Name.Replace(".repx", "").Replace("-", " ").Replace("_", " "), VbStrConv.ProperCase)
                                        shortfilename = i.GetShortPathName(fl.DirectoryName, APIImplements.DirectoryPathLength._max_path)
                                        returnValue = TSMI_WXTRA_AC_ANL_MNU_HEAD.DropDownItems.Add(repname, Nothing, AddressOf WXTRA_REPORTS_CLICK)
                                        returnValue.Tag = rptmenuitem.Tag.ToString + ";" + shortfilename + ";" + fl.Name.Replace(".repx", "")
                                        returnValue.ToolTipText = "Created on " + fl.CreationTime.ToString("dd/MM/yyyy")
                                        returnValue.Visible = True
                                        AddHandler returnValue.MouseDown, AddressOf DeleteReportItems
                                    Next
                                    If hdrPath.GetFiles("*.repx").Length > 0 Then
                                        TSMI_WXTRA_AC_ANL_MNU_HEAD.DropDownItems.Add("-")
                                    End If
                                    shortfilename = i.GetShortPathName(strPath, APIImplements.DirectoryPathLength._max_path)


                                    returnValue = TSMI_WXTRA_AC_ANL_MNU_HEAD.DropDownItems.Add("&New Report", Nothing, AddressOf WXTRA_REPORTS_CLICK)
                                    returnValue.Tag = rptmenuitem.Tag.ToString + ";" + shortfilename + ";"
                                    returnValue.ToolTipText = "Built-in Transaction Analysis"

                                    returnValue = TSMI_WXTRA_AC_ANL_MNU_HEAD.DropDownItems.Add("")
                                    returnValue.Tag = rptmenuitem.Tag.ToString + ";" + ";" + ""
                                    returnValue.Visible = False

                                Else
                                    Directory.CreateDirectory(strPath)
                                End If
                            ' Reads Reports\DAYBOOK into TSMI_WXTRA_DAYBOOK, wired like the
                            ' stkdetail case.
                            Case -21
                                strPath = My.Application.Info.DirectoryPath & "\Reports\DAYBOOK"
                                If Directory.Exists(strPath) Then
                                    hdrPath = New System.IO.DirectoryInfo(strPath)

                                    For Each fl As System.IO.FileInfo In hdrPath.GetFiles("*.repx")
                                        repname = StrConv(fl.Name.Replace(".repx", "").Replace("-", " ").Replace("_", " "), VbStrConv.ProperCase)
                                        shortfilename = i.GetShortPathName(fl.DirectoryName, APIImplements.DirectoryPathLength._max_path)
                                        returnValue = TSMI_WXTRA_DAYBOOK.DropDownItems.Add(repname, Nothing, AddressOf WXTRA_REPORTS_CLICK)
                                        returnValue.Tag = rptmenuitem.Tag.ToString + ";" + shortfilename + ";" + fl.Name.Replace(".repx", "")
                                        returnValue.ToolTipText = "Created on " + fl.CreationTime.ToString("dd/MM/yyyy")
                                        returnValue.Visible = True
                                        AddHandler returnValue.MouseDown, AddressOf DeleteReportItems
                                    Next
                                    If hdrPath.GetFiles("*.repx").Length > 0 Then
                                        TSMI_WXTRA_DAYBOOK.DropDownItems.Add("-")
                                    End If
                                    shortfilename = i.GetShortPathName(strPath, APIImplements.DirectoryPathLength._max_path)


                                    returnValue = TSMI_WXTRA_DAYBOOK.DropDownItems.Add("&New Report", Nothing, AddressOf WXTRA_REPORTS_CLICK)
                                    returnValue.Tag = rptmenuitem.Tag.ToString + ";" + shortfilename + ";"
                                    returnValue.ToolTipText = "Built-in Day Book"

                                    returnValue = TSMI_WXTRA_DAYBOOK.DropDownItems.Add("")
                                    returnValue.Tag = rptmenuitem.Tag.ToString + ";" + ";" + ""
                                    returnValue.Visible = False

                                Else
                                    Directory.CreateDirectory(strPath)
                                End If
                            ' Tag numbers need not be consecutive or ordered: -50 sits between -21
                            ' and -30 here and matches only a Val of exactly -50. Reads
                            ' Reports\INWOUTPEND into TSMI_WXTRA_INW_OUT_PENDING, wired like the
                            ' stkdetail case.
                            Case -50
                                strPath = My.Application.Info.DirectoryPath & "\Reports\INWOUTPEND"
                                If Directory.Exists(strPath) Then
                                    hdrPath = New System.IO.DirectoryInfo(strPath)

                                    For Each fl As System.IO.FileInfo In hdrPath.GetFiles("*.repx")
                                        repname = StrConv(fl.Name.Replace(".repx", "").Replace("-", " ").Replace("_", " "), VbStrConv.ProperCase)
                                        shortfilename = i.GetShortPathName(fl.DirectoryName, APIImplements.DirectoryPathLength._max_path)
                                        returnValue = TSMI_WXTRA_INW_OUT_PENDING.DropDownItems.Add(repname, Nothing, AddressOf WXTRA_REPORTS_CLICK)
                                        returnValue.Tag = rptmenuitem.Tag.ToString + ";" + shortfilename + ";" + fl.Name.Replace(".repx", "")
                                        returnValue.ToolTipText = "Created on " + fl.CreationTime.ToString("dd/MM/yyyy")
                                        returnValue.Visible = True
                                        AddHandler returnValue.MouseDown, AddressOf DeleteReportItems
                                    Next
                                    If hdrPath.GetFiles("*.repx").Length > 0 Then
                                        TSMI_WXTRA_INW_OUT_PENDING.DropDownItems.Add("-")
                                    End If
                                    shortfilename = i.GetShortPathName(strPath, APIImplements.DirectoryPathLength._max_path)


                                    returnValue = TSMI_WXTRA_INW_OUT_PENDING.DropDownItems.Add("&New Report", Nothing, AddressOf WXTRA_REPORTS_CLICK)
                                    returnValue.Tag = rptmenuitem.Tag.ToString + ";" + shortfilename + ";"
                                    returnValue.ToolTipText = "Built-in Inward Outward Pending List"

                                    returnValue = TSMI_WXTRA_INW_OUT_PENDING.DropDownItems.Add("")
                                    returnValue.Tag = rptmenuitem.Tag.ToString + ";" + ";" + ""
                                    returnValue.Visible = False

                                Else
                                    Directory.CreateDirectory(strPath)
                                End If
                            ' Reads Reports\JOBPENDING into TSMI_WXTRA_HANDWRK_PENDING, wired like
                            ' the stkdetail case.
                            Case -30
                                strPath = My.Application.Info.DirectoryPath & "\Reports\JOBPENDING"
                                If Directory.Exists(strPath) Then
                                    hdrPath = New System.IO.DirectoryInfo(strPath)

                                    For Each fl As System.IO.FileInfo In hdrPath.GetFiles("*.repx")
                                        repname = StrConv(fl.Name.Replace(".repx", "").Replace("-", " ").Replace("_", " "), VbStrConv.ProperCase)
                                        shortfilename = i.GetShortPathName(fl.DirectoryName, APIImplements.DirectoryPathLength._max_path)
                                        returnValue = TSMI_WXTRA_HANDWRK_PENDING.DropDownItems.Add(repname, Nothing, AddressOf WXTRA_REPORTS_CLICK)
                                        returnValue.Tag = rptmenuitem.Tag.ToString + ";" + shortfilename + ";" + fl.Name.Replace(".repx", "")
                                        returnValue.ToolTipText = "Created on " + fl.CreationTime.ToString("dd/MM/yyyy")
                                        returnValue.Visible = True
                                        AddHandler returnValue.MouseDown, AddressOf DeleteReportItems
                                    Next
                                    If hdrPath.GetFiles("*.repx").Length > 0 Then
                                        TSMI_WXTRA_HANDWRK_PENDING.DropDownItems.Add("-")
                                    End If
                                    shortfilename = i.GetShortPathName(strPath, APIImplements.DirectoryPathLength._max_path)


                                    returnValue = TSMI_WXTRA_HANDWRK_PENDING.DropDownItems.Add("&New Report", Nothing, AddressOf WXTRA_REPORTS_CLICK)
                                    returnValue.Tag = rptmenuitem.Tag.ToString + ";" + shortfilename + ";"
                                    returnValue.ToolTipText = "Built-in Handwork Pending List"

                                    returnValue = TSMI_WXTRA_HANDWRK_PENDING.DropDownItems.Add("")
                                    returnValue.Tag = rptmenuitem.Tag.ToString + ";" + ";" + ""
                                    returnValue.Visible = False

                                Else
                                    Directory.CreateDirectory(strPath)
                                End If
                            ' Reads Reports\CHALNREP into TSMI_WXTRA_CHALN_REPO, wired like the
                            ' stkdetail case.
                            Case -60
                                strPath = My.Application.Info.DirectoryPath & "\Reports\CHALNREP"
                                If Directory.Exists(strPath) Then
                                    hdrPath = New System.IO.DirectoryInfo(strPath)

                                    For Each fl As System.IO.FileInfo In hdrPath.GetFiles("*.repx")
                                        repname = StrConv(fl.Name.Replace(".repx", "").Replace("-", " ").Replace("_", " "), VbStrConv.ProperCase)
                                        shortfilename = i.GetShortPathName(fl.DirectoryName, APIImplements.DirectoryPathLength._max_path)
                                        returnValue = TSMI_WXTRA_CHALN_REPO.DropDownItems.Add(repname, Nothing, AddressOf WXTRA_REPORTS_CLICK)
                                        returnValue.Tag = rptmenuitem.Tag.ToString + ";" + shortfilename + ";" + fl.Name.Replace(".repx", "")
                                        returnValue.ToolTipText = "Created on " + fl.CreationTime.ToString("dd/MM/yyyy")
                                        returnValue.Visible = True
                                        AddHandler returnValue.MouseDown, AddressOf DeleteReportItems
                                    Next
                                    If hdrPath.GetFiles("*.repx").Length > 0 Then
                                        TSMI_WXTRA_CHALN_REPO.DropDownItems.Add("-")
                                    End If
                                    shortfilename = i.GetShortPathName(strPath, APIImplements.DirectoryPathLength._max_path)


                                    returnValue = TSMI_WXTRA_CHALN_REPO.DropDownItems.Add("&New Report", Nothing, AddressOf WXTRA_REPORTS_CLICK)
                                    returnValue.Tag = rptmenuitem.Tag.ToString + ";" + shortfilename + ";"
                                    returnValue.ToolTipText = "Built-in Challan Report"

                                    returnValue = TSMI_WXTRA_CHALN_REPO.DropDownItems.Add("")
                                    returnValue.Tag = rptmenuitem.Tag.ToString + ";" + ";" + ""
                                    returnValue.Visible = False


                                Else
                                    Directory.CreateDirectory(strPath)
                                End If

                            ' Reads Reports\TODAYSBAL into TSMI_WXTRA_TODYSBAL, wired like the
                            ' stkdetail case.
                            Case -23
                                strPath = My.Application.Info.DirectoryPath & "\Reports\TODAYSBAL"
                                If Directory.Exists(strPath) Then
                                    hdrPath = New System.IO.DirectoryInfo(strPath)

                                    For Each fl As System.IO.FileInfo In hdrPath.GetFiles("*.repx")
                                        repname = StrConv(fl.Name.Replace(".repx", "").Replace("-", " ").Replace("_", " "), VbStrConv.ProperCase)
                                        shortfilename = i.GetShortPathName(fl.DirectoryName, APIImplements.DirectoryPathLength._max_path)
                                        returnValue = TSMI_WXTRA_TODYSBAL.DropDownItems.Add(repname, Nothing, AddressOf WXTRA_REPORTS_CLICK)
                                        returnValue.Tag = rptmenuitem.Tag.ToString + ";" + shortfilename + ";" + fl.Name.Replace(".repx", "")
                                        returnValue.ToolTipText = "Created on " + fl.CreationTime.ToString("dd/MM/yyyy")
                                        returnValue.Visible = True
                                        AddHandler returnValue.MouseDown, AddressOf DeleteReportItems
                                    Next
                                    If hdrPath.GetFiles("*.repx").Length > 0 Then
                                        TSMI_WXTRA_TODYSBAL.DropDownItems.Add("-")
                                    End If
                                    shortfilename = i.GetShortPathName(strPath, APIImplements.DirectoryPathLength._max_path)


                                    returnValue = TSMI_WXTRA_TODYSBAL.DropDownItems.Add("&New Report", Nothing, AddressOf WXTRA_REPORTS_CLICK)
                                    returnValue.Tag = rptmenuitem.Tag.ToString + ";" + shortfilename + ";"
                                    returnValue.ToolTipText = "Built-in Todays' Balance Report"

                                    returnValue = TSMI_WXTRA_TODYSBAL.DropDownItems.Add("")
                                    returnValue.Tag = rptmenuitem.Tag.ToString + ";" + ";" + ""
                                    returnValue.Visible = False

                                Else
                                    Directory.CreateDirectory(strPath)
                                End If


                            ' Reads Reports\CARTON into TSMI_WXTRA_CARTON, wired like the
                            ' stkdetail case.
                            Case -24
                                strPath = My.Application.Info.DirectoryPath & "\Reports\CARTON"
                                If Directory.Exists(strPath) Then
                                    hdrPath = New System.IO.DirectoryInfo(strPath)

                                    For Each fl As System.IO.FileInfo In hdrPath.GetFiles("*.repx")
                                        repname = StrConv(fl.Name.Replace(".repx", "").Replace("-", " ").Replace("_", " "), VbStrConv.ProperCase)
                                        shortfilename = i.GetShortPathName(fl.DirectoryName, APIImplements.DirectoryPathLength._max_path)
                                        returnValue = TSMI_WXTRA_CARTON.DropDownItems.Add(repname, Nothing, AddressOf WXTRA_REPORTS_CLICK)
                                        returnValue.Tag = rptmenuitem.Tag.ToString + ";" + shortfilename + ";" + fl.Name.Replace(".repx", "")
                                        returnValue.ToolTipText = "Created on " + fl.CreationTime.ToString("dd/MM/yyyy")
                                        returnValue.Visible = True
                                        AddHandler returnValue.MouseDown, AddressOf DeleteReportItems
                                    Next
                                    If hdrPath.GetFiles("*.repx").Length > 0 Then
                                        TSMI_WXTRA_CARTON.DropDownItems.Add("-")
                                    End If
                                    shortfilename = i.GetShortPathName(strPath, APIImplements.DirectoryPathLength._max_path)


                                    returnValue = TSMI_WXTRA_CARTON.DropDownItems.Add("&New Report", Nothing, AddressOf WXTRA_REPORTS_CLICK)
                                    returnValue.Tag = rptmenuitem.Tag.ToString + ";" + shortfilename + ";"
                                    returnValue.ToolTipText = "Built-in Carton Report"

                                    returnValue = TSMI_WXTRA_CARTON.DropDownItems.Add("")
                                    returnValue.Tag = rptmenuitem.Tag.ToString + ";" + ";" + ""
                                    returnValue.Visible = False

                                Else
                                    Directory.CreateDirectory(strPath)
                                End If

                            ' No folder is read for this tag, so its submenu stays empty after
                            ' the Clear above.
                            Case -33

                            ' Reads Reports\PARTYITMSTOCK into TSMI_WXTRA_STK_PARTYITM, wired like
                            ' the stkdetail case.
                            Case -34
                                strPath = My.Application.Info.DirectoryPath & "\Reports\PARTYITMSTOCK"
                                If Directory.Exists(strPath) Then
                                    hdrPath = New System.IO.DirectoryInfo(strPath)

                                    For Each fl As System.IO.FileInfo In hdrPath.GetFiles("*.repx")
                                        repname = StrConv(fl.Name.Replace(".repx", "").Replace("-", " ").Replace("_", " "), VbStrConv.ProperCase)
                                        shortfilename = i.GetShortPathName(fl.DirectoryName, APIImplements.DirectoryPathLength._max_path)
                                        returnValue = TSMI_WXTRA_STK_PARTYITM.DropDownItems.Add(repname, Nothing, AddressOf WXTRA_REPORTS_CLICK)
                                        returnValue.Tag = rptmenuitem.Tag.ToString + ";" + shortfilename + ";" + fl.Name.Replace(".repx", "")
                                        returnValue.ToolTipText = "Created on " + fl.CreationTime.ToString("dd/MM/yyyy")
                                        returnValue.Visible = True
                                        AddHandler returnValue.MouseDown, AddressOf DeleteReportItems
                                    Next
                                    If hdrPath.GetFiles("*.repx").Length > 0 Then
                                        TSMI_WXTRA_STK_PARTYITM.DropDownItems.Add("-")
                                    End If
                                    shortfilename = i.GetShortPathName(strPath, APIImplements.DirectoryPathLength._max_path)


                                    returnValue = TSMI_WXTRA_STK_PARTYITM.DropDownItems.Add("&New Report", Nothing, AddressOf WXTRA_REPORTS_CLICK)
                                    returnValue.Tag = rptmenuitem.Tag.ToString + ";" + shortfilename + ";"
                                    returnValue.ToolTipText = "Built-in Party Item Stock Report"

                                    returnValue = TSMI_WXTRA_STK_PARTYITM.DropDownItems.Add("")
                                    returnValue.Tag = rptmenuitem.Tag.ToString + ";" + ";" + ""
                                    returnValue.Visible = False

                                Else
                                    Directory.CreateDirectory(strPath)
                                End If

                            ' Tags -9898 and -9899 are handled like the others. Only the
                            ' folder, the target submenu and the tooltip differ.
                            Case -9898
                                ' Reads Reports\PURCHASEORDERSTOCK into
                                ' TSMI_WXTRA_PURCH_ORDER_STK. Report entries get MouseDown, and
                                ' New Report uses the Add overload.
                                strPath = My.Application.Info.DirectoryPath & "\Reports\PURCHASEORDERSTOCK"
                                If Directory.Exists(strPath) Then
                                    hdrPath = New System.IO.DirectoryInfo(strPath)

                                    For Each fl As System.IO.FileInfo In hdrPath.GetFiles("*.repx")
                                        repname = StrConv(fl.Name.Replace(".repx", "").Replace("-", " ").Replace("_", " "), VbStrConv.ProperCase)
                                        shortfilename = i.GetShortPathName(fl.DirectoryName, APIImplements.DirectoryPathLength._max_path)
                                        returnValue = TSMI_WXTRA_PURCH_ORDER_STK.DropDownItems.Add(repname, Nothing, AddressOf WXTRA_REPORTS_CLICK)
                                        returnValue.Tag = rptmenuitem.Tag.ToString + ";" + shortfilename + ";" + fl.Name.Replace(".repx", "")
                                        returnValue.ToolTipText = "Created on " + fl.CreationTime.ToString("dd/MM/yyyy")
                                        returnValue.Visible = True
                                        AddHandler returnValue.MouseDown, AddressOf DeleteReportItems
                                    Next
                                    If hdrPath.GetFiles("*.repx").Length > 0 Then
                                        TSMI_WXTRA_PURCH_ORDER_STK.DropDownItems.Add("-")
                                    End If
                                    shortfilename = i.GetShortPathName(strPath, APIImplements.DirectoryPathLength._max_path)

                                    returnValue = TSMI_WXTRA_PURCH_ORDER_STK.DropDownItems.Add("&New Report", Nothing, AddressOf WXTRA_REPORTS_CLICK)
                                    returnValue.Tag = rptmenuitem.Tag.ToString + ";" + shortfilename + ";"
                                    returnValue.ToolTipText = "Built-in Purchase Order Stock Report"

                                    returnValue = TSMI_WXTRA_PURCH_ORDER_STK.DropDownItems.Add("")
                                    ' Gives "-9898;;". The tag keeps the category's own text from
                                    ' Tag.ToString, not the Double that Val produced.
                                    returnValue.Tag = rptmenuitem.Tag.ToString + ";" + ";" + ""
                                    returnValue.Visible = False

                                Else
                                    Directory.CreateDirectory(strPath)
                                End If
                            ' Reads Reports\SALESORDERSTOCK into TSMI_WXTRA_SALES_ORDER_STK, wired
                            ' like the purchase order case.
                            Case -9899
                                strPath = My.Application.Info.DirectoryPath & "\Reports\SALESORDERSTOCK"
                                If Directory.Exists(strPath) Then
                                    hdrPath = New System.IO.DirectoryInfo(strPath)

                                    For Each fl As System.IO.FileInfo In hdrPath.GetFiles("*.repx")
                                        repname = StrConv(fl.Name.Replace(".repx", "").Replace("-", " ").Replace("_", " "), VbStrConv.ProperCase)
                                        shortfilename = i.GetShortPathName(fl.DirectoryName, APIImplements.DirectoryPathLength._max_path)
                                        returnValue = TSMI_WXTRA_SALES_ORDER_STK.DropDownItems.Add(repname, Nothing, AddressOf WXTRA_REPORTS_CLICK)
                                        returnValue.Tag = rptmenuitem.Tag.ToString + ";" + shortfilename + ";" + fl.Name.Replace(".repx", "")
                                        returnValue.ToolTipText = "Created on " + fl.CreationTime.ToString("dd/MM/yyyy")
                                        returnValue.Visible = True
                                        AddHandler returnValue.MouseDown, AddressOf DeleteReportItems
                                    Next
                                    If hdrPath.GetFiles("*.repx").Length > 0 Then
                                        TSMI_WXTRA_SALES_ORDER_STK.DropDownItems.Add("-")
                                    End If
                                    shortfilename = i.GetShortPathName(strPath, APIImplements.DirectoryPathLength._max_path)


                                    returnValue = TSMI_WXTRA_SALES_ORDER_STK.DropDownItems.Add("&New Report", Nothing, AddressOf WXTRA_REPORTS_CLICK)
                                    returnValue.Tag = rptmenuitem.Tag.ToString + ";" + shortfilename + ";"
                                    returnValue.ToolTipText = "Built-in Sales Order Stock Report"

                                    returnValue = TSMI_WXTRA_SALES_ORDER_STK.DropDownItems.Add("")
                                    ' Gives "-9899;;" and, like the hidden entries in most cases,
                                    ' receives no handler.
                                    returnValue.Tag = rptmenuitem.Tag.ToString + ";" + ";" + ""
                                    returnValue.Visible = False

                                Else
                                    ' After creating the folder the Select Case ends, and the loop
                                    ' moves on to the next category with this submenu left empty
                                    ' by the Clear.
                                    Directory.CreateDirectory(strPath)
                                End If

                        End Select


                    End If
                End If

            Next
        Catch ex As Exception
            ' Any failure, such as a folder that cannot be read or created or a failing
            ' short-path lookup, ends the whole loop. Categories after the failing one keep
            ' whatever state they had, and only the message is reported.
            Exceptions(ex.Message, "AddSubMenus")
        Finally
            ' Only drops the local reference; no method is called on the object.
            i = Nothing
            ' AndAlso stops before Owner is read when returnValue is Nothing. An item that
            ' DropDownItems.Add placed in a menu has an Owner and is left alone, so only a created
            ' item that belongs to no menu is disposed here.
            If Not IsNothing(returnValue) AndAlso IsNothing(returnValue.Owner) Then
                returnValue.Dispose()
            End If

            ' Cleared together with hdrPath. Nothing after this point reads either variable.
            returnValue = Nothing
            hdrPath = Nothing
            ' Finally runs even after an exception in the loop, so the agency and other menus
            ' are still built. An exception thrown from these calls is not caught here. Under
            ' Option Compare Text the "AGE" test matches any casing.
            If Mid(gblCompanyNature, 1, 3).ToUpper = "AGE" Then
                ' The three agency builders run only here and in this order. If one throws, the
                ' rest of them and the four general builders below are skipped, and the exception
                ' leaves this method.
                AddWinXtraAgencySubMenus()
                AddWinXtraAgencyRGMenus()
                AddAgencyPurchaseOrderReportSubMenus()
            End If
            ' These run on every call, after the report category menus, whether or not the
            ' loop above failed.
            AddWinXtraInventoriesSubMenus()
            ' These builders run in a fixed order after any agency menus. A throw from one skips
            ' those after it, since nothing in the Finally catches it.
            AddWinXtraVATMenus()
            AddWinXtraMasterReports()
            ' The last builder called. When it returns, the method ends.
            AddGSTRMenus()
        End Try
    End Sub


End Class
