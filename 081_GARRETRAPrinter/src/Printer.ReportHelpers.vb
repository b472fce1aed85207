' Supplies private helpers that the partial Printer class uses to build reports. Most of them run
' one MySQL query over the shared connection _CONN, through _COMNFUNC.GetData or
' _Services.ExecuteQuery, and reduce the first result row to a number, a flag or a table. The
' others work only on DataTables the caller has already loaded. Several read the report fields
' _ReportParamFromDate, _ReportParamToDate, _ReportParamEntryDateWise and
' _ReportParamSelectedCompanies, so those must be set before the helpers are called. Each method
' catches its own exceptions, shows an error box tagged with the method name, and returns whatever
' its result held at that moment, usually the default it assigned first.
Imports GARRETRA.VioUtility.ExcelDataExport
Imports DevExpress.XtraBars.Ribbon
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraNavBar
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraReports.UI
Imports MySql.Data.MySqlClient
Imports System.Data
Imports GARRETRA.Common.VarFunc
Imports System.Globalization
Imports DevExpress.XtraEditors
Imports GARRETRA.Common
Imports GARRETRA.Common.TaxUtility
Imports System.IO
Imports System.Windows.Forms.Application
Imports DevExpress.DataAccess
Imports DevExpress.DataAccess.Sql
Imports DevExpress.Xtra
Imports GARRETRA.Core.Config
Imports RaldaDor.Services
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.Spreadsheet
Imports sysmanage.myTypes
Imports GARRETRA.ReportAPI.XtraReportExtension


