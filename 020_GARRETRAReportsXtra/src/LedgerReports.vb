Imports DevExpress.XtraReports.UI

''' <summary>
''' The built-in layouts of the three reports the final ledger and the account confirmation print.
''' The forms bind a DataSet to DataSource and may replace the layout with a saved .repx
''' (LoadLayout). finalLedger and confldgr read the table LEDGER (the company header columns CO_*,
''' the confirmation procedure's columns PARTY_ID, PARTY, PARTY_ADD, TRNDT, VHNO, BILL, PARTICULAR,
''' DRAMT, CRAMT, and the running BALANCE with its DRCR); xr_LIndex reads LINDEX (PRMKEY, AcName, ADDRESS, AcLPage, PERIOD).
''' </summary>
Friend Module LedgerReportLayout

    Friend Function AddLabel(ByVal pBand As Band, ByVal pText As String, ByVal pField As String, ByVal pX As Single, ByVal pY As Single,
                             ByVal pWidth As Single, Optional ByVal pFormat As String = "", Optional ByVal pBold As Boolean = False) As XRLabel
        Dim lbl As New XRLabel()
        lbl.Text = pText
        lbl.LocationFloat = New DevExpress.Utils.PointFloat(pX, pY)
        lbl.SizeF = New SizeF(pWidth, 20)
        If pBold Then lbl.Font = New Font("Tahoma", 9, FontStyle.Bold)
        If pField.Length > 0 Then lbl.DataBindings.Add(New XRBinding("Text", Nothing, pField, pFormat))
        pBand.Controls.Add(lbl)
        Return lbl
    End Function

    ''' <summary>
    ''' Report header with the company, a page header with the column captions, one group per
    ''' party (PARTY_ID) headed by its name and address, a detail line per ledger row with its
    ''' running balance Dr or Cr, and the party's debit and credit totals in the group footer with
    ''' its closing balance and DRCR (the party's side), which it returns.
    ''' </summary>
    Friend Function BuildLedgerLayout(ByVal pReport As XtraReport, ByVal pTitle As String) As GroupFooterBand
        Dim header As New ReportHeaderBand() With {.HeightF = 70}
        AddLabel(header, "", "LEDGER.CO_NAME", 0, 0, 650, "", True)
        AddLabel(header, "", "LEDGER.CO_ADD_JOINED", 0, 22, 650)
        AddLabel(header, pTitle, "", 0, 45, 650, "", True)

        Dim pageHeader As New PageHeaderBand() With {.HeightF = 22}
        AddLabel(pageHeader, "DATE", "", 0, 0, 70, "", True)
        AddLabel(pageHeader, "VH NO", "", 70, 0, 50, "", True)
        AddLabel(pageHeader, "BILL", "", 120, 0, 70, "", True)
        AddLabel(pageHeader, "PARTICULAR", "", 190, 0, 140, "", True)
        AddLabel(pageHeader, "DEBIT", "", 330, 0, 90, "", True)
        AddLabel(pageHeader, "CREDIT", "", 420, 0, 90, "", True)
        AddLabel(pageHeader, "BALANCE", "", 510, 0, 140, "", True)

        Dim group As New GroupHeaderBand() With {.HeightF = 44}
        group.GroupFields.Add(New GroupField("PARTY_ID"))
        AddLabel(group, "", "LEDGER.PARTY", 0, 0, 650, "", True)
        AddLabel(group, "", "LEDGER.PARTY_ADD", 0, 22, 650)

        Dim detail As New DetailBand() With {.HeightF = 20}
        AddLabel(detail, "", "LEDGER.TRNDT", 0, 0, 70, "{0:dd/MM/yyyy}")
        AddLabel(detail, "", "LEDGER.VHNO", 70, 0, 50)
        AddLabel(detail, "", "LEDGER.BILL", 120, 0, 70)
        AddLabel(detail, "", "LEDGER.PARTICULAR", 190, 0, 140)
        AddLabel(detail, "", "LEDGER.DRAMT", 330, 0, 90, "{0:0.00}")
        AddLabel(detail, "", "LEDGER.CRAMT", 420, 0, 90, "{0:0.00}")
        AddLabel(detail, "", "LEDGER.BALANCE", 510, 0, 140, "{0:0.00' Dr';0.00' Cr';0.00}")

        Dim footer As New GroupFooterBand() With {.HeightF = 22}
        AddLabel(footer, "TOTAL", "", 190, 0, 140, "", True)
        AddLabel(footer, "", "LEDGER.DRAMT", 330, 0, 90, "", True).Summary = New XRSummary(SummaryRunning.Group, SummaryFunc.Sum, "{0:0.00}")
        AddLabel(footer, "", "LEDGER.CRAMT", 420, 0, 90, "", True).Summary = New XRSummary(SummaryRunning.Group, SummaryFunc.Sum, "{0:0.00}")
        AddLabel(footer, "", "LEDGER.BALANCE", 510, 0, 100, "{0:0.00;0.00}", True)
        AddLabel(footer, "", "LEDGER.DRCR", 610, 0, 40, "", True)

        pReport.Bands.AddRange(New Band() {header, pageHeader, group, detail, footer})
        pReport.DataMember = "LEDGER"
        Return footer
    End Function

End Module

''' <summary>The final ledger: every ledger line of each party with its running balance.</summary>
Public Class finalLedger
    Inherits XtraReport

    Public Sub New()
        MyBase.New()
        BuildLedgerLayout(Me, "FINAL LEDGER")
    End Sub
End Class

''' <summary>
''' Confirmation of accounts: the ledger of each party followed by the request to confirm the
''' closing balance.
''' </summary>
Public Class confldgr
    Inherits XtraReport

    Public Sub New()
        MyBase.New()
        Dim footer As GroupFooterBand = BuildLedgerLayout(Me, "CONFIRMATION OF ACCOUNT")
        footer.HeightF = 67
        AddLabel(footer, "Kindly confirm the balance shown above as per your books of account.", "", 0, 22, 650)
        AddLabel(footer, "For", "LEDGER.CO_NAME", 400, 44, 250, "For {0}", True)
    End Sub
End Class

''' <summary>The ledger index: the paged accounts in name order with their ledger page numbers.</summary>
Public Class xr_LIndex
    Inherits XtraReport

    Public Sub New()
        MyBase.New()
        Dim header As New ReportHeaderBand() With {.HeightF = 45}
        AddLabel(header, "", "LINDEX.CO_NAME", 0, 0, 650, "", True)
        AddLabel(header, "", "LINDEX.PERIOD", 0, 22, 650, "LEDGER INDEX {0}")
        Dim detail As New DetailBand() With {.HeightF = 20}
        AddLabel(detail, "", "LINDEX.PRMKEY", 0, 0, 50)
        AddLabel(detail, "", "LINDEX.AcName", 50, 0, 250)
        AddLabel(detail, "", "LINDEX.ADDRESS", 300, 0, 280)
        AddLabel(detail, "", "LINDEX.AcLPage", 580, 0, 70)
        Bands.AddRange(New Band() {header, detail})
        DataMember = "LINDEX"
    End Sub
End Class
