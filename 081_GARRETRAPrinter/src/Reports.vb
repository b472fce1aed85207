' Declares the report classes as XtraReport subclasses. All but the last three add nothing of
' their own, so each of those starts with no bands or controls and shows only what its caller puts
' into it. The three final-accounts reports are different: each constructor calls
' ReportBands.AddTwoSidedBands with a code and two side captions, so their bands exist as soon as
' the object is created, before any data is bound. Those three share one builder and differ only
' in the arguments they pass.
Imports DevExpress.XtraReports.UI

' The report classes that Printer (PrintData) binds its data to. Their designer files did not come
' down with the part: each report takes its layout from the .repx file that PrintReport loads from
' the model's Reports folder (ReportLayoutRepxFileName), and prints its DataSource with it; with
' no file named, PrintReport lays it out over its data (ReportBands).
Public Class repAGACCHECKLIST
    Inherits XtraReport
End Class
Public Class repAGCOMMLIST
    Inherits XtraReport
End Class
Public Class repAGDDR
    Inherits XtraReport
End Class
Public Class repAGDEALING
    Inherits XtraReport
End Class
Public Class repAGDISPATCHREP
    Inherits XtraReport
End Class
Public Class repAGFINAL
    Inherits XtraReport
End Class
Public Class repAGPENDINGLIST
    Inherits XtraReport
End Class
Public Class repAGPOPENDING
    Inherits XtraReport
End Class
Public Class repAGPaymentList
    Inherits XtraReport
End Class
Public Class repAGREGITER
    Inherits XtraReport
End Class
Public Class repAGRGDISPATCH
    Inherits XtraReport
End Class
Public Class repAGRGPAIDPENDING
    Inherits XtraReport
End Class
Public Class repAGVHB2B
    Inherits XtraReport
End Class
Public Class repANALYSIS_YEAR
    Inherits XtraReport
End Class
Public Class repBROKENTRY
    Inherits XtraReport
End Class
Public Class repCARTONPENDING
    Inherits XtraReport
End Class
Public Class repCHALLANREPO
    Inherits XtraReport
End Class
Public Class repCONFLDGR
    Inherits XtraReport
End Class
Public Class repDATACHEKERROR
    Inherits XtraReport
End Class
Public Class repDATAINSPEC
    Inherits XtraReport
End Class
Public Class repDESGLOTSTOCK
    Inherits XtraReport
End Class
Public Class repDESGMENU2MENUSTK
    Inherits XtraReport
End Class
Public Class repDESIGNMSTR
    Inherits XtraReport
End Class
Public Class repDIAGNOSISREG
    Inherits XtraReport
End Class
Public Class repEWAYBILL
    Inherits XtraReport
End Class
Public Class repGSTR1SUMRY
    Inherits XtraReport
End Class
Public Class repGSTR2RECON
    Inherits XtraReport
End Class
Public Class repGSTR3B
    Inherits XtraReport
End Class
Public Class repGSTR3B_SUPPLY
    Inherits XtraReport
End Class
Public Class repHANDWRKPEND
    Inherits XtraReport
End Class
Public Class repINWOUTPEND
    Inherits XtraReport
End Class
Public Class repITEMMASTER
    Inherits XtraReport
End Class
Public Class repJOURNALREG
    Inherits XtraReport
End Class
Public Class repLABELPRINT
    Inherits XtraReport
End Class
Public Class repMONTHITEMSTOCK
    Inherits XtraReport
End Class
Public Class repNOTEPAD
    Inherits XtraReport
End Class
Public Class repNOTEPADREPORT
    Inherits XtraReport
End Class
Public Class repPAYBILLDETAILS
    Inherits XtraReport
End Class
Public Class repPCARDREPORT
    Inherits XtraReport
End Class
Public Class repPOSTREG
    Inherits XtraReport
End Class
Public Class repPROMSTBARCOD
    Inherits XtraReport
End Class
Public Class repPURCHORDERSTOCK
    Inherits XtraReport
End Class
Public Class repRETPARTYITMSTOCK
    Inherits XtraReport
End Class
Public Class repSALESORDERSTOCK
    Inherits XtraReport
End Class
Public Class repSTOCK_ACCOUNTS
    Inherits XtraReport
End Class
Public Class repSTUDENTMST
    Inherits XtraReport
End Class
Public Class repSTUD_FEE_LIST
    Inherits XtraReport
End Class
Public Class repTDSCHALAN
    Inherits XtraReport
End Class
Public Class repTDS_REG
    Inherits XtraReport
End Class
Public Class repTODAYSBAL
    Inherits XtraReport
End Class
Public Class repUserActionLog
    Inherits XtraReport
End Class
Public Class repVAT201FORM
    Inherits XtraReport
End Class
Public Class repYARNPRODREPORT
    Inherits XtraReport
End Class
Public Class repYARNPRODUCTION
    Inherits XtraReport
End Class
Public Class rpAGRGDISPVHPRINT
    Inherits XtraReport
End Class
' The final accounts of Finalize Accounts: two sides over the tables it hands over (ReportBands).
Public Class xtraBALSHEET
    Inherits XtraReport
    ''' <summary>
    ''' This parameterless constructor is the one that creating the report with New runs, so every
    ''' instance made that way has the two-sided bands.
    ''' </summary>
    Public Sub New()
        ' The code "BS" is passed through as given. LIABILITIES goes first and ASSETS second;
        ' swapping them swaps what AddTwoSidedBands receives as each side.
        ReportBands.AddTwoSidedBands(Me, "BS", "LIABILITIES", "ASSETS")
    End Sub
End Class
Public Class xtraPROLOSSAC
    Inherits XtraReport
    Public Sub New()
        ' This is the same call as the balance sheet, with EXPENDITURE first and INCOME second.
        ' Only "PL" sets it apart from the trading account below, which passes the same two
        ' captions.
        ReportBands.AddTwoSidedBands(Me, "PL", "EXPENDITURE", "INCOME")
    End Sub
End Class
Public Class xtraTRADINGAC
    Inherits XtraReport
    Public Sub New()
        ' This matches xtraPROLOSSAC except for the code "TR", so a change to the captions of one
        ' should be weighed for the other.
        ReportBands.AddTwoSidedBands(Me, "TR", "EXPENDITURE", "INCOME")
    End Sub
End Class
