' Builds and handles the main MDI form's report menus. Each report menu item carries a Tag string
' of the form code;path;name. The click handlers split it on semicolons, use the numeric first
' part to pick a report class, and pass all three parts to that class's xShow along with the
' global company and user values. AddWinXtraMasterReports scans the Reports\DESIGNMASTER and
' Reports\ITEMMASTER folders under the application directory for .repx files and adds one menu
' item per file, plus a New Report item, all wired to WXTRA_MASTER_REPORT_CLICK with tags in that
' same three-part format. Option Compare Text makes the = string comparisons in this file
' case-insensitive.
Option Compare Text

Imports System.IO

Imports GARRETRA.Printing

Imports DevExpress.XtraEditors

Partial Public Class MDI_frm_Main
    Inherits System.Windows.Forms.Form

#Region "(WinXtra) Click Events "


    ''' <summary>
    ''' Shared click handler for report menu items: it checks the user's ReportAccess privilege,
    ''' then picks a report from the Tag's numeric code and opens it with the three Tag parts. Codes
    ''' that match no Case do nothing.
    ''' </summary>
    Private Sub WXTRA_REPORTS_CLICK(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim strRptCntrl As String() = Nothing
            ' The privileges object is disposed by Using as soon as the check and the report
            ' launch are done, including when an exception is thrown.
            Using ooUserPrevlg As New GARRETRA.Users.Privileges
                ' Only a True result opens a report; any other result falls through to the
                ' permission message and no report is created.
                If ooUserPrevlg.GetStandardPrivilege(gblUserID, GARRETRA.Users.Privileges.StdPrivilegesTypeEnum.ReportAccess, mysql_conn) = True Then

                    ' The wait cursor is set only on the permitted path, but the Finally block
                    ' resets it on every path.
                    Cursor = Cursors.WaitCursor
                    ' Tag must hold at least three semicolon-separated parts, because every Case
                    ' indexes (1) and (2). A shorter Tag raises IndexOutOfRangeException, which
                    ' the Catch below reports.
                    strRptCntrl = CType(sender.Tag.ToString(), String).Split(";")
                    ' Val reads the leading number of the first part. For example, Tag
                    ' "-3;D:\RPT;Ledger" splits into "-3", "D:\RPT" and "Ledger", Val gives -3,
                    ' and the ledger transaction report opens. A non-numeric first part gives 0,
                    ' which matches no Case.
                    Select Case Val(strRptCntrl(0))
                        Case Is = -1
                            Dim xrpt_Register As New xtraRegister(service_fetch.GetConnectedDatabaseName)
                            xrpt_Register.xShow(Me, gblCompanyID, strRptCntrl(0), strRptCntrl(1), strRptCntrl(2), gblUserID)
                        Case Is = -2
                            Dim xrpt_Register As New xtraPaymntReg(service_fetch.GetConnectedDatabaseName)
                            xrpt_Register.xShow(Me, gblCompanyID, strRptCntrl(0), strRptCntrl(1), strRptCntrl(2), gblUserID)
                        Case Is = -3
                            Dim xrpt_Ledger As New xtraLdgrTrans(service_fetch.GetConnectedDatabaseName)
                            xrpt_Ledger.xShow(Me, gblCompanyID, strRptCntrl(0), strRptCntrl(1), strRptCntrl(2), gblUserID)
                        Case Is = -4
                            Dim xrpt_TDSRegr As New xtraTDSRegister(service_fetch.GetConnectedDatabaseName)
                            ' Argument order differs between report classes: some take the user ID
                            ' before the Tag parts and some after. This one also needs
                            ' gblCompanyNature at the end, so copy a neighbouring Case with care.
                            xrpt_TDSRegr.xShow(Me, gblCompanyID, gblUserID, strRptCntrl(0), strRptCntrl(1), strRptCntrl(2), gblCompanyNature)
                        Case Is = -599
                            Dim xrpt_JournlRegr As New xtraJournalRegister(service_fetch.GetConnectedDatabaseName)
                            xrpt_JournlRegr.xShow(Me, gblCompanyID, gblUserID, strRptCntrl(0), strRptCntrl(1), strRptCntrl(2))
                        Case Is = -5
                            Dim xrpt_TakaReg As New xtraTakaReg(service_fetch.GetConnectedDatabaseName)
                            xrpt_TakaReg.xShow(Me, gblCompanyID, strRptCntrl(0), strRptCntrl(1), strRptCntrl(2), gblUserID)
                        Case Is = -6
                            Dim xrpt_PartyPendlst As New xtraPartyPendlst(service_fetch.GetConnectedDatabaseName)
                            ' The party pending list takes three extra trailing arguments:
                            ' gblCompanyNature, a False flag and the current accounting year.
                            xrpt_PartyPendlst.xShow(Me, gblCompanyID, strRptCntrl(0), strRptCntrl(1), strRptCntrl(2), gblUserID, gblCompanyNature, False, gblACYear)
                        Case Is = -7
                            Dim xrpt_PaymentDetail As New xtraPaymentDetail(service_fetch.GetConnectedDatabaseName)
                            xrpt_PaymentDetail.xShow(Me, gblCompanyID, gblUserID, strRptCntrl(0), strRptCntrl(1), strRptCntrl(2))
                        Case Is = -12
                            Dim xrpt_ProStockDetail As New xtraProStockDetail(service_fetch.GetConnectedDatabaseName)
                            xrpt_ProStockDetail.xShow(Me, gblCompanyID, strRptCntrl(0), strRptCntrl(1), strRptCntrl(2), gblUserID)
                        Case Is = -13
                            Dim xrpt_DesignLotStock As New xtraDesgLotStock(service_fetch.GetConnectedDatabaseName)
                            xrpt_DesignLotStock.xShow(Me, gblCompanyID, gblUserID, strRptCntrl(0), strRptCntrl(1), strRptCntrl(2))
                        Case Is = -14
                            Dim xrpt_ProLedger As New xtraProLedger(service_fetch.GetConnectedDatabaseName)
                            xrpt_ProLedger.xShow(Me, gblCompanyID, strRptCntrl(0), strRptCntrl(1), strRptCntrl(2), gblUserID)
                        Case Is = -15
                            ' This report receives gblCompanyNature in its constructor rather than
                            ' in xShow, unlike -18, which passes it to xShow.
                            Dim xrpt_Inv As New xtraProRegbills(service_fetch.GetConnectedDatabaseName, gblCompanyNature)
                            xrpt_Inv.xShow(Me, gblCompanyID, strRptCntrl(0), strRptCntrl(1), strRptCntrl(2), gblUserID)
                        Case Is = -16
                            Dim xrpt_Inv As New xtraProRegchaln(service_fetch.GetConnectedDatabaseName)
                            xrpt_Inv.xShow(Me, gblCompanyID, strRptCntrl(0), strRptCntrl(1), strRptCntrl(2), gblUserID)
                        Case Is = -17
                            Dim xrpt_Stock As New xtraProStock(service_fetch.GetConnectedDatabaseName)
                            xrpt_Stock.xShow(Me, gblCompanyID, strRptCntrl(0), strRptCntrl(1), strRptCntrl(2), gblUserID)
                        Case Is = -18
                            Dim xrpt_Inv As New xtraInvoiceReg(service_fetch.GetConnectedDatabaseName)
                            xrpt_Inv.xShow(Me, gblCompanyID, strRptCntrl(0), strRptCntrl(1), strRptCntrl(2), gblUserID, gblCompanyNature)
                        Case Is = -19
                            Dim xrpt_Stock As New xtraMenuStock(service_fetch.GetConnectedDatabaseName)
                            xrpt_Stock.xShow(Me, gblCompanyID, gblUserID, strRptCntrl(0), strRptCntrl(1), strRptCntrl(2))
                        Case Is = -20
                            Dim xrpt_chala As New xtratrnanlysis(service_fetch.GetConnectedDatabaseName)
                            xrpt_chala.xShow(Me, gblCompanyID, strRptCntrl(0), strRptCntrl(1), strRptCntrl(2), gblUserID)
                        Case Is = -21
                            Dim xrpt_Stock As New xtraDataInspection(service_fetch.GetConnectedDatabaseName)
                            xrpt_Stock.xShow(Me, gblCompanyID, gblUserID, strRptCntrl(0), strRptCntrl(1), strRptCntrl(2))
                            'AGENCY  REPORT
                        Case Is = -1000
                            ' The Agency namespace is written out in full for this ledger. It is
                            ' called with the accounting year plus a 0 and three empty strings
                            ' after the user ID.
                            Dim xrptAGLdgr As New GARRETRA.Agency.xtraLedger(service_fetch.GetConnectedDatabaseName)
                            xrptAGLdgr.xShow(Me, gblCompanyID, strRptCntrl(0), strRptCntrl(1), strRptCntrl(2), gblUserID, gblACYear, 0, "", "", "")
                        Case Is = -1001
                            Dim xrptAGComnPayList As New xtraAGPaymentList(service_fetch.GetConnectedDatabaseName)
                            xrptAGComnPayList.xShow(Me, gblCompanyID, gblUserID, strRptCntrl(0), strRptCntrl(1), strRptCntrl(2))
                        Case Is = -1002
                            Dim xrptAGComnLst As New xtraAGCommList(service_fetch.GetConnectedDatabaseName)
                            xrptAGComnLst.xShow(Me, gblCompanyID, gblUserID, strRptCntrl(0), strRptCntrl(1), strRptCntrl(2))
                        Case Is = -1003
                            Dim xrpt_Dispatch As New xtraAGDispatchRep(service_fetch.GetConnectedDatabaseName)
                            xrpt_Dispatch.xShow(Me, gblCompanyID, gblUserID, strRptCntrl(0), strRptCntrl(1), strRptCntrl(2))
                        ' Case values do not need to be in order. Select Case tests each value, so
                        ' codes such as -50, -30 and -60 can sit among the agency codes without
                        ' changing which report opens.
                        Case Is = -50
                            Dim xrpt_InwOutPending As New xtraInwOutPending(service_fetch.GetConnectedDatabaseName)
                            xrpt_InwOutPending.xShow(Me, gblCompanyID, gblUserID, strRptCntrl(0), strRptCntrl(1), strRptCntrl(2))
                        Case Is = -30
                            Dim xrpt_InwOutPending As New xtraHandWorkPending(service_fetch.GetConnectedDatabaseName)
                            xrpt_InwOutPending.xShow(Me, gblCompanyID, gblUserID, strRptCntrl(0), strRptCntrl(1), strRptCntrl(2))
                        Case Is = -60
                            Dim xrpt_ChalnPending As New xtraChalnPending(service_fetch.GetConnectedDatabaseName)
                            xrpt_ChalnPending.xShow(Me, gblCompanyID, gblUserID, strRptCntrl(0), strRptCntrl(1), strRptCntrl(2))
                        Case Is = -1004
                            Dim xrpt_DDRLRRRpt As New xtraAGDDRLRRRep(service_fetch.GetConnectedDatabaseName)
                            xrpt_DDRLRRRpt.xShow(Me, gblCompanyID, gblUserID, strRptCntrl(0), strRptCntrl(1), strRptCntrl(2))
                        Case Is = -1005
                            ' The report opens only when the text typed into the prompt equals the
                            ' literal in the comparison. Under Option Compare Text that match
                            ' ignores case. Cancelling the prompt returns an empty string, so
                            ' nothing opens.
                            If InputBox("Enter Code :", My.Application.Info.Title) = "REPORT_ACCESS_CODE" Then
                                Dim xrpt_lr As New xtraAGTotalTrans(service_fetch.GetConnectedDatabaseName)
                                xrpt_lr.xShow(Me, gblCompanyID, gblUserID, strRptCntrl(0), strRptCntrl(1), strRptCntrl(2))
                            End If
                        Case Is = -1006
                            Dim xrpt_AGPostReg As New xtraAGPostReg(service_fetch.GetConnectedDatabaseName)
                            xrpt_AGPostReg.xShow(Me, gblCompanyID, gblUserID, strRptCntrl(0), strRptCntrl(1), strRptCntrl(2))
                        Case Is = -1007
                            Dim xrpt_AGRegr As New xtraAGRegister(service_fetch.GetConnectedDatabaseName)
                            xrpt_AGRegr.xShow(Me, gblCompanyID, gblUserID, strRptCntrl(0), strRptCntrl(1), strRptCntrl(2))
                        Case Is = -23
                            Dim xrpt_AGRegr As New xtraToDaysBalance(service_fetch.GetConnectedDatabaseName)
                            xrpt_AGRegr.xShow(Me, gblCompanyID, gblUserID, strRptCntrl(0), strRptCntrl(1), strRptCntrl(2))
                        Case Is = -1008
                            Dim xrpt_Dealing As New xtraAGDealing(service_fetch.GetConnectedDatabaseName)
                            xrpt_Dealing.xShow(Me, gblCompanyID, gblUserID, strRptCntrl(0), strRptCntrl(1), strRptCntrl(2))
                        Case Is = -24
                            Dim xrpt_Dispatch As New xtraCartonPending(service_fetch.GetConnectedDatabaseName)
                            xrpt_Dispatch.xShow(Me, gblCompanyID, gblUserID, strRptCntrl(0), strRptCntrl(1), strRptCntrl(2))
                        Case Is = -2222
                            Dim xrpt_Dispatch As New xtraYProdPending(service_fetch.GetConnectedDatabaseName)
                            xrpt_Dispatch.xShow(Me, gblCompanyID, gblUserID, strRptCntrl(0), strRptCntrl(1), strRptCntrl(2))
                        Case Is = -33
                        Case Is = -34
                            Dim xrptRETAIL As New xtraRetailPartyItemStock(service_fetch.GetConnectedDatabaseName)
                            xrptRETAIL.xShow(Me, gblCompanyID, gblUserID, strRptCntrl(0), strRptCntrl(1), strRptCntrl(2))
                        Case Is = -9898
                            Dim xrpt_Dispatch As New xtraPurchaseOrderStock(service_fetch.GetConnectedDatabaseName)
                            xrpt_Dispatch.xShow(Me, gblCompanyID, gblUserID, strRptCntrl(0), strRptCntrl(1), strRptCntrl(2))
                        Case Is = -9899
                            Dim xrpt_Dispatch As New xtraSalesOrderStock(service_fetch.GetConnectedDatabaseName)
                            xrpt_Dispatch.xShow(Me, gblCompanyID, gblUserID, strRptCntrl(0), strRptCntrl(1), strRptCntrl(2))
                        Case Is = -1009
                            Dim xrpt_Login As New xtraAGCheckList(service_fetch.GetConnectedDatabaseName)
                            xrpt_Login.xShow(Me, gblCompanyID, gblUserID, strRptCntrl(0), strRptCntrl(1), strRptCntrl(2))
                        Case Is = -1010
                            Dim xrpt_Login As New xtraAGOutStandingList(service_fetch.GetConnectedDatabaseName)
                            xrpt_Login.xShow(Me, gblCompanyID, gblUserID, strRptCntrl(0), strRptCntrl(1), strRptCntrl(2))
                    End Select
                Else
                    ' Shown when the privilege check fails; no report object is created.
                    XtraMessageBox.Show("You don't have any permission to access reports.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End If
            End Using
        Catch ex As Exception
            ' Every failure, including a short Tag or an error raised inside a report's xShow, is
            ' passed to Exceptions with the method name, so the click never throws to the menu.
            Exceptions(ex.Message, "WXTRA_REPORTS_CLICK")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Handler for VAT report menu items. It uses the same code;path;name Tag format as the general
    ''' handler but does no privilege lookup, and only code -6601 is mapped, to the VAT 201 form.
    ''' </summary>
    Private Sub WXTRA_VAT_REPORTS_CLICK(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Cursor = Cursors.WaitCursor
            ' As in the general handler, the Tag needs three semicolon-separated parts, or the
            ' index into (1) and (2) throws and is caught below.
            Dim strRptCntrl As String() = CType(sender.Tag.ToString(), String).Split(";")
            Select Case Val(strRptCntrl(0))
                Case Is = -6601
                    Dim xrptFORM201 As New xtraVAT201(service_fetch.GetConnectedDatabaseName)
                    xrptFORM201.xShow(Me, gblCompanyID, gblUserID, strRptCntrl(0), strRptCntrl(1), strRptCntrl(2), gblCompanyNature)
            End Select
        Catch ex As Exception
            Exceptions(ex.Message, "WXTRA_VAT_REPORTS_CLICK")
        Finally
            Cursor = Cursors.Default
        End Try

    End Sub

    Public Sub AddWinXtraMasterReports()
        Dim F_Info As DirectoryInfo
        Dim RptDirPath As String = ""
        Dim subMenuTitle As String = "", subMenuTag As String = ""

        Dim oAPI As New sysmanage.APIImplements
        Dim oTSMI As System.Windows.Forms.ToolStripMenuItem = Nothing

        Dim oTSI_NewRpt As ToolStripItem = Nothing

        Try
            For Each oTSI As ToolStripItem In TSMI_MST_DESIGN.DropDownItems
                ' Separator entries are skipped. Only entries whose Tag starts with a negative
                ' number are treated as report groups.
                If (Not oTSI.Text = "-") Then
                    If (Val(oTSI.Tag) < 0) Then
                        F_Info = Nothing
                        ' The entry's existing drop-down items are removed before the folder is
                        ' read again.
                        DirectCast(oTSI, ToolStripMenuItem).DropDownItems.Clear()
                        Select Case Val(oTSI.Tag)
                            Case Is = -100000
                                RptDirPath = My.Application.Info.DirectoryPath & "\Reports\DESIGNMASTER"
                                If (Directory.Exists(RptDirPath)) Then
                                    F_Info = New DirectoryInfo(RptDirPath)
                                    For Each foundFile As FileInfo In F_Info.GetFiles("*.repx")
                                        ' Builds the menu caption from the file name. For example,
                                        ' "sales-daily_summary.repx" loses ".repx", has "-" and
                                        ' "_" turned into spaces, and becomes "Sales Daily
                                        ' Summary" in proper case.
                                        subMenuTitle = StrConv(foundFile.Name.Replace(".repx", "").Replace("-", " ").Replace("_", " "), VbStrConv.ProperCase)
                                        ' The middle Tag part is the value oAPI.GetShortPathName
                                        ' returns for the file's folder, not for the file itself.
                                        ' The file is identified separately by the third part.
                                        subMenuTag = oAPI.GetShortPathName(foundFile.DirectoryName, sysmanage.APIImplements.DirectoryPathLength.MAX_PATH)
                                        oTSI_NewRpt = PRINT_MST.DropDownItems.Add(subMenuTitle, Nothing, AddressOf WXTRA_MASTER_REPORT_CLICK)
                                        ' A file name containing ";" would add extra Tag parts.
                                        ' The click handler would then see the name split across
                                        ' parts (2) and beyond.
                                        oTSI_NewRpt.Tag = oTSI.Tag.ToString() & ";" & subMenuTag & ";" & foundFile.Name.Replace(".repx", "")
                                        ' The tooltip shows the file's creation date as
                                        ' day/month/year.
                                        oTSI_NewRpt.ToolTipText = "Created on " & foundFile.CreationTime.ToString("dd/MM/yyyy")
                                        oTSI_NewRpt.Visible = True
                                    Next foundFile

                                    ' The folder is read again here. The separator is added only
                                    ' when at least one .repx file exists, so an empty folder
                                    ' shows just the New Report item.
                                    If (F_Info.GetFiles("*.repx").Length > 0) Then
                                        PRINT_MST.DropDownItems.Add("-")
                                    End If

                                    subMenuTag = oAPI.GetShortPathName(RptDirPath, sysmanage.APIImplements.DirectoryPathLength.MAX_PATH)
                                    ' Add(String) attaches no click handler, which is why one is
                                    ' added a few lines below.
                                    oTSI_NewRpt = PRINT_MST.DropDownItems.Add("&New Report")
                                    ' The empty third part marks this item as having no existing
                                    ' report file, unlike the per-file items above.
                                    oTSI_NewRpt.Tag = oTSI.Tag.ToString() & ";" & subMenuTag & ";" & ""
                                    oTSI_NewRpt.ToolTipText = "Built-in Design Master Report"
                                    Dim newRptIndx As Integer = F_Info.GetFiles("*.repx").Length + 1
                                    ' The item just added is the last one in the collection, so
                                    ' Count - 1 points at New Report. Adding anything between
                                    ' these lines would wire the handler to the wrong item.
                                    AddHandler DirectCast(PRINT_MST.DropDownItems(PRINT_MST.DropDownItems.Count - 1), ToolStripMenuItem).Click, AddressOf WXTRA_MASTER_REPORT_CLICK

                                    ' A hidden item with Tag "<code>;;" is appended. Its Tag still
                                    ' splits into three parts, the last two empty.
                                    oTSI_NewRpt = PRINT_MST.DropDownItems.Add("")
                                    oTSI_NewRpt.Tag = oTSI.Tag.ToString() & ";" & ";" & ""
                                    oTSI_NewRpt.Visible = False
                                Else
                                    ' When the folder does not exist it is created and no items
                                    ' are added for this entry on this call. A later call finds
                                    ' the folder.
                                    Directory.CreateDirectory(RptDirPath)
                                End If
                        End Select
                    End If
                End If
            Next

            ' Same steps as the design master loop, for the item master folder and submenu under
            ' code -100001.
            For Each oTSI As ToolStripItem In TSMI_MST_ITEM.DropDownItems
                If (Not oTSI.Text = "-") Then
                    If (Val(oTSI.Tag) < 0) Then
                        F_Info = Nothing
                        DirectCast(oTSI, ToolStripMenuItem).DropDownItems.Clear()
                        Select Case Val(oTSI.Tag)
                            Case Is = -100001
                                RptDirPath = My.Application.Info.DirectoryPath & "\Reports\ITEMMASTER"
                                If (Directory.Exists(RptDirPath)) Then
                                    F_Info = New DirectoryInfo(RptDirPath)
                                    For Each foundFile As FileInfo In F_Info.GetFiles("*.repx")
                                        ' Same caption rule as above: extension removed, "-" and
                                        ' "_" become spaces, then proper case.
                                        subMenuTitle = StrConv(foundFile.Name.Replace(".repx", "").Replace("-", " ").Replace("_", " "), VbStrConv.ProperCase)
                                        subMenuTag = oAPI.GetShortPathName(foundFile.DirectoryName, sysmanage.APIImplements.DirectoryPathLength.MAX_PATH)
                                        oTSI_NewRpt = PRINT_ITM_MST.DropDownItems.Add(subMenuTitle, Nothing, AddressOf WXTRA_MASTER_REPORT_CLICK)
                                        oTSI_NewRpt.Tag = oTSI.Tag.ToString() & ";" & subMenuTag & ";" & foundFile.Name.Replace(".repx", "")
                                        oTSI_NewRpt.ToolTipText = "Created on " & foundFile.CreationTime.ToString("dd/MM/yyyy")
                                        oTSI_NewRpt.Visible = True
                                    Next foundFile

                                    ' Reads the folder again so the separator appears only when
                                    ' item master report files exist.
                                    If (F_Info.GetFiles("*.repx").Length > 0) Then
                                        PRINT_ITM_MST.DropDownItems.Add("-")
                                    End If

                                    subMenuTag = oAPI.GetShortPathName(RptDirPath, sysmanage.APIImplements.DirectoryPathLength.MAX_PATH)
                                    oTSI_NewRpt = PRINT_ITM_MST.DropDownItems.Add("&New Report")
                                    oTSI_NewRpt.Tag = oTSI.Tag.ToString() & ";" & subMenuTag & ";" & ""
                                    oTSI_NewRpt.ToolTipText = "Built-in Item Master Report"
                                    Dim newRptIndx As Integer = F_Info.GetFiles("*.repx").Length + 1
                                    ' Relies on New Report being the last item, exactly as in the
                                    ' design master block.
                                    AddHandler DirectCast(PRINT_ITM_MST.DropDownItems(PRINT_ITM_MST.DropDownItems.Count - 1), ToolStripMenuItem).Click, AddressOf WXTRA_MASTER_REPORT_CLICK
                                    oTSI_NewRpt = PRINT_ITM_MST.DropDownItems.Add("")
                                    oTSI_NewRpt.Tag = oTSI.Tag.ToString() & ";" & ";" & ""
                                    oTSI_NewRpt.Visible = False

                                Else
                                    ' Creates the missing item master folder; the submenu stays
                                    ' without entries until the next rebuild.
                                    Directory.CreateDirectory(RptDirPath)
                                End If
                        End Select
                    End If
                End If
            Next

        Catch ex As Exception
            ' An error in either loop stops the rebuild at that point. Items already added stay in
            ' the menus, and the error is passed to Exceptions.
            Exceptions(ex.Message, "AddWinXtraMasterReports")
        Finally
            oAPI = Nothing
            ' The last item built is disposed only if it belongs to no tool strip. Items already
            ' placed in a menu are left alone.
            If (Not IsNothing(oTSI_NewRpt)) AndAlso IsNothing(oTSI_NewRpt.Owner) Then oTSI_NewRpt.Dispose()
            oTSI_NewRpt = Nothing
            F_Info = Nothing
            If (Not IsNothing(oTSMI)) Then oTSMI.Dispose()
        End Try
    End Sub

#End Region


End Class
