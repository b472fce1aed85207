Imports System.IO
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors

' Members of comfunc that the printing part (082: print dialog, preview, GetData) calls.
Partial Public Class comfunc

    ''' <summary>
    ''' Writes a number or code in blocks of pBlockSize characters with pSpaces spaces between
    ''' them, e.g. ("123456789012", 4, 1) gives "1234 5678 9012" (e-way bill numbers, GSTINs).
    ''' </summary>
    Public Function SplitStringInBlocks(ByVal pValue As Object, ByVal pBlockSize As Integer, ByVal pSpaces As Integer) As String
        Dim s As String = If(pValue Is Nothing OrElse IsDBNull(pValue), "", pValue.ToString.Trim)
        If pBlockSize <= 0 OrElse s.Length <= pBlockSize Then Return s
        Dim parts As New List(Of String)
        For i As Integer = 0 To s.Length - 1 Step pBlockSize
            parts.Add(s.Substring(i, Math.Min(pBlockSize, s.Length - i)))
        Next
        Return String.Join(New String(" "c, Math.Max(pSpaces, 0)), parts)
    End Function

    ''' <summary>
    ''' The folder under Reports that holds the layouts (.repx) of a print model; the preview
    ''' (GARRETRA.Printing.frmPreview) loads the chosen layout from the same folder.
    ''' </summary>
    Public Function GetRepxFolder(ByVal pPrintModel As Enumerations.PRINTMODEL) As String
        Select Case pPrintModel
            Case Enumerations.PRINTMODEL.INVOICE : Return "Invoices"
            Case Enumerations.PRINTMODEL.SALECHALLAN : Return "Salechln"
            Case Enumerations.PRINTMODEL.SALEORDER : Return "Orders"
            Case Enumerations.PRINTMODEL.PURCHASEORDER : Return "POrders"
            Case Enumerations.PRINTMODEL.RECEIPTPRNT, Enumerations.PRINTMODEL.RECEIPTPRNT_WITHPART : Return "Receipts"
            Case Enumerations.PRINTMODEL.PAYMENTPRNT, Enumerations.PRINTMODEL.PAYMENTPRNT_WITHPART : Return "Payment"
            Case Enumerations.PRINTMODEL.MILLCHALLAN : Return "MilChlan"
            Case Enumerations.PRINTMODEL.MILLINWARD : Return "MilInwrd"
            Case Enumerations.PRINTMODEL.JOBCHALLAN : Return "JobChalan"
            Case Enumerations.PRINTMODEL.JOBINWARD : Return "JobInwChalan"
            Case Enumerations.PRINTMODEL.LEDGER : Return "Ledger"
            Case Enumerations.PRINTMODEL.PACKINGSLIP : Return "PSlip"
            Case Enumerations.PRINTMODEL.SALESRETURN : Return "SRetrun"
            Case Enumerations.PRINTMODEL.PURCHASERETURN : Return "PRetrun"
            Case Enumerations.PRINTMODEL.RETAIL_BARCODE : Return "Barcodes"
            Case Enumerations.PRINTMODEL.AG_PAY_VHER, Enumerations.PRINTMODEL.AG_PAY_VHER_SINGLE_SIDE : Return "AGPAYVH"
            Case Enumerations.PRINTMODEL.SALECHALLAN_TAKA : Return "SalechlnTaka"
            Case Enumerations.PRINTMODEL.GREYPBILL : Return "GREYPBIL"
            Case Enumerations.PRINTMODEL.GREYPRETURN : Return "GREYPRETURN"
            Case Enumerations.PRINTMODEL.CUTTING : Return "CUTNGVHER"
            Case Enumerations.PRINTMODEL.PATIENTCARD : Return "PCARD"
            Case Enumerations.PRINTMODEL.DIAGNOSIS : Return "DIAGNOSIS"
            Case Enumerations.PRINTMODEL.MULTI_JRNL_VH : Return "MLTIJRNLVH"
            Case Enumerations.PRINTMODEL.JOBINVOICE : Return "JOBINVOICE"
        End Select
        Return pPrintModel.ToString
    End Function

    ''' <summary>
    ''' Fills pCombo with the layouts (.repx file names) of the print model's Reports folder
    ''' (creating the folder when missing), a blank first entry standing for the report's own
    ''' design when pAddBlank. It then selects the party's own layout when one is given and
    ''' listed, else the default saved for the menu and company ("LAYOUT;OPTION"): a saved option
    ''' also selects that print option in pOptions (bank slip, voucher, cheque) when the caller
    ''' asked for none (pPrintOption below 0).
    ''' </summary>
    Public Sub LoadRepxLayouts(ByVal pCombo As ComboBoxEdit, ByVal pOptions As RadioGroup, ByVal pPrintModel As Enumerations.PRINTMODEL,
                               ByVal pMenuType As Integer, ByVal pCompanyID As Integer, ByVal mySqlConn As MySqlConnection,
                               Optional ByVal pPrintOption As Enumerations.PRINTOPTION = Enumerations.PRINTOPTION.NONE,
                               Optional ByVal pPartyLayout As String = "", Optional ByVal pAddBlank As Boolean = True, Optional ByVal pSubFolders As Boolean = False)
        Try
            Dim dir As String = Path.Combine(My.Application.Info.DirectoryPath, "Reports", GetRepxFolder(pPrintModel))
            If Not Directory.Exists(dir) Then Directory.CreateDirectory(dir)
            Dim files As New List(Of String)
            For Each f As String In Directory.GetFiles(dir, "*.repx", If(pSubFolders, SearchOption.AllDirectories, SearchOption.TopDirectoryOnly))
                files.Add(f.Substring(dir.Length).TrimStart(Path.DirectorySeparatorChar, "\"c))
            Next
            files.Sort(StringComparer.OrdinalIgnoreCase)
            With pCombo.Properties.Items
                .BeginUpdate()
                .Clear()
                If pAddBlank Then .Add("")
                For Each f As String In files
                    .Add(f)
                Next
                .EndUpdate()
            End With
            Dim chosen As String = ""
            If pPartyLayout IsNot Nothing AndAlso pPartyLayout.Trim.Length > 0 Then
                chosen = files.FirstOrDefault(Function(f) String.Equals(f, pPartyLayout.Trim, StringComparison.OrdinalIgnoreCase))
            End If
            If String.IsNullOrEmpty(chosen) Then
                Dim saved As String() = GetDefaultPrintFormat(pMenuType, pCompanyID, mySqlConn, "WIN", CInt(pPrintOption), True).Split(";"c)
                chosen = files.FirstOrDefault(Function(f) String.Equals(f, saved(0).Trim, StringComparison.OrdinalIgnoreCase))
                If pOptions IsNot Nothing AndAlso CInt(pPrintOption) < 0 AndAlso saved.Length > 1 AndAlso Val(saved(1)) >= 0 AndAlso Val(saved(1)) < pOptions.Properties.Items.Count Then
                    If pOptions.SelectedIndex <> CInt(Val(saved(1))) Then pOptions.SelectedIndex = CInt(Val(saved(1)))
                End If
            End If
            If Not String.IsNullOrEmpty(chosen) Then
                pCombo.Text = chosen
            ElseIf pCombo.Properties.Items.Count > 0 Then
                pCombo.SelectedIndex = 0
            End If
        Catch ex As Exception
            ShowError("LoadRepxLayouts", ex)
        End Try
    End Sub

    ''' <summary>
    ''' The preview's form of SendWhatsApp (GARRETRA.Printing.frmPreview): queues the exported
    ''' document pFile for the party through the sender of the WhatsApp settings and returns the
    ''' sender's answer ("Queued"), or "" when nothing was sent.
    ''' </summary>
    Public Function SendWhatsApp(ByVal pParent As Form, ByVal pSendTo As Enumerations.MessageReportSendTo, ByVal pBillID As Integer, ByVal pPartyID As Integer,
                                 ByVal pText As String, ByVal pFile As String, ByVal mySqlConn As MySqlConnection,
                                 ByRef pWhatsAppType As Integer, ByRef pToken As String, ByRef pDocFullPath As String, ByRef pKeyDir As String, ByRef pDocDir As String,
                                 ByRef pInstanceID As Integer, ByVal pShowMessage As Boolean) As String
        Dim status As Object = 0, api As Object = Nothing, tag As Object = Nothing, link As Object = Nothing, response As Object = "", recipient As Object = Nothing
        Dim cancelled As Boolean = False
        Dim file As String = pFile
        If file IsNot Nothing AndAlso Not Path.IsPathRooted(file) AndAlso pDocDir IsNot Nothing AndAlso pDocDir.Trim.Length > 0 Then file = Path.Combine(pDocDir, file)
        If SendWhatsApp(pParent, pSendTo, pBillID, pPartyID, pText, file, mySqlConn, status, api, tag, link, response, recipient, cancelled, "", "", Enumerations.MessageOption.EXPORT_ONLY) Then
            pDocFullPath = file
            Return CStr(response)
        End If
        If pShowMessage AndAlso response IsNot Nothing Then XtraMessageBox.Show(CStr(response), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Return ""
    End Function
End Class