Partial Public Class Printer

    ''' <summary>
    ''' Returns the absolute debit-minus-credit amount of the agency transaction on slip recdid
    ''' whose add/less entry has behaviour EXCESS. Only the first matching row is read, and no match
    ''' leaves 0. Example: dramount 0 and cramount 250 give 250.
    ''' </summary>
    Private Function GetAgencyExcessAmt(recdid As Integer) As Double
        GetAgencyExcessAmt = 0
        Dim mySQL As String = ""
        Dim dTble As DataTable = New DataTable
        Try
            ' The left join would keep agency rows with no add/less entry, but the albehavior
            ' condition in the where clause drops them, so only rows linked to an EXCESS master
            ' entry count.
            mySQL = "select ifnull(abs(recdtrn_trans_ag.dramount-recdtrn_trans_ag.cramount),0) as amt from recdtrn_trans_ag left join addless_master on (addless_master.trnasid=recdtrn_trans_ag.altransid) where (recdtrn_trans_ag.slipid=" & recdid & ") and (addless_master.albehavior='EXCESS');"
            dTble = _COMNFUNC.GetData(mySQL, _CONN, False)
            If dTble.Rows.Count > 0 Then
                GetAgencyExcessAmt = Val(dTble.Rows(0).Item("amt"))
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetAgencyExcessAmt]" & vbCrLf & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dTble) Then
                dTble.Dispose()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Reads a whole image file into a byte array for a report picture, returning Nothing on any
    ''' failure. For student-master callers, a blank or missing file name falls back to BOY.jpg or
    ''' GIRL.jpg according to IsMale. imgPath is joined to the file name by plain concatenation, so
    ''' it must already end with a path separator.
    ''' </summary>
    Private Function ImageToBytes(ByVal imgPath As String, ByVal imgFile As String, Optional ByVal IsMale As Boolean = True, Optional ByVal IsStudentMaster As Boolean = True) As Byte()
        Dim photo_aray As Byte() = Nothing
        Dim FL As String = ""
        Dim fs As FileStream = Nothing
        Dim br As BinaryReader = Nothing
        Try
            If IsStudentMaster Then
                If imgFile.Trim.Length = 0 Then
                    If IsMale Then
                        FL = imgPath & "BOY.jpg"
                    Else
                        FL = imgPath & "GIRL.jpg"
                    End If
                Else
                    ' The existence check lets a record whose stored file name no longer exists on
                    ' disk still print the default photo instead of failing.
                    If File.Exists(imgPath & imgFile) Then
                        FL = imgPath & imgFile
                    Else
                        If IsMale Then
                            FL = imgPath & "BOY.jpg"
                        Else
                            FL = imgPath & "GIRL.jpg"
                        End If
                    End If
                End If
            End If
            ' FileMode.Open throws if the chosen file is absent, including a missing default
            ' image; the catch then shows the error and the method returns Nothing.
            fs = New FileStream(FL, FileMode.Open)
            br = New BinaryReader(fs)
            ' Convert.ToInt32 of the stream length overflows for files of 2 GB or more, which also
            ' lands in the catch.
            photo_aray = br.ReadBytes(Convert.ToInt32(fs.Length))
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[ImageToBytes]" & vbCrLf & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Closing the BinaryReader also closes its underlying stream, so the later Close and
            ' Dispose on fs do no further work.
            If Not IsNothing(br) Then
                br.Close()
            End If
            If Not IsNothing(fs) Then
                fs.Close()
                fs.Dispose()
            End If
        End Try
        ImageToBytes = photo_aray
    End Function

    ''' <summary>
    ''' Appends exactly two rows to pdTable for voucher pVoucherHeader: the first pass (i = 1)
    ''' builds the book side and the second (i = 2) the party side. Each row starts as a copy of the
    ''' first row of ComdTble, so ComdTble needs at least one row and every one of its columns must
    ''' exist in pdTable. The voucher's lines from OriginalData are then written into that same row
    ''' in order, so with several lines the later values overwrite the earlier ones.
    ''' </summary>
    Private Sub AddJournalRegisterData(ByVal pVoucherHeader As String, ByVal pdTable As DataTable, ByVal OriginalData As DataTable, ByVal ComdTble As DataTable)
        Dim DR_AMT As Double = 0
        Dim CR_AMT As Double = 0
        Dim dRow As DataRow
        Dim otherData() As DataRow
        Dim IsDrToCr As Boolean = False
        Try
            ' Selects the voucher's lines by VH_HEADER. If there are none, both rows still get
            ' added, carrying only the ComdTble values.
            otherData = OriginalData.Select("VH_HEADER='" & pVoucherHeader & "'")
            For i As Integer = 1 To 2
                dRow = pdTable.NewRow
                For Each dcl As DataColumn In ComdTble.Columns
                    dRow(dcl.ColumnName) = ComdTble.Rows(0)(dcl.ColumnName)
                Next
                For j As Integer = 0 To otherData.Length - 1
                    For Each cItm As DataColumn In pdTable.Columns
                        Select Case cItm.ColumnName.ToUpper
                            Case "ACCOUNT"
                                If i = 1 Then
                                    dRow(cItm.ColumnName) = otherData(j)("BOOK")
                                Else
                                    dRow(cItm.ColumnName) = otherData(j)("PARTY")
                                End If

                            Case "SLIP"
                                If i = 1 Then
                                    dRow(cItm.ColumnName) = otherData(j)("SLIP")
                                Else
                                    dRow(cItm.ColumnName) = otherData(j)("SLIP")
                                End If

                            ' VHDT is reparsed and written as day/month/year text, so the target
                            ' column holds a display string rather than a date.
                            Case "TRNDT"
                                If i = 1 Then
                                    dRow(cItm.ColumnName) = Date.Parse(otherData(j)("VHDT")).ToString("dd/MM/yyyy")
                                Else
                                    dRow(cItm.ColumnName) = Date.Parse(otherData(j)("VHDT")).ToString("dd/MM/yyyy")
                                End If
                            ' The "01" or "02" prefix from i.ToString("00"), followed by TRNDT and
                            ' the book or party header, makes sorting on this column put all
                            ' book-side rows before party-side rows and then order them by date.
                            Case "ACCOUNT_HEADER"
                                If i = 1 Then
                                    dRow(cItm.ColumnName) = i.ToString("00") & otherData(j)("TRNDT") & otherData(j)("BOOK_HEADER")
                                Else
                                    dRow(cItm.ColumnName) = i.ToString("00") & otherData(j)("TRNDT") & otherData(j)("PARTY_HEADER")
                                End If
                            ' The debit or credit side is chosen on the book row and mirrored on
                            ' the party row. When ROWID is positive, the side comes from MACDC
                            ' being "DR"; otherwise it comes from DRCR equal to 1. IsDrToCr
                            ' carries the choice from the first pass into the second. Example for
                            ' a one-line voucher: MACDC "DR" and AMT 500 give a book row of DRAMT
                            ' 500, CRAMT 0 and a party row of DRAMT 0, CRAMT 500.
                            Case "AMT"
                                If Val(otherData(j)("ROWID")) > 0 Then
                                    If i = 1 Then
                                        If otherData(j)("MACDC") = "DR" Then
                                            IsDrToCr = True
                                            dRow("DRAMT") = Val(otherData(j)("AMT"))
                                            dRow("CRAMT") = 0
                                        Else
                                            IsDrToCr = False
                                            dRow("DRAMT") = 0
                                            dRow("CRAMT") = Val(otherData(j)("AMT"))
                                        End If
                                    Else
                                        If IsDrToCr Then
                                            dRow("DRAMT") = 0
                                            dRow("CRAMT") = Val(otherData(j)("AMT"))
                                        Else
                                            dRow("DRAMT") = Val(otherData(j)("AMT"))
                                            dRow("CRAMT") = 0
                                        End If
                                        IsDrToCr = False
                                    End If
                                Else
                                    If i = 1 Then

                                        If Val(otherData(j)("DRCR")) = 1 Then
                                            IsDrToCr = True
                                            dRow("DRAMT") = Val(otherData(j)("AMT"))
                                            dRow("CRAMT") = 0
                                        Else
                                            IsDrToCr = False
                                            dRow("DRAMT") = 0
                                            dRow("CRAMT") = Val(otherData(j)("AMT"))
                                        End If

                                    Else
                                        If IsDrToCr Then
                                            dRow("DRAMT") = 0
                                            dRow("CRAMT") = Val(otherData(j)("AMT"))
                                        Else
                                            dRow("DRAMT") = Val(otherData(j)("AMT"))
                                            dRow("CRAMT") = 0
                                        End If
                                        IsDrToCr = False
                                    End If
                                End If
                                ' Besides the split into DRAMT and CRAMT, the raw AMT value is
                                ' also copied unchanged.
                                dRow(cItm.ColumnName) = otherData(j)(cItm.ColumnName)
                            ' DRAMT and CRAMT are deliberately left alone here, so that copying
                            ' source columns cannot overwrite what the AMT branch set, whatever
                            ' the column order.
                            Case "DRAMT"

                            Case "CRAMT"

                            Case Else
                                ' Columns that OriginalData lacks keep the value copied from
                                ' ComdTble.
                                If OriginalData.Columns.Contains(cItm.ColumnName) Then
                                    dRow(cItm.ColumnName) = otherData(j)(cItm.ColumnName)
                                End If
                        End Select
                    Next
                Next
                ' The row is added once per side, after every voucher line has been applied to it.
                pdTable.Rows.Add(dRow)
            Next

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[AddJournalRegisterData]" & vbCrLf & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dRow = Nothing
            otherData = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Sums amt over every row of d that matches the bill and the add/less item id, returning 0
    ''' when nothing matches. Example: matching rows of 100 and 25.5 give 125.5. d must have billid,
    ''' typeitmid and amt columns, or the Select throws into the catch.
    ''' </summary>
    Private Function GetAddLessAmountOfBill(ByVal d As DataTable, ByVal billid As Integer, ByVal alid As Integer) As Double
        GetAddLessAmountOfBill = 0
        Dim drs() As DataRow
        Try
            drs = d.Select("billid='" & billid.ToString & "' and typeitmid='" & alid.ToString & "'")
            If drs.Length > 0 Then
                For i As Integer = 0 To drs.Length - 1
                    GetAddLessAmountOfBill += Val(drs(i)("amt"))
                Next
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetAddLessAmountOfBill]" & vbCrLf & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            drs = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Works the same way as GetAddLessAmountOfBill, also filtering on typeitmid, so whether the id
    ''' means a payment type depends on the table the caller passes in.
    ''' </summary>
    Private Function GetPaymentAmountOfBill(ByVal d As DataTable, ByVal billid As Integer, ByVal payid As Integer) As Double
        GetPaymentAmountOfBill = 0
        Dim drs() As DataRow
        Try
            drs = d.Select("billid='" & billid.ToString & "' and typeitmid='" & payid.ToString & "'")
            If drs.Length > 0 Then
                For i As Integer = 0 To drs.Length - 1
                    GetPaymentAmountOfBill += Val(drs(i)("amt"))
                Next
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetPaymentAmountOfBill]" & vbCrLf & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            drs = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Looks up the TDS rate, the amount it was applied on, and the absolute debit-minus-credit TDS
    ''' amount for one bill, menu type and company. Only rows with a positive alonamount whose
    ''' account type is TDSA count, and grouping by bill yields at most one row.
    ''' </summary>
    Private Function GetTDSData(ByVal billid As Integer, ByVal menuType As Integer, ByVal coid As Integer) As DataTable
        GetTDSData = New DataTable
        Dim mySql As String = ""
        Try
            mySql = "select garretra.alrate as tdsrate, garretra.alonamount as tdsonamt, abs(garretra.dramount-garretra.cramount) as tdsamt from garretra " &
                    "left join accountmaster on (accountmaster.trnasid=garretra.actrnasid)" &
                    " where (garretra.companyid=" & coid & ") and (garretra.menutype=" & menuType & ") and (garretra.billid=" & billid & ") and (garretra.alonamount>0)" &
                    " and (accountmaster.ac_tr_type='TDSA') group by garretra.billid;"
            GetTDSData = _Services.ExecuteQuery(mySql, _CONN).Tables(0)
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetTDSData]" & vbCrLf & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            GetTDSData.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Remaining net weight of a yarn production entry: its NETWT minus the summed NetWt of the
    ''' production records linked through prodid. The left join with ifnull gives the full NETWT
    ''' when nothing is linked. Example: NETWT 1000 with linked weights 300 and 250 leaves 450. An
    ''' unknown proid returns no row, so the result stays 0.
    ''' </summary>
    Private Function GetYarnProductionBalance(ByVal proid As Integer) As Double
        GetYarnProductionBalance = 0
        Dim mySql As String = ""
        Dim dTble As DataTable = New DataTable
        Try
            mySql = "select yarnproduction.NETWT-ifnull(sum(productionmst.NetWt),0) as bal from yarnproduction" &
                    " left join productionmst on (productionmst.prodid=yarnproduction.TRNASID)" &
                    " where (yarnproduction.TRNASID=" & proid & ") group by yarnproduction.TRNASID;"
            dTble = _Services.ExecuteQuery(mySql, _CONN).Tables(0)
            If dTble.Rows.Count > 0 Then
                GetYarnProductionBalance = Val(dTble.Rows(0).Item("bal"))
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetYarnProductionBalance]" & vbCrLf & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Same balance as GetYarnProductionBalance but for the cheese count: CHEASE minus the summed
    ''' Units. Example: 40 with linked units 12 and 8 leaves 20.
    ''' </summary>
    Private Function GetYarnProductionCheeseBalance(ByVal proid As Integer) As Double
        GetYarnProductionCheeseBalance = 0
        Dim mySql As String = ""
        Dim dTble As DataTable = New DataTable
        Try
            mySql = "select yarnproduction.CHEASE-ifnull(sum(productionmst.Units),0) as bal from yarnproduction" &
                    " left join productionmst on (productionmst.prodid=yarnproduction.TRNASID)" &
                    " where (yarnproduction.TRNASID=" & proid & ") group by yarnproduction.TRNASID;"
            dTble = _Services.ExecuteQuery(mySql, _CONN).Tables(0)
            If dTble.Rows.Count > 0 Then
                GetYarnProductionCheeseBalance = Val(dTble.Rows(0).Item("bal"))
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetYarnProductionCheeseBalance]" & vbCrLf & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Opening balance, as debit minus credit, of account acid across the comma-separated companies
    ''' in comids; a positive result is a net debit. If the report starts exactly on the period
    ''' start, only opening entries (BillID -100) are summed. Otherwise every entry dated before the
    ''' report's from-date is summed.
    ''' </summary>
    Private Function GetOpeningBalance(ByVal acid As Integer, ByVal comids As String) As Double
        GetOpeningBalance = 0
        Dim mySql As String = ""
        ' The period start is taken from the first company id only, and these two lines run
        ' outside the Try, so a failure here reaches the caller instead of the error box.
        Dim coid As Integer = Val(comids.Split(",")(0))
        Dim AccountPeriodStartDate As DateTime = _Validator.GetCompanyPediodStart(coid, _CONN, 0, "")
        Dim dTble As DataTable = New DataTable
        Try
            ' Each id is rebuilt as a whole number through Val and Fix, so non-numeric text cannot
            ' enter the IN list. Example: "3, 5x,abc" becomes "3,5,0".
            comids = String.Join(",", comids.Split(","c).Select(Function(s) Fix(Val(s)).ToString(CultureInfo.InvariantCulture)))
            ' This is an exact DateTime comparison, so a from-date carrying a time of day never
            ' matches the period start.
            If AccountPeriodStartDate = _ReportParamFromDate Then
                mySql = "select ifnull((sum(DrAmount)-sum(CrAmount)),0) as opbal from garretra where (BillID=-100) and (AcTrnasID=" & acid & ") and (CompanyID in (" & comids & ")) group by AcTrnasID;"
            Else
                mySql = "select ifnull((sum(DrAmount)-sum(CrAmount)),0) as opbal from garretra where (AcDate<'" & _ReportParamFromDate.ToString("yyyy/MM/dd") & "') and (AcTrnasID=" & acid & ") and (CompanyID in (" & comids & ")) group by AcTrnasID;"
            End If
            dTble = _Services.ExecuteQuery(mySql, _CONN).Tables(0)
            If dTble.Rows.Count > 0 Then
                GetOpeningBalance = Val(dTble.Rows(0).Item("opbal"))
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetOpeningBalance]" & vbCrLf & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dTble.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Writes to dr, cr and bal the debit total, credit total and net balance of account acid in
    ''' one company between the report dates, both ends included, leaving out opening entries
    ''' (BillID -100). Example: debits 800 and credits 300 give bal 500. No rows set all three to 0,
    ''' while an exception leaves them as the caller passed them.
    ''' </summary>
    Private Sub GetCompanyTotalDrCrBal(ByVal acid As Integer, ByVal companyid As Integer, ByRef dr As Double, ByRef cr As Double, ByRef bal As Double)
        Dim mySql As String = ""
        Dim dTble As DataTable = New DataTable
        Dim AccountPeriodStartDate As DateTime = _Validator.GetCompanyPediodStart(companyid, _CONN, 0, "")
        Try
            mySql = "select ifnull(sum(DrAmount),0) as dr,ifnull(sum(crAmount),0) as cr, ifnull((sum(DrAmount)-sum(CrAmount)),0) as bal from garretra where (BillID<>-100) and (AcTrnasID=" & acid & ") and (AcDate between '" & _ReportParamFromDate.ToString("yyyy/MM/dd") & "' and '" & _ReportParamToDate.ToString("yyyy/MM/dd") & "') and (CompanyID in (" & companyid & ")) group by AcTrnasID;"

            dTble = _Services.ExecuteQuery(mySql, _CONN).Tables(0)
            If dTble.Rows.Count > 0 Then
                dr = Val(dTble.Rows(0).Item("dr"))
                cr = Val(dTble.Rows(0).Item("cr"))
                bal = Val(dTble.Rows(0).Item("bal"))
            Else
                dr = 0
                cr = 0
                bal = 0
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetCompanyTotalDrCrBal]" & vbCrLf & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dTble.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' True when bill billid is dated before the report's from-date, or was created before it when
    ''' the report is entry-date wise. DoEvents lets the UI keep responding when this is called once
    ''' per bill in a long loop.
    ''' </summary>
    Private Function IsthisOldPayment(ByVal billid As Integer) As Boolean
        IsthisOldPayment = False
        Dim mySql As String = ""
        Try
            If _ReportParamEntryDateWise Then
                mySql = "select TrnasID from billmaster where (CreatedOn<'" & _ReportParamFromDate.ToString("yyyy/MM/dd") & "') and (TrnasID=" & billid & ");"
            Else
                mySql = "select TrnasID from billmaster where (BillDate<'" & _ReportParamFromDate.ToString("yyyy/MM/dd") & "') and (TrnasID=" & billid & ");"
            End If
            IsthisOldPayment = _Services.ExecuteQuery(mySql, _CONN).Tables(0).Rows.Count > 0
            System.Windows.Forms.Application.DoEvents()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[IsthisOldPayment]" & vbCrLf & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Totals, for bills of MenuType 10001 with upd '0' in the selected companies that fall before
    ''' the from-date (by creation date when entry-date wise): BilAmt is the summed NetAmount, and
    ''' BilBal is NetAmount plus TOT_AL minus RG_AMT, RG_PAID and RecPayAmount. Example: 1000 + 50 −
    ''' 20 − 30 − 700 = 300. Both outputs are zeroed first, so no matching bills leaves them at 0.
    ''' </summary>
    Private Sub GetTotalBillBalAmts(ByRef BilAmt As Double, ByRef BilBal As Double)
        Dim mySql As String = ""
        Dim dTble As DataTable = New DataTable
        Try
            BilAmt = 0
            BilBal = 0
            ' A Nothing company list becomes "", which splits into one empty item that Val turns
            ' into "0", so the IN list is never empty.
            Dim companyIds As String = String.Join(",", If(_ReportParamSelectedCompanies, "").Split(","c).Select(Function(s) Fix(Val(s)).ToString(CultureInfo.InvariantCulture)))
            If _ReportParamEntryDateWise = False Then
                mySql = "select sum(NetAmount) as BAMT,((((sum(billmaster.NetAmount) + sum(billmaster.TOT_AL)) - sum(billmaster.RG_AMT)) - sum(billmaster.RG_PAID)) - sum(billmaster.RecPayAmount))  AS BAL" &
                                    " from billmaster where (MenuType=10001) and (upd='0') and (CoID in (" & companyIds & "))" &
                                    " and (BillDate<'" & _ReportParamFromDate.ToString("yyyy/MM/dd") & "') group by MenuType;"
            Else
                mySql = "select sum(NetAmount) as BAMT,((((sum(billmaster.NetAmount) + sum(billmaster.TOT_AL)) - sum(billmaster.RG_AMT)) - sum(billmaster.RG_PAID)) - sum(billmaster.RecPayAmount))  AS BAL" &
                                    " from billmaster where (MenuType=10001) and (upd='0') and (CoID in (" & companyIds & "))" &
                                    " and (CreatedOn<'" & _ReportParamFromDate.ToString("yyyy/MM/dd") & "') group by MenuType;"
            End If
            dTble = _Services.ExecuteQuery(mySql, _CONN).Tables(0)
            If dTble.Rows.Count > 0 Then
                BilAmt = dTble.Rows(0).Item("BAMT")
                BilBal = dTble.Rows(0).Item("BAL")
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetTotalBillBalAmts]" & vbCrLf & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dTble.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Turns each add/less description into an identifier-like name: it adds a leading underscore,
    ''' replaces spaces with underscores, and strips brackets and periods. A NULL description
    ''' becomes _OTHERS. Example: "Freight Chg." becomes "_Freight_Chg". Both an empty result and an
    ''' error return Nothing, not an empty table, so callers must test for Nothing.
    ''' </summary>
    Private Function GetAddLessMaster() As DataTable
        GetAddLessMaster = New DataTable
        Dim mySql As String = ""
        Try
            mySql = "select IFNULL(CONCAT('_',REPLACE(REPLACE(REPLACE(REPLACE(addless_master.ALDescptn,' ','_'),'[',''),']',''),'.','')),'_OTHERS') as ALDESC from addless_master order by ALDescptn;"
            GetAddLessMaster = _Services.ExecuteQuery(mySql, _CONN).Tables(0)
            If GetAddLessMaster.Rows.Count <= 0 Then
                GetAddLessMaster = Nothing
            End If
        Catch ex As Exception
            GetAddLessMaster = Nothing
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetAddLessMaster]" & vbCrLf & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

End Class
