Imports GARRETRA.Common.Enumerations

''' <summary>
''' The GST report tabs whose Cases PrintData (Printer.PrintData.vb) compares with _PRINTMODEL. Each value
''' is the value of the print model of the same report (the same Reports folder in
''' SetReportPath), so the Case runs for that model.
''' </summary>
Friend Enum sBillTabID
    REP_GST_REG = PRINTMODEL.GSTREG
    REP_GST_INVOICE_PRINT = PRINTMODEL.GSTR1
    REP_GSTR3B_REPORT = PRINTMODEL.GSTR3B
    REP_GSTR2_RECON = PRINTMODEL.GST2RCLVH
    REP_EWAYBILL = PRINTMODEL.EWAYBILL
    REP_GST1_SUMRY = PRINTMODEL.GSTR1SUM
End Enum
