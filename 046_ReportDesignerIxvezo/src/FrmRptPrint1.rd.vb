''' <summary>
''' The DOS/report print dialog SlReport opens (SlReport.DosRptPrint): MIVOTOR's FrmRptPrint1, which
''' prints oDosPrint's rows (DOS) or oXceedGrid (report), opened for a company database, and holding
''' the report's page, grouping and letter settings that SlReport hands over.
''' </summary>
Public Class FrmRptPrint1
    Inherits MIVOTOR.FrmRptPrint1

    Public ReadOnly Database As String
    Public ReadOnly CompanyId As String
    Public dtPrintLetter As DataTable
    Public PrintGrp1Type As String = "B"
    Public PrintGrp2Type As String = "B"
    Public Heights As Integer = 65
    Public GroupChar As Integer = 135
    Public oGrid1 As Xceed.Grid.GridControl
    Public PrintLineGrp1 As Boolean = True
    Public dttable As DataTable
    Public nLetterPrint As Boolean
    Public nNo As Integer
    Public lDate As Boolean
    Public blncmd12 As Boolean
    Public blnPrintIndex As Boolean

    Public Sub New(ByVal cDatabase As String, ByVal cCompanyId As String)
        MyBase.New()
        Database = cDatabase
        CompanyId = cCompanyId
    End Sub
End Class
