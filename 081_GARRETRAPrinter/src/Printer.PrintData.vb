' Builds the report that the print model in _PRINTMODEL selects and hands it to PrintReport for
' preview or printing. PrintData branches on that field. Most branches fetch rows with a class
' method, or take them from the shared _ReportParamDataTable or _ReportParamDataSet, and stop with
' an information box when there are no rows. Otherwise they wrap the rows in a named DataSet, save
' that set with its schema as an XML file under _REPX_FILE_PATH, bind it to a new report object
' and print. Most branches pass the rows through GetFinalReportData first; a few bind the raw
' table, and three build bands in code when _REPX_FILE is blank. The result is PrintReport's
' Boolean, or False when nothing reached it.
Imports DevExpress.XtraReports.UI
Imports GARRETRA.Common.Enumerations
Imports GARRETRA.Common.GlobalVariables
Partial Public Class Printer

    ''' <summary>
    ''' PrintData only chooses the report and its rows; parant, PrintMethods, GARRETRAPreview,
    ''' ShowPrintDialog and Copies go to PrintReport unchanged, and Copies is 1 when the caller
    ''' leaves it out. No Try/Finally wraps the body. An exception from a fetch, from
    ''' GetFinalReportData, from WriteXml or from PrintReport therefore leaves the wait cursor set
    ''' and skips the disposals at the end.
    ''' </summary>
    Private Function PrintData(ByVal parant As Form, ByVal PrintMethods As PrintMethod,
        ByVal GARRETRAPreview As GARRETRAPreviewCtrl, ByVal ShowPrintDialog As Boolean, Optional ByVal Copies As Integer = 1) As Boolean
        ' This stays False on every path that never reaches PrintReport: no rows, a value of
        ' _PRINTMODEL that no Case matches, and the Case labels with no body (GST2BRECONPRINT and
        ' REP_GST_INVOICE_PRINT).
        Dim PrintComplete As Boolean = False
        ' Each printing branch either creates its own named set or, in the TRADINGAC,
        ' PROLOSSAC/PROFITLOSAC and BALANCE_SHEET branches, points this variable at the shared
        ' _ReportParamDataSet.
        Dim _ReportDataSet As DataSet = Nothing
        ' This starts as an empty table, so the Dispose at the end always has an object even when
        ' no branch replaces it. Every branch that fetches rows or reads _ReportParamDataTable
        ' overwrites this reference. The three branches that print _ReportParamDataSet leave it as
        ' this empty table.
        Dim _ReportDataTable As New DataTable
        ' Only the REP_GSTR3B_REPORT branch reassigns this, to _ReportParamDataTable2. Everywhere
        ' else it remains the empty table made here and is disposed at the end.
        Dim _REPTABLE2 As New DataTable

        ' The wait cursor is set before the selected branch runs its fetch and its print on this
        ' thread, and is put back to Cursors.Default only after the disposals at the end.
        Cursor.Current = Cursors.WaitCursor
        ' Select Case runs exactly one branch, the first whose label matches, with no
        ' fall-through. An empty Case body does nothing rather than running the next branch. Some
        ' labels are sBillTabID members; these are matched against _PRINTMODEL by numeric value,
        ' so a PRINTMODEL member with the same value takes that branch instead.
        Select Case _PRINTMODEL

            ' This is one of the branches that adds the fetched table itself rather than
            ' GetFinalReportData's result, so the XML file and the report see
            ' GetAgencyB2BVoucher's columns unchanged. DataSet.Tables.Add throws if that table
            ' already belongs to another DataSet.
            Case PRINTMODEL.GST2BRECONLIST
                Dim _xtraB2BGST As New repAGVHB2B
                ' The DataSet name becomes the root element of the XML file written below.
                _ReportDataSet = New DataSet("AGVHB2B")
                _ReportDataTable = GetAgencyB2BVoucher()
                ' With zero rows the branch ends with the information box, PrintComplete stays
                ' False and the report object created above is simply dropped. For example, if
                ' GetAgencyB2BVoucher returns 0 rows, no XML is written, so an AGVHB2B.xml left by
                ' an earlier print is not overwritten.
                If _ReportDataTable.Rows.Count > 0 Then
                    _ReportDataSet.Tables.Add(_ReportDataTable)
                    ' WriteSchema stores the table definitions in the same file as the rows, so
                    ' the file can be read back with its column types. WriteXml replaces any
                    ' existing file of that name. Because the file is written before binding and
                    ' printing, it exists even when printing later fails or is cancelled.
                    _ReportDataSet.WriteXml(_REPX_FILE_PATH & "\AGVHB2B.xml", XmlWriteMode.WriteSchema)
                    ' The report is given the whole set, and only after the file has been written.
                    _xtraB2BGST.DataSource = _ReportDataSet
                    PrintComplete = PrintReport(parant, _xtraB2BGST, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)
                Else
                    ' The caption comes from My.Application.Info.Title. Every no-data branch in
                    ' this method uses the same text, buttons and icon.
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If

            ' This label has no statements. The model is matched, but nothing is fetched, shown or
            ' printed, and PrintData returns False.
            Case PRINTMODEL.GST2BRECONPRINT
            ' From this branch on, most branches pass the fetched rows and the set's name to
            ' GetFinalReportData and add its result. The XML file and the report therefore hold
            ' that method's output rather than the table as fetched.
            Case PRINTMODEL.COMMISSION_LIST
                Dim _xtraAgCommlist As New repAGCOMMLIST
                _ReportDataSet = New DataSet("AGCOMLIST")
                _ReportDataTable = GetAGCommissionList()
                If _ReportDataTable.Rows.Count > 0 Then
                    ' The emptiness test runs on the fetched table, before GetFinalReportData. If
                    ' the fetch has rows, the branch goes on to write and print whatever
                    ' GetFinalReportData returns for them.
                    _ReportDataSet.Tables.Add(GetFinalReportData(_ReportDataTable, "AGCOMLIST"))
                    _ReportDataSet.WriteXml(_REPX_FILE_PATH & "\AGCOMLIST.xml", XmlWriteMode.WriteSchema)
                    _xtraAgCommlist.DataSource = _ReportDataSet
                    PrintComplete = PrintReport(parant, _xtraAgCommlist, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            Case PRINTMODEL.INWARD_OUTWARD_LIST
                Dim _xtrInwOutList As New repINWOUTPEND
                ' ShowPrintMarginsWarning = False stops XtraReports from prompting the user when
                ' controls lie outside the printable margins. Only this report switches the prompt
                ' off in this method.
                _xtrInwOutList.ShowPrintMarginsWarning = False
                _ReportDataSet = New DataSet("INWOUTLIST")
                _ReportDataTable = GetInwardOutwardPending()
                If _ReportDataTable.Rows.Count > 0 Then
                    _ReportDataSet.Tables.Add(GetFinalReportData(_ReportDataTable, "INWOUTLIST"))
                    _ReportDataSet.WriteXml(_REPX_FILE_PATH & "\INWOUTLIST.xml", XmlWriteMode.WriteSchema)
                    _xtrInwOutList.DataSource = _ReportDataSet
                    PrintComplete = PrintReport(parant, _xtrInwOutList, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            ' As in most branches, one string names the set, is passed to GetFinalReportData and
            ' names the XML file. CONF_LEDGER_REPT, JOB_WORK_PENDING, REP_GSTR3B_REPORT and
            ' AG_PEND_LIST are branches where the file name differs from the set name.
            Case PRINTMODEL.AGENCYDISPATCH
                Dim _xtraAgDispatch As New repAGDISPATCHREP
                _ReportDataSet = New DataSet("AG_DISP")
                _ReportDataTable = GetAgencyDispatchReport()
                If _ReportDataTable.Rows.Count > 0 Then
                    _ReportDataSet.Tables.Add(GetFinalReportData(_ReportDataTable, "AG_DISP"))
                    _ReportDataSet.WriteXml(_REPX_FILE_PATH & "\AG_DISP.xml", XmlWriteMode.WriteSchema)
                    _xtraAgDispatch.DataSource = _ReportDataSet
                    PrintComplete = PrintReport(parant, _xtraAgDispatch, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            ' Two PRINTMODEL members share this branch, so both print repCHALLANREPO from the same
            ' GetChallanReport rows.
            Case PRINTMODEL.CHALAN_REPORT, PRINTMODEL.CHALLAN
                Dim _xtraChalanReport As New repCHALLANREPO
                _ReportDataSet = New DataSet("CHALNREP")
                _ReportDataTable = GetChallanReport()
                If _ReportDataTable.Rows.Count > 0 Then
                    _ReportDataSet.Tables.Add(GetFinalReportData(_ReportDataTable, "CHALNREP"))
                    _ReportDataSet.WriteXml(_REPX_FILE_PATH & "\CHALNREP.xml", XmlWriteMode.WriteSchema)
                    _xtraChalanReport.DataSource = _ReportDataSet
                    PrintComplete = PrintReport(parant, _xtraChalanReport, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            Case PRINTMODEL.DDRETURN
                Dim _xtraDDReturn As New repAGDDR
                _ReportDataSet = New DataSet("DDRREPO")
                _ReportDataTable = GetDDReturnReport()
                If _ReportDataTable.Rows.Count > 0 Then
                    _ReportDataSet.Tables.Add(GetFinalReportData(_ReportDataTable, "DDRREPO"))
                    _ReportDataSet.WriteXml(_REPX_FILE_PATH & "\DDRREPO.xml", XmlWriteMode.WriteSchema)
                    _xtraDDReturn.DataSource = _ReportDataSet
                    PrintComplete = PrintReport(parant, _xtraDDReturn, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            ' The AGDDLRETURN branch further down uses the same report class and the same
            ' GetAGPaymentList fetch as this one. It differs only in the set name given to
            ' GetFinalReportData and in the XML file, AGDDLRISSUE.xml instead of AGPAYLIST.xml.
            Case PRINTMODEL.AGPAYMENTLIST
                Dim _xtraAgpaylist As New repAGPaymentList
                _ReportDataSet = New DataSet("AGPAYLIST")
                _ReportDataTable = GetAGPaymentList()
                If _ReportDataTable.Rows.Count > 0 Then
                    _ReportDataSet.Tables.Add(GetFinalReportData(_ReportDataTable, "AGPAYLIST"))
                    _ReportDataSet.WriteXml(_REPX_FILE_PATH & "\AGPAYLIST.xml", XmlWriteMode.WriteSchema)
                    _xtraAgpaylist.DataSource = _ReportDataSet
                    PrintComplete = PrintReport(parant, _xtraAgpaylist, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            ' Both this branch and the NOTEPADREGIREPO/NOTEPAD_REPORT branch fetch with
            ' GetNotepadData. They differ in the report class (repNOTEPAD versus repNOTEPADREPORT)
            ' and in the set and file name.
            Case PRINTMODEL.NOTEPADREGISTER, PRINTMODEL.NOTEPAD
                Dim _xtraNotepad As New repNOTEPAD
                _ReportDataSet = New DataSet("NOTEPAD")
                _ReportDataTable = GetNotepadData()
                If _ReportDataTable.Rows.Count > 0 Then
                    _ReportDataSet.Tables.Add(GetFinalReportData(_ReportDataTable, "NOTEPAD"))
                    _ReportDataSet.WriteXml(_REPX_FILE_PATH & "\NOTEPAD.xml", XmlWriteMode.WriteSchema)
                    _xtraNotepad.DataSource = _ReportDataSet
                    PrintComplete = PrintReport(parant, _xtraNotepad, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            Case PRINTMODEL.GetAgencyBillReport
                Dim _xtraAgBill As New repAGFINAL
                _ReportDataSet = New DataSet("AGFINAL")
                _ReportDataTable = GetAGFinalReport()
                If _ReportDataTable.Rows.Count > 0 Then
                    _ReportDataSet.Tables.Add(GetFinalReportData(_ReportDataTable, "AGFINAL"))
                    _ReportDataSet.WriteXml(_REPX_FILE_PATH & "\AGFINAL.xml", XmlWriteMode.WriteSchema)
                    _xtraAgBill.DataSource = _ReportDataSet
                    PrintComplete = PrintReport(parant, _xtraAgBill, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            ' The DAYBOOK model prints through repDATAINSPEC, so layout changes for this model
            ' belong in that class.
            Case PRINTMODEL.DAYBOOK
                Dim _xtraDayBook As New repDATAINSPEC
                _ReportDataSet = New DataSet("DAYBOOK")
                _ReportDataTable = GetDayBook()
                If _ReportDataTable.Rows.Count > 0 Then
                    _ReportDataSet.Tables.Add(GetFinalReportData(_ReportDataTable, "DAYBOOK"))
                    _ReportDataSet.WriteXml(_REPX_FILE_PATH & "\DAYBOOK.xml", XmlWriteMode.WriteSchema)
                    _xtraDayBook.DataSource = _ReportDataSet
                    PrintComplete = PrintReport(parant, _xtraDayBook, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            ' The row check and the printed rows come from different calls.
            ' GetAccountAnalysisYearWise's table is only counted and later disposed, while the set
            ' receives GetFinalReportData applied to a separate GenerateAnalysisYearwise() call.
            Case PRINTMODEL.YEARWISE_AC_ANALYSIS
                Dim _xtraYearAc As New repANALYSIS_YEAR
                _ReportDataSet = New DataSet("ANLYSIS_YEAR")
                _ReportDataTable = GetAccountAnalysisYearWise()
                If _ReportDataTable.Rows.Count > 0 Then
                    ' For example, if GetAccountAnalysisYearWise returns 12 rows, this line runs
                    ' and prints whatever GenerateAnalysisYearwise produces. If it returns 0 rows,
                    ' GenerateAnalysisYearwise is never called and the no-data box appears. The
                    ' table GenerateAnalysisYearwise returns is not the one the Dispose at the end
                    ' reaches.
                    _ReportDataSet.Tables.Add(GetFinalReportData(GenerateAnalysisYearwise(), "ANLYSIS_YEAR"))
                    _ReportDataSet.WriteXml(_REPX_FILE_PATH & "\ANLYSIS_YEAR.xml", XmlWriteMode.WriteSchema)
                    _xtraYearAc.DataSource = _ReportDataSet
                    PrintComplete = PrintReport(parant, _xtraYearAc, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            Case PRINTMODEL.POSTREGISTER
                Dim _xtraPostReg As New repPOSTREG
                _ReportDataSet = New DataSet("POSTREG")
                _ReportDataTable = GetPostRegisterReport()
                If _ReportDataTable.Rows.Count > 0 Then
                    _ReportDataSet.Tables.Add(GetFinalReportData(_ReportDataTable, "POSTREG"))
                    _ReportDataSet.WriteXml(_REPX_FILE_PATH & "\POSTREG.xml", XmlWriteMode.WriteSchema)
                    _xtraPostReg.DataSource = _ReportDataSet
                    PrintComplete = PrintReport(parant, _xtraPostReg, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            Case PRINTMODEL.TODAYSBALANCE
                Dim _xtraTodBal As New repTODAYSBAL
                _ReportDataSet = New DataSet("TODAYSBAL")
                _ReportDataTable = GetTodaysBalance()
                If _ReportDataTable.Rows.Count > 0 Then
                    _ReportDataSet.Tables.Add(GetFinalReportData(_ReportDataTable, "TODAYSBAL"))
                    _ReportDataSet.WriteXml(_REPX_FILE_PATH & "\TODAYSBAL.xml", XmlWriteMode.WriteSchema)
                    _xtraTodBal.DataSource = _ReportDataSet
                    PrintComplete = PrintReport(parant, _xtraTodBal, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            Case PRINTMODEL.AGENCYREGISTER
                Dim _xtraAgency As New repAGREGITER
                _ReportDataSet = New DataSet("AGREGISTER")
                _ReportDataTable = GetAgencyRegiter()
                If _ReportDataTable.Rows.Count > 0 Then
                    _ReportDataSet.Tables.Add(GetFinalReportData(_ReportDataTable, "AGREGISTER"))
                    _ReportDataSet.WriteXml(_REPX_FILE_PATH & "\AGREGISTER.xml", XmlWriteMode.WriteSchema)
                    _xtraAgency.DataSource = _ReportDataSet
                    PrintComplete = PrintReport(parant, _xtraAgency, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            Case PRINTMODEL.AGENCYDEALING
                Dim _xtraDealing As New repAGDEALING
                _ReportDataSet = New DataSet("AGDEALING")
                _ReportDataTable = GetAgencyDealing()
                If _ReportDataTable.Rows.Count > 0 Then
                    _ReportDataSet.Tables.Add(GetFinalReportData(_ReportDataTable, "AGDEALING"))
                    _ReportDataSet.WriteXml(_REPX_FILE_PATH & "\AGDEALING.xml", XmlWriteMode.WriteSchema)
                    _xtraDealing.DataSource = _ReportDataSet
                    PrintComplete = PrintReport(parant, _xtraDealing, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            Case PRINTMODEL.CARTON_PENDING_REPORT
                Dim _xtraCarton As New repCARTONPENDING
                _ReportDataSet = New DataSet("CARTON")
                _ReportDataTable = GetCartonReport()
                If _ReportDataTable.Rows.Count > 0 Then
                    _ReportDataSet.Tables.Add(GetFinalReportData(_ReportDataTable, "CARTON"))
                    _ReportDataSet.WriteXml(_REPX_FILE_PATH & "\CARTON.xml", XmlWriteMode.WriteSchema)
                    _xtraCarton.DataSource = _ReportDataSet
                    PrintComplete = PrintReport(parant, _xtraCarton, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            Case PRINTMODEL.DESIGN_LOT_STOCK
                Dim _xtrDSGLOTSTK As New repDESGLOTSTOCK
                _ReportDataSet = New DataSet("DESGSTOK")
                _ReportDataTable = GetDesignLotStock()
                If _ReportDataTable.Rows.Count > 0 Then
                    _ReportDataSet.Tables.Add(GetFinalReportData(_ReportDataTable, "DESGSTOK"))
                    _ReportDataSet.WriteXml(_REPX_FILE_PATH & "\DESGSTOK.xml", XmlWriteMode.WriteSchema)
                    _xtrDSGLOTSTK.DataSource = _ReportDataSet
                    PrintComplete = PrintReport(parant, _xtrDSGLOTSTK, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            Case PRINTMODEL.AGRGDISPATCH
                Dim _xtrAGRGDISPATCH As New repAGRGDISPATCH
                _ReportDataSet = New DataSet("AGRGDISP")
                _ReportDataTable = GetAGRGDispatch()
                If _ReportDataTable.Rows.Count > 0 Then
                    _ReportDataSet.Tables.Add(GetFinalReportData(_ReportDataTable, "AGRGDISP"))
                    _ReportDataSet.WriteXml(_REPX_FILE_PATH & "\AGRGDISP.xml", XmlWriteMode.WriteSchema)
                    _xtrAGRGDISPATCH.DataSource = _ReportDataSet
                    PrintComplete = PrintReport(parant, _xtrAGRGDISPATCH, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            Case PRINTMODEL.AGRGPAIDPEND
                Dim _xtrAGRGPaidPending As New repAGRGPAIDPENDING
                _ReportDataSet = New DataSet("AGRGPPEND")
                _ReportDataTable = GetAGRGPaidPending()
                If _ReportDataTable.Rows.Count > 0 Then
                    _ReportDataSet.Tables.Add(GetFinalReportData(_ReportDataTable, "AGRGPPEND"))
                    _ReportDataSet.WriteXml(_REPX_FILE_PATH & "\AGRGPPEND.xml", XmlWriteMode.WriteSchema)
                    _xtrAGRGPaidPending.DataSource = _ReportDataSet
                    PrintComplete = PrintReport(parant, _xtrAGRGPaidPending, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            ' Two members, PAYMENTBILLDETAILS and PaymentDetails, share this branch and print
            ' repPAYBILLDETAILS from GetPaymentBillDetails.
            Case PRINTMODEL.PAYMENTBILLDETAILS, PRINTMODEL.PaymentDetails
                Dim _xtrPAYMENTBILLDETAILS As New repPAYBILLDETAILS
                _ReportDataSet = New DataSet("PAYBILLDETAIL")
                _ReportDataTable = GetPaymentBillDetails()
                If _ReportDataTable.Rows.Count > 0 Then
                    _ReportDataSet.Tables.Add(GetFinalReportData(_ReportDataTable, "PAYBILLDETAIL"))
                    _ReportDataSet.WriteXml(_REPX_FILE_PATH & "\PAYBILLDETAIL.xml", XmlWriteMode.WriteSchema)
                    _xtrPAYMENTBILLDETAILS.DataSource = _ReportDataSet
                    PrintComplete = PrintReport(parant, _xtrPAYMENTBILLDETAILS, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            Case PRINTMODEL.AGRDISP_VH_PRINT
                Dim _xtrAGRGDISPVH As New rpAGRGDISPVHPRINT
                _ReportDataSet = New DataSet("AGRGDISPVH")
                _ReportDataTable = GetRGDispatchVoucher()
                If _ReportDataTable.Rows.Count > 0 Then
                    _ReportDataSet.Tables.Add(GetFinalReportData(_ReportDataTable, "AGRGDISPVH"))
                    _ReportDataSet.WriteXml(_REPX_FILE_PATH & "\AGRGDISPVH.xml", XmlWriteMode.WriteSchema)
                    _xtrAGRGDISPVH.DataSource = _ReportDataSet
                    PrintComplete = PrintReport(parant, _xtrAGRGDISPVH, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            Case PRINTMODEL.DESIGN_MENU_TO_MENU_STOCK
                Dim _xtrDSGMENU2MENUSTOCK As New repDESGMENU2MENUSTK
                _ReportDataSet = New DataSet("DSGMENUSTK")
                _ReportDataTable = GetBtransCodeList()
                If _ReportDataTable.Rows.Count > 0 Then
                    _ReportDataSet.Tables.Add(GetFinalReportData(_ReportDataTable, "DSGMENUSTK"))
                    _ReportDataSet.WriteXml(_REPX_FILE_PATH & "\DSGMENUSTK.xml", XmlWriteMode.WriteSchema)
                    _xtrDSGMENU2MENUSTOCK.DataSource = _ReportDataSet
                    PrintComplete = PrintReport(parant, _xtrDSGMENU2MENUSTOCK, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            Case PRINTMODEL.TDS_REGISTER
                Dim _xtrTDSREG As New repTDS_REG
                _ReportDataSet = New DataSet("TDSREG")
                _ReportDataTable = GetTDSRegister()
                If _ReportDataTable.Rows.Count > 0 Then
                    _ReportDataSet.Tables.Add(GetFinalReportData(_ReportDataTable, "TDSREG"))
                    _ReportDataSet.WriteXml(_REPX_FILE_PATH & "\TDSREG.xml", XmlWriteMode.WriteSchema)
                    _xtrTDSREG.DataSource = _ReportDataSet
                    PrintComplete = PrintReport(parant, _xtrTDSREG, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            ' Like the B2B list and the item-barcode branch, labels go into the set exactly as
            ' GetLables returns them, without GetFinalReportData. The same DataSet.Tables.Add rule
            ' applies: the table must not already belong to another DataSet.
            Case PRINTMODEL.LABELPRINT
                Dim _xtrLABELPRINT As New repLABELPRINT
                _ReportDataSet = New DataSet("LABELS")
                _ReportDataTable = GetLables()
                If _ReportDataTable.Rows.Count > 0 Then
                    _ReportDataSet.Tables.Add(_ReportDataTable)
                    _ReportDataSet.WriteXml(_REPX_FILE_PATH & "\LABELS.xml", XmlWriteMode.WriteSchema)
                    _xtrLABELPRINT.DataSource = _ReportDataSet
                    PrintComplete = PrintReport(parant, _xtrLABELPRINT, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            Case PRINTMODEL.PROD_YARN_PRODUCTION
                Dim _xtrPRODUCTIONYARN As New repYARNPRODUCTION
                _ReportDataSet = New DataSet("PRODYARN")
                _ReportDataTable = GetProductionYarn()
                If _ReportDataTable.Rows.Count > 0 Then
                    _ReportDataSet.Tables.Add(GetFinalReportData(_ReportDataTable, "PRODYARN"))
                    _ReportDataSet.WriteXml(_REPX_FILE_PATH & "\PRODYARN.xml", XmlWriteMode.WriteSchema)
                    _xtrPRODUCTIONYARN.DataSource = _ReportDataSet
                    PrintComplete = PrintReport(parant, _xtrPRODUCTIONYARN, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            ' This reuses repAGPaymentList and GetAGPaymentList from the AGPAYMENTLIST branch. The
            ' set and file are named AGDDLRISSUE, so GetFinalReportData is given that name rather
            ' than AGPAYLIST.
            Case PRINTMODEL.AGDDLRETURN
                Dim _xtrAGDDLRISSUE As New repAGPaymentList
                _ReportDataSet = New DataSet("AGDDLRISSUE")
                _ReportDataTable = GetAGPaymentList()
                If _ReportDataTable.Rows.Count > 0 Then
                    _ReportDataSet.Tables.Add(GetFinalReportData(_ReportDataTable, "AGDDLRISSUE"))
                    _ReportDataSet.WriteXml(_REPX_FILE_PATH & "\AGDDLRISSUE.xml", XmlWriteMode.WriteSchema)
                    _xtrAGDDLRISSUE.DataSource = _ReportDataSet
                    PrintComplete = PrintReport(parant, _xtrAGDDLRISSUE, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            ' NOTEPADREGIREPO and NOTEPAD_REPORT share this branch. Its rows come from the same
            ' GetNotepadData call as the NOTEPAD branch, printed through repNOTEPADREPORT.
            Case PRINTMODEL.NOTEPADREGIREPO, PRINTMODEL.NOTEPAD_REPORT
                Dim _xtrNOTEPADREPORT As New repNOTEPADREPORT
                _ReportDataSet = New DataSet("NOTEPADREPORT")
                _ReportDataTable = GetNotepadData()
                If _ReportDataTable.Rows.Count > 0 Then
                    _ReportDataSet.Tables.Add(GetFinalReportData(_ReportDataTable, "NOTEPADREPORT"))
                    _ReportDataSet.WriteXml(_REPX_FILE_PATH & "\NOTEPADREPORT.xml", XmlWriteMode.WriteSchema)
                    _xtrNOTEPADREPORT.DataSource = _ReportDataSet
                    PrintComplete = PrintReport(parant, _xtrNOTEPADREPORT, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            Case PRINTMODEL.YARN_PROD_REPORT
                Dim _xtrYARNPRODUCTIONREPORT As New repYARNPRODREPORT
                _ReportDataSet = New DataSet("YRNPRODREP")
                _ReportDataTable = GetYarnProductionReport()
                If _ReportDataTable.Rows.Count > 0 Then
                    _ReportDataSet.Tables.Add(GetFinalReportData(_ReportDataTable, "YRNPRODREP"))
                    _ReportDataSet.WriteXml(_REPX_FILE_PATH & "\YRNPRODREP.xml", XmlWriteMode.WriteSchema)
                    _xtrYARNPRODUCTIONREPORT.DataSource = _ReportDataSet
                    PrintComplete = PrintReport(parant, _xtrYARNPRODUCTIONREPORT, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            ' DATACHECKREPORT and DATAERRORREP both print repDATACHEKERROR from
            ' GetDataCheckErrorReport.
            Case PRINTMODEL.DATACHECKREPORT, PRINTMODEL.DATAERRORREP
                Dim _xtrDataErrorCheck As New repDATACHEKERROR
                _ReportDataSet = New DataSet("DATAERRORREP")
                _ReportDataTable = GetDataCheckErrorReport()
                If _ReportDataTable.Rows.Count > 0 Then
                    _ReportDataSet.Tables.Add(GetFinalReportData(_ReportDataTable, "DATAERRORREP"))
                    _ReportDataSet.WriteXml(_REPX_FILE_PATH & "\DATAERRORREP.xml", XmlWriteMode.WriteSchema)
                    _xtrDataErrorCheck.DataSource = _ReportDataSet
                    PrintComplete = PrintReport(parant, _xtrDataErrorCheck, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            ' VAT201FORM and VATFORM201 both lead here and print the same VAT201 set.
            Case PRINTMODEL.VAT201FORM, PRINTMODEL.VATFORM201
                Dim _xtrVat201Form As New repVAT201FORM
                _ReportDataSet = New DataSet("VAT201")
                _ReportDataTable = GetVAT201FormData()
                If _ReportDataTable.Rows.Count > 0 Then
                    _ReportDataSet.Tables.Add(GetFinalReportData(_ReportDataTable, "VAT201"))
                    _ReportDataSet.WriteXml(_REPX_FILE_PATH & "\VAT201.xml", XmlWriteMode.WriteSchema)
                    _xtrVat201Form.DataSource = _ReportDataSet
                    PrintComplete = PrintReport(parant, _xtrVat201Form, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            Case PRINTMODEL.PARTYITMSTOC
                Dim _xtrRetPartyItmStock As New repRETPARTYITMSTOCK
                _ReportDataSet = New DataSet("PARTYITMSTOCK")
                _ReportDataTable = GetPartyItemStock()
                If _ReportDataTable.Rows.Count > 0 Then
                    _ReportDataSet.Tables.Add(GetFinalReportData(_ReportDataTable, "PARTYITMSTOCK"))
                    _ReportDataSet.WriteXml(_REPX_FILE_PATH & "\PARTYITMSTOCK.xml", XmlWriteMode.WriteSchema)
                    _xtrRetPartyItmStock.DataSource = _ReportDataSet
                    PrintComplete = PrintReport(parant, _xtrRetPartyItmStock, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            Case PRINTMODEL.DESIGNMASTER
                Dim _xtrDesignMaster As New repDESIGNMSTR
                _ReportDataSet = New DataSet("DESIGNMST")
                _ReportDataTable = GetDesignMaster()
                If _ReportDataTable.Rows.Count > 0 Then
                    _ReportDataSet.Tables.Add(GetFinalReportData(_ReportDataTable, "DESIGNMST"))
                    _ReportDataSet.WriteXml(_REPX_FILE_PATH & "\DESIGNMST.xml", XmlWriteMode.WriteSchema)
                    _xtrDesignMaster.DataSource = _ReportDataSet
                    PrintComplete = PrintReport(parant, _xtrDesignMaster, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            Case PRINTMODEL.STOCK_PURCHAE_ORDER
                Dim _xtrPurchOrderStk As New repPURCHORDERSTOCK
                _ReportDataSet = New DataSet("PURCHASEORDERSTOCK")
                _ReportDataTable = GetPurchaseOrderStock()
                If _ReportDataTable.Rows.Count > 0 Then
                    _ReportDataSet.Tables.Add(GetFinalReportData(_ReportDataTable, "PURCHASEORDERSTOCK"))
                    _ReportDataSet.WriteXml(_REPX_FILE_PATH & "\PURCHASEORDERSTOCK.xml", XmlWriteMode.WriteSchema)
                    _xtrPurchOrderStk.DataSource = _ReportDataSet
                    PrintComplete = PrintReport(parant, _xtrPurchOrderStk, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            Case PRINTMODEL.STOCK_SALES_ORDER
                Dim _xtrSalseOrderStk As New repSALESORDERSTOCK
                _ReportDataSet = New DataSet("SALESORDERSTOCK")
                _ReportDataTable = GetSalesOrderStock()
                If _ReportDataTable.Rows.Count > 0 Then
                    _ReportDataSet.Tables.Add(GetFinalReportData(_ReportDataTable, "SALESORDERSTOCK"))
                    _ReportDataSet.WriteXml(_REPX_FILE_PATH & "\SALESORDERSTOCK.xml", XmlWriteMode.WriteSchema)
                    _xtrSalseOrderStk.DataSource = _ReportDataSet
                    PrintComplete = PrintReport(parant, _xtrSalseOrderStk, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            Case PRINTMODEL.AGENCY_CHECK_LIST
                Dim _xtrAgencyChecklist As New repAGACCHECKLIST
                _ReportDataSet = New DataSet("AGCHKLST")
                _ReportDataTable = GetAgencyCheckList()
                If _ReportDataTable.Rows.Count > 0 Then
                    _ReportDataSet.Tables.Add(GetFinalReportData(_ReportDataTable, "AGCHKLST"))
                    _ReportDataSet.WriteXml(_REPX_FILE_PATH & "\AGCHKLST.xml", XmlWriteMode.WriteSchema)
                    _xtrAgencyChecklist.DataSource = _ReportDataSet
                    PrintComplete = PrintReport(parant, _xtrAgencyChecklist, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            Case PRINTMODEL.ITEMMSTRPRINT
                Dim _xtrItemmster As New repITEMMASTER
                _ReportDataSet = New DataSet("ITEMMST")
                _ReportDataTable = GetItemMaster()
                If _ReportDataTable.Rows.Count > 0 Then
                    _ReportDataSet.Tables.Add(GetFinalReportData(_ReportDataTable, "ITEMMST"))
                    _ReportDataSet.WriteXml(_REPX_FILE_PATH & "\ITEMMST.xml", XmlWriteMode.WriteSchema)
                    _xtrItemmster.DataSource = _ReportDataSet
                    PrintComplete = PrintReport(parant, _xtrItemmster, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            Case PRINTMODEL.PCARD_REGISTER
                Dim _xtrPateinCard As New repPCARDREPORT
                _ReportDataSet = New DataSet("PCARDREG")
                _ReportDataTable = GetPateintCardRegister()
                If _ReportDataTable.Rows.Count > 0 Then
                    _ReportDataSet.Tables.Add(GetFinalReportData(_ReportDataTable, "PCARDREG"))
                    _ReportDataSet.WriteXml(_REPX_FILE_PATH & "\PCARDREG.xml", XmlWriteMode.WriteSchema)
                    _xtrPateinCard.DataSource = _ReportDataSet
                    PrintComplete = PrintReport(parant, _xtrPateinCard, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            Case PRINTMODEL.DIANOSIS_REPORT
                Dim _xtrDiagnosisRegister As New repDIAGNOSISREG
                _ReportDataSet = New DataSet("DIAGNOSISREG")
                _ReportDataTable = GetDiagnosisRegister()
                If _ReportDataTable.Rows.Count > 0 Then
                    _ReportDataSet.Tables.Add(GetFinalReportData(_ReportDataTable, "DIAGNOSISREG"))
                    _ReportDataSet.WriteXml(_REPX_FILE_PATH & "\DIAGNOSISREG.xml", XmlWriteMode.WriteSchema)
                    _xtrDiagnosisRegister.DataSource = _ReportDataSet
                    PrintComplete = PrintReport(parant, _xtrDiagnosisRegister, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            ' The set and its table are named LEDGER, but the file is CONFLDGER.xml. Anything
            ' reading that file finds LEDGER, not CONFLDGER, as the root element.
            Case PRINTMODEL.CONF_LEDGER_REPT
                Dim _xtrLedgerConf As New repCONFLDGR
                _ReportDataSet = New DataSet("LEDGER")
                _ReportDataTable = GetConfmLedger()
                If _ReportDataTable.Rows.Count > 0 Then
                    _ReportDataSet.Tables.Add(GetFinalReportData(_ReportDataTable, "LEDGER"))
                    _ReportDataSet.WriteXml(_REPX_FILE_PATH & "\CONFLDGER.xml", XmlWriteMode.WriteSchema)
                    _xtrLedgerConf.DataSource = _ReportDataSet
                    PrintComplete = PrintReport(parant, _xtrLedgerConf, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            ' As with the ledger branch, the names differ: the set is JOBPNDLIST while the file is
            ' JOBPENDING.xml, so the root element inside JOBPENDING.xml is JOBPNDLIST.
            Case PRINTMODEL.JOB_WORK_PENDING
                Dim _xtrHandWorkPend As New repHANDWRKPEND
                _ReportDataSet = New DataSet("JOBPNDLIST")
                _ReportDataTable = GetHandworkPending()
                If _ReportDataTable.Rows.Count > 0 Then
                    _ReportDataSet.Tables.Add(GetFinalReportData(_ReportDataTable, "JOBPNDLIST"))
                    _ReportDataSet.WriteXml(_REPX_FILE_PATH & "\JOBPENDING.xml", XmlWriteMode.WriteSchema)
                    _xtrHandWorkPend.DataSource = _ReportDataSet
                    PrintComplete = PrintReport(parant, _xtrHandWorkPend, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            ' Barcode rows are added to the set as GetProductBarcode returns them, without
            ' GetFinalReportData, so repPROMSTBARCOD reads the fetched columns directly.
            Case PRINTMODEL.ITEM_MST_BARCODE
                Dim _xtrITMBarCode As New repPROMSTBARCOD
                _ReportDataSet = New DataSet("ITMCDBARCD")
                _ReportDataTable = GetProductBarcode()
                If _ReportDataTable.Rows.Count > 0 Then
                    _ReportDataSet.Tables.Add(_ReportDataTable)
                    _ReportDataSet.WriteXml(_REPX_FILE_PATH & "\ITMCDBARCD.xml", XmlWriteMode.WriteSchema)
                    _xtrITMBarCode.DataSource = _ReportDataSet
                    PrintComplete = PrintReport(parant, _xtrITMBarCode, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            Case PRINTMODEL.JOURNAL_REGISTER_REPORT
                Dim _xtrJurnalRegister As New repJOURNALREG
                _ReportDataSet = New DataSet("JRNLREG")
                _ReportDataTable = GetJournalRegister()
                If _ReportDataTable.Rows.Count > 0 Then
                    _ReportDataSet.Tables.Add(GetFinalReportData(_ReportDataTable, "JRNLREG"))
                    _ReportDataSet.WriteXml(_REPX_FILE_PATH & "\JRNLREG.xml", XmlWriteMode.WriteSchema)
                    _xtrJurnalRegister.DataSource = _ReportDataSet
                    PrintComplete = PrintReport(parant, _xtrJurnalRegister, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            ' This branch uses the shared _ReportParamDataSet as the caller left it: there is no
            ' fetch and no GetFinalReportData. Every table in that set is written to TRADING.xml
            ' and bound. Tables(0) throws if the field is Nothing or holds no tables, so it must
            ' be filled before PrintData runs. Only the first table's rows are counted, so a set
            ' whose rows are all in a later table shows the no-data box.
            Case PRINTMODEL.TRADINGAC
                Dim _xtraTradingAc As New xtraTRADINGAC
                _ReportDataSet = _ReportParamDataSet
                If _ReportDataSet.Tables(0).Rows.Count > 0 Then
                    _ReportDataSet.WriteXml(_REPX_FILE_PATH & "\TRADING.xml", XmlWriteMode.WriteSchema)
                    _xtraTradingAc.DataSource = _ReportDataSet
                    PrintComplete = PrintReport(parant, _xtraTradingAc, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            ' This works the same way as TRADINGAC for two PRINTMODEL members, writing the whole
            ' _ReportParamDataSet to PROLOSS.xml and binding it to xtraPROLOSSAC.
            Case PRINTMODEL.PROLOSSAC, PRINTMODEL.PROFITLOSAC
                Dim _xtraProLossAc As New xtraPROLOSSAC
                _ReportDataSet = _ReportParamDataSet
                If _ReportDataSet.Tables(0).Rows.Count > 0 Then
                    _ReportDataSet.WriteXml(_REPX_FILE_PATH & "\PROLOSS.xml", XmlWriteMode.WriteSchema)
                    _xtraProLossAc.DataSource = _ReportDataSet
                    PrintComplete = PrintReport(parant, _xtraProLossAc, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            ' This is the same shared-set handling again, for the balance sheet, written to
            ' BSHEET.xml. The Tables(0) precondition holds here too.
            Case PRINTMODEL.BALANCE_SHEET
                Dim _xtraBalSheetAc As New xtraBALSHEET
                _ReportDataSet = _ReportParamDataSet
                If _ReportDataSet.Tables(0).Rows.Count > 0 Then
                    _ReportDataSet.WriteXml(_REPX_FILE_PATH & "\BSHEET.xml", XmlWriteMode.WriteSchema)
                    _xtraBalSheetAc.DataSource = _ReportDataSet
                    PrintComplete = PrintReport(parant, _xtraBalSheetAc, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            ' The rows come from the shared _ReportParamDataTable rather than a fetch, so the
            ' caller fills it first. After this assignment, the Dispose at the end acts on the
            ' object that field refers to.
            Case PRINTMODEL.MONTHITEMSTOK
                Dim _xtrMonthItmStock As New repMONTHITEMSTOCK
                _ReportDataSet = New DataSet("MONTHITEMSTOK")
                _ReportDataTable = _ReportParamDataTable
                If _ReportDataTable.Rows.Count > 0 Then
                    _ReportDataSet.Tables.Add(GetFinalReportData(_ReportDataTable, "MONTHITEMSTOK"))
                    _ReportDataSet.WriteXml(_REPX_FILE_PATH & "\MONTHITEMSTOK.xml", XmlWriteMode.WriteSchema)
                    _xtrMonthItmStock.DataSource = _ReportDataSet
                    PrintComplete = PrintReport(parant, _xtrMonthItmStock, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            Case PRINTMODEL.STUDENTMSTR
                Dim _xtrStudentMast As New repSTUDENTMST
                _ReportDataSet = New DataSet("STUDENT_MST")
                _ReportDataTable = GetStudentMaster()
                If _ReportDataTable.Rows.Count > 0 Then
                    _ReportDataSet.Tables.Add(GetFinalReportData(_ReportDataTable, "STUDENT_MST"))
                    _ReportDataSet.WriteXml(_REPX_FILE_PATH & "\STUDENT_MST.xml", XmlWriteMode.WriteSchema)
                    _xtrStudentMast.DataSource = _ReportDataSet
                    PrintComplete = PrintReport(parant, _xtrStudentMast, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            ' STUDENTFEERECEIPT and STUDENT_RECEIPT share this branch and print
            ' repSUDENTFEERECEIPT.
            Case PRINTMODEL.STUDENTFEERECEIPT, PRINTMODEL.STUDENT_RECEIPT
                Dim _xtrStudFeeReceipt As New repSUDENTFEERECEIPT
                _ReportDataSet = New DataSet("STUD_RECPT")
                _ReportDataTable = GetStudentFeeReceipt()
                If _ReportDataTable.Rows.Count > 0 Then
                    _ReportDataSet.Tables.Add(GetFinalReportData(_ReportDataTable, "STUD_RECPT"))
                    _ReportDataSet.WriteXml(_REPX_FILE_PATH & "\STUD_RECPT.xml", XmlWriteMode.WriteSchema)
                    _xtrStudFeeReceipt.DataSource = _ReportDataSet
                    PrintComplete = PrintReport(parant, _xtrStudFeeReceipt, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            Case PRINTMODEL.STUDENT_FEE_LIST
                Dim _xtrStdFeeList As New repSTUD_FEE_LIST
                _ReportDataSet = New DataSet("STUD_FEE_LIST")
                _ReportDataTable = GetStudentFeeList()
                If _ReportDataTable.Rows.Count > 0 Then
                    _ReportDataSet.Tables.Add(GetFinalReportData(_ReportDataTable, "STUD_FEE_LIST"))
                    _ReportDataSet.WriteXml(_REPX_FILE_PATH & "\STUD_FEE_LIST.xml", XmlWriteMode.WriteSchema)
                    _xtrStdFeeList.DataSource = _ReportDataSet
                    PrintComplete = PrintReport(parant, _xtrStdFeeList, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            Case PRINTMODEL.AG_PO_PENDING
                Dim _xtrAGPOPENDING As New repAGPOPENDING
                _ReportDataSet = New DataSet("AG_PO_PENDING")
                _ReportDataTable = GetAgencyPOPending()
                If _ReportDataTable.Rows.Count > 0 Then
                    _ReportDataSet.Tables.Add(GetFinalReportData(_ReportDataTable, "AG_PO_PENDING"))
                    _ReportDataSet.WriteXml(_REPX_FILE_PATH & "\AG_PO_PENDING.xml", XmlWriteMode.WriteSchema)
                    _xtrAGPOPENDING.DataSource = _ReportDataSet
                    PrintComplete = PrintReport(parant, _xtrAGPOPENDING, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            ' This label is an sBillTabID member inside a Select on _PRINTMODEL. It matches when
            ' _PRINTMODEL holds the same numeric value, and its rows come from GetGSTRegister.
            Case sBillTabID.REP_GST_REG
                Dim _REGREPT As New DataTable
                Dim _xtrGSTREG As New repGSTREGISTER
                _ReportDataSet = New DataSet("GST_REG")
                _ReportDataTable = GetGSTRegister()
                If _ReportDataTable.Rows.Count > 0 Then
                    _ReportDataSet.Tables.Add(GetFinalReportData(_ReportDataTable, "GST_REG"))
                    _ReportDataSet.WriteXml(_REPX_FILE_PATH & "\GST_REG.xml", XmlWriteMode.WriteSchema)
                    _xtrGSTREG.DataSource = _ReportDataSet
                    PrintComplete = PrintReport(parant, _xtrGSTREG, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
                If Not IsNothing(_REGREPT) Then _REGREPT.Dispose()
            ' This label has no statements. REP_GST_INVOICE_PRINT returns False with no message
            ' and nothing printed.
            Case sBillTabID.REP_GST_INVOICE_PRINT
            ' This branch prepares two report objects; the GSTR-3B report is bound and printed.
            ' The rows come from _ReportParamDataTable and the table is added to the set raw.
            ' DataSet.Tables.Add throws if that same table object already belongs to another
            ' DataSet, for example if one table object is printed twice.
            Case sBillTabID.REP_GSTR3B_REPORT
                Dim _xtrGstr3b As New repGSTR3B
                Dim _xtrGSTR3B_Supply As New repGSTR3B_SUPPLY
                _ReportDataTable = _ReportParamDataTable
                ' DataTable is a reference type, so the Dispose at the end acts on the table
                ' _ReportParamDataTable2 refers to, not on a copy.
                _REPTABLE2 = _ReportParamDataTable2
                If _ReportDataTable.Rows.Count > 0 Then
                    ' In this branch and the ones below it, the set is created only once the row
                    ' check has passed, so on the no-data path _ReportDataSet keeps its initial
                    ' Nothing.
                    _ReportDataSet = New DataSet("GSTR3BDATA")
                    _ReportDataSet.Tables.Add(_ReportDataTable)
                    _ReportDataSet.WriteXml(_REPX_FILE_PATH & "\GSTR3B.xml", XmlWriteMode.WriteSchema)
                    _xtrGstr3b.DataSource = _ReportDataSet
                    ' Without a layout file: the books of each block in the window's order, and the month's GST balance (input less output) once.
                    If _REPX_FILE.Trim.Length = 0 Then
                        ' BLOCK is an expression column that DataTable computes from GST_HEADER:
                        ' '01' gives OUTPUT GST, '02' gives INPUT GST, and every other value gives
                        ' RCM. It is added after WriteXml, so GSTR3B.xml has no BLOCK column. The
                        ' column stays on the shared table, so adding it again to the same table
                        ' object throws a duplicate-name exception.
                        _ReportDataTable.Columns.Add("BLOCK", GetType(String), "IIF(GST_HEADER = '01', 'OUTPUT GST', IIF(GST_HEADER = '02', 'INPUT GST', 'RCM'))")
                        ' Unlike the GSTR-1 summary call further down, this call passes the
                        ' table's name rather than the table.
                        ReportBands.AddBands(_xtrGstr3b, _ReportDataTable.TableName, {"COM_NAME", "COM_GSTIN|GSTIN: {0}", "PERIOD|GSTR-3B: {0}"}, {"BOOK", "GST_ONAMT|0.00|ASS. VALUE", "IGST|0.00", "CGST|0.00", "SGST|0.00", "CESS|0.00", "GST_AMT|0.00|TOT. GST"}, {}, "BLOCK",
                                             {"GST BALANCE", "BAL_GST_ONAMT|0.00", "BAL_IGST|0.00", "BAL_CGST|0.00", "BAL_SGST|0.00", "BAL_CESS|0.00", "BAL_GST_AMT|0.00"})
                        ' XtraReports sorts group fields ascending by default, which would order
                        ' the blocks alphabetically: INPUT GST, OUTPUT GST, RCM.
                        ' XRColumnSortOrder.None keeps the rows' own order instead. First() throws
                        ' if AddBands created no GroupHeaderBand, and GroupFields(0) needs at
                        ' least one group field on that band.
                        _xtrGstr3b.Bands.OfType(Of GroupHeaderBand)().First().GroupFields(0).SortOrder = XRColumnSortOrder.None
                    End If
                    PrintComplete = PrintReport(parant, _xtrGstr3b, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            ' GSTR-2 reconciliation rows are read from _ReportParamDataTable, so the caller fills
            ' that field before calling, and the result is shaped by GetFinalReportData under
            ' GSTR2RECON.
            Case sBillTabID.REP_GSTR2_RECON
                Dim _xtrGstTrRecon As New repGSTR2RECON
                _ReportDataTable = _ReportParamDataTable
                If _ReportDataTable.Rows.Count > 0 Then
                    _ReportDataSet = New DataSet("GSTR2RECON")
                    _ReportDataSet.Tables.Add(GetFinalReportData(_ReportDataTable, "GSTR2RECON"))
                    _ReportDataSet.WriteXml(_REPX_FILE_PATH & "\GSTR2RECON.xml", XmlWriteMode.WriteSchema)
                    _xtrGstTrRecon.DataSource = _ReportDataSet
                    PrintComplete = PrintReport(parant, _xtrGstTrRecon, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If

            ' Broken-entry rows also come from _ReportParamDataTable rather than a fetch, and the
            ' set is created only after the row check.
            Case PRINTMODEL.REP_BROKEN_ENTRY
                Dim _xtrBrokenentry As New repBROKENTRY
                _ReportDataTable = _ReportParamDataTable
                If _ReportDataTable.Rows.Count > 0 Then
                    _ReportDataSet = New DataSet("BROKENTRY")
                    _ReportDataSet.Tables.Add(GetFinalReportData(_ReportDataTable, "BROKENTRY"))
                    _ReportDataSet.WriteXml(_REPX_FILE_PATH & "\BROKENTRY.xml", XmlWriteMode.WriteSchema)
                    _xtrBrokenentry.DataSource = _ReportDataSet
                    PrintComplete = PrintReport(parant, _xtrBrokenentry, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            ' The set is named AGPENDING but the file written is AGPendig.xml. The rows come from
            ' GetAgencyPendingList and are shaped by GetFinalReportData.
            Case PRINTMODEL.AG_PEND_LIST
                Dim _xtrAgencyPendingList As New repAGPENDINGLIST
                _ReportDataTable = GetAgencyPendingList()
                If _ReportDataTable.Rows.Count > 0 Then
                    _ReportDataSet = New DataSet("AGPENDING")
                    _ReportDataSet.Tables.Add(GetFinalReportData(_ReportDataTable, "AGPENDING"))
                    _ReportDataSet.WriteXml(_REPX_FILE_PATH & "\AGPendig.xml", XmlWriteMode.WriteSchema)

                    _xtrAgencyPendingList.DataSource = _ReportDataSet
                    PrintComplete = PrintReport(parant, _xtrAgencyPendingList, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            ' E-way bill rows come from _ReportParamDataTable and are added raw, as in the GSTR-3B
            ' branch. The same DataSet.Tables.Add rule about a table already owned by another
            ' DataSet applies.
            Case sBillTabID.REP_EWAYBILL
                Dim _xtrRepeWayBill As New repEWAYBILL
                _ReportDataTable = _ReportParamDataTable
                If _ReportDataTable.Rows.Count > 0 Then
                    _ReportDataSet = New DataSet("EWAYBILL")
                    _ReportDataSet.Tables.Add(_ReportDataTable)
                    _ReportDataSet.WriteXml(_REPX_FILE_PATH & "\EWAYBILL.xml", XmlWriteMode.WriteSchema)
                    _xtrRepeWayBill.DataSource = _ReportDataSet
                    PrintComplete = PrintReport(parant, _xtrRepeWayBill, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            ' Both an sBillTabID member and a PRINTMODEL member reach this branch. The sBillTabID
            ' one matches by numeric value, like the other sBillTabID labels.
            Case sBillTabID.REP_GST1_SUMRY, PRINTMODEL.GSTR1_SUMMARY
                Dim _xtrGstr1Sumry As New repGSTR1SUMRY
                _ReportDataTable = _ReportParamDataTable
                If _ReportDataTable.Rows.Count > 0 Then
                    _ReportDataSet = New DataSet("GSTR1SUM")
                    _ReportDataSet.Tables.Add(GetFinalReportData(_ReportDataTable, "GSTR1SUM"))
                    _ReportDataSet.WriteXml(_REPX_FILE_PATH & "\GSTR1SUM.xml", XmlWriteMode.WriteSchema)
                    _xtrGstr1Sumry.DataSource = _ReportDataSet
                    ' Without a layout file: each sheet's five rows (AV and the taxes) by month, no sums across them.
                    If _REPX_FILE.Trim.Length = 0 Then ReportBands.AddBands(_xtrGstr1Sumry, _ReportDataSet.Tables(0), {"GSTR-1 SUMMARY"}, {"TAX_TYPE", "APR", "MAY", "JUN", "JUL", "AUG", "SEP", "OCT", "NOV", "DEC", "JAN", "FEB", "MAR", "TOTAL"}, {}, "SHEET_HEADER")
                    PrintComplete = PrintReport(parant, _xtrGstr1Sumry, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            Case PRINTMODEL.PrintGstInputOutput
                ' This is a bare XtraReport with no designed bands. Within this method, the only
                ' layout it receives is the AddBands call below when _REPX_FILE is blank.
                Dim _xtrGstInOut As New XtraReport
                ' The bills the window's where and having keep (GSTR1_BILL), one row each.
                _ReportDataTable = GetGSTR1_Bills()
                If _ReportDataTable.Rows.Count > 0 Then
                    _ReportDataSet = New DataSet("GST_INOUT")
                    _ReportDataSet.Tables.Add(GetFinalReportData(_ReportDataTable, "GST_INOUT"))
                    _ReportDataSet.WriteXml(_REPX_FILE_PATH & "\GST_INOUT.xml", XmlWriteMode.WriteSchema)
                    _xtrGstInOut.DataSource = _ReportDataSet
                    ' Without a layout file: a row per bill with its taxable value, taxes and bill value, summed at the end.
                    If _REPX_FILE.Trim.Length = 0 Then ReportBands.AddBands(_xtrGstInOut, _ReportDataSet.Tables(0), {"REPTITLE"}, {"BNO", "BDATE", "PARTY", "PARTY_GSTIN", "TAMT", "IGST", "CGST", "SGST", "CESS", "NETAMT"})
                    PrintComplete = PrintReport(parant, _xtrGstInOut, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            ' Stock-account rows are read from _ReportParamDataTable, so the caller fills that
            ' field first. The set and the file are both named STOCKREPORT.
            Case PRINTMODEL.STOCK_ACCOUNTS

                Dim _xtrStockAc As New repSTOCK_ACCOUNTS
                _ReportDataTable = _ReportParamDataTable
                If _ReportDataTable.Rows.Count > 0 Then
                    _ReportDataSet = New DataSet("STOCKREPORT")
                    _ReportDataSet.Tables.Add(GetFinalReportData(_ReportDataTable, "STOCKREPORT"))
                    _ReportDataSet.WriteXml(_REPX_FILE_PATH & "\STOCKREPORT.xml", XmlWriteMode.WriteSchema)
                    _xtrStockAc.DataSource = _ReportDataSet
                    PrintComplete = PrintReport(parant, _xtrStockAc, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            ' The TDS challan rows also come from _ReportParamDataTable and are shaped by
            ' GetFinalReportData under TDSCHALLAN.
            Case PRINTMODEL.TDS_CHALAN
                Dim _xtrTDSChalan As New repTDSCHALAN
                _ReportDataTable = _ReportParamDataTable
                If _ReportDataTable.Rows.Count > 0 Then
                    _ReportDataSet = New DataSet("TDSCHALLAN")
                    _ReportDataSet.Tables.Add(GetFinalReportData(_ReportDataTable, "TDSCHALLAN"))
                    _ReportDataSet.WriteXml(_REPX_FILE_PATH & "\TDSCHALLAN.xml", XmlWriteMode.WriteSchema)
                    _xtrTDSChalan.DataSource = _ReportDataSet
                    PrintComplete = PrintReport(parant, _xtrTDSChalan, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            ' USER_LOG and ActivityLogPrint share this branch. Their rows come from
            ' GetUserActionLogReport.
            Case PRINTMODEL.USER_LOG, PRINTMODEL.ActivityLogPrint
                Dim _xtruserlog As New repUserActionLog
                _ReportDataTable = GetUserActionLogReport()
                If _ReportDataTable.Rows.Count > 0 Then
                    _ReportDataSet = New DataSet("USERLOG")
                    _ReportDataSet.Tables.Add(GetFinalReportData(_ReportDataTable, "USERLOG"))
                    _ReportDataSet.WriteXml(_REPX_FILE_PATH & "\USERLOG.xml", XmlWriteMode.WriteSchema)
                    'load data source as a part of preview page process
                    _xtruserlog.DataSource = _ReportDataSet
                    PrintComplete = PrintReport(parant, _xtruserlog, PrintMethods, GARRETRAPreview, ShowPrintDialog, Copies)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
        End Select

        ' Dispose runs on whatever _ReportDataTable last referred to: the empty table from the
        ' start, a fetched table, or the shared _ReportParamDataTable in the branches that
        ' assigned it. A table added to the set is disposed here after PrintReport has returned.
        If Not IsNothing(_ReportDataTable) Then _ReportDataTable.Dispose()
        ' This is the initial empty table, except after REP_GSTR3B_REPORT, where the call disposes
        ' the table _ReportParamDataTable2 refers to.
        If Not IsNothing(_REPTABLE2) Then _REPTABLE2.Dispose()
        ' The cursor is restored only after both disposals.
        Cursor.Current = Cursors.Default
        ' This is True only when a branch reached PrintReport and PrintReport returned True.
        Return PrintComplete
    End Function

End Class
