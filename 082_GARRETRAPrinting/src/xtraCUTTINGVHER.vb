Imports DevExpress.XtraReports.UI

''' <summary>
''' The cutting voucher that frmPreview prints for the cutting entry (table CUTNGVHER of the
''' CUTTINGVOUCHER procedure, Reports\CUTNGVHER). Its designer file came down with only its
''' declarations: the built-in layout heads the voucher with the company, its title (_TITLE: the
''' voucher number and date) and the lot, item, design and party, then a line per cutting row with
''' the metres cut, pieces and shortage, and their totals.
''' </summary>
Partial Class xtraCUTTINGVHER

    Public Sub New()
        MyBase.New()
        _TITLE = New CalculatedField() With {.Name = "_TITLE", .DataMember = "CUTNGVHER", .Expression = "FormatString('CUTTING VOUCHER NO. {0} DT. {1:dd/MM/yyyy}', [VHNO], [VH_DATE])"}
        CalculatedFields.Add(_TITLE)
        GARRETRA.Printer.ReportBands.AddBands(Me, "CUTNGVHER", {"CO_NAME", "_TITLE", "LOTNO|LOT NO. {0}", "ITEM|ITEM : {0}", "DESIGN|DESIGN : {0}", "PARTY|PARTY : {0}"},
                                              {"SRNO", "DQTY|0.00", "FIN_QTY|0.00", "FIN_PCS|0.00", "FPCS|0.00", "FMTRS|0.00", "MSHORT|0.00", "SHRT_PER|0.00"},
                                              {"DQTY", "FIN_QTY", "FIN_PCS", "FPCS", "FMTRS", "MSHORT"})
    End Sub

End Class
