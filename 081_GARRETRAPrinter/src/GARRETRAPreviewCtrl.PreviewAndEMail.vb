' Shows a DevExpress report in a print preview control and can mail a separately filtered copy of
' it to each distinct recipient found in its data. The host sets the report, layout folder, layout
' combo box, subject, body and company through write-only properties, and must then call
' GeneratePreview. SendEMail reads distinct key values from the report's DataSet using the column
' chosen in CMB_REPRTOF, and filters and rebuilds the report for each one. For each key,
' SetAccountMailData fills the shared recipient fields before Mailer sends, and the original
' filter is restored afterwards. ChangeLayout opens the report designer, reloads the most recently
' accessed .repx file and refreshes the layout combo.
Option Explicit On
Option Strict Off
Imports GARRETRA.Common
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraReports.UI
Imports MySql.Data.MySqlClient
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports System.Data
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraPrinting.Preview
Imports GARRETRA.Core.ReportProcessDAO
Imports GARRETRA.Validator.Interface
Imports System.Windows.Forms
Imports System.ComponentModel

Partial Public Class GARRETRAPreviewCtrl
    Inherits DevExpress.XtraEditors.XtraUserControl

    ''' <summary>
    ''' Company id passed unchanged to every Mailer.SendEmail call; it stays 0 unless SetCompanyID
    ''' is assigned.
    ''' </summary>
    Private _COMPANYID As Integer = 0
    Private _ShowMail As Boolean = True
    ''' <summary>
    ''' When True, layout files whose names contain "_DR" or "_CR" are excluded, both from the combo
    ''' list and from the last-saved lookup.
    ''' </summary>
    Private _FinalReportPrint As Boolean = False
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        comonfunc = New GARRETRA.Common.comfunc
        ' The send links start disabled and both combos start at index 0, so GetSendToColumn
        ' returns an empty name until the user picks a report-of entry.
        PBAR_PROCESS.EditValue = 0
        HLNL_SNDMAIL.Enabled = False
        HLNL_WAPP.Enabled = False
        HLNL_PDF.Enabled = False
        CMB_SENDTO.SelectedIndex = 0
        CMB_REPRTOF.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' SetXtraReportClass must be assigned before this call, because the print control is bound to
    ''' that report's PrintingSystem. The parent form and connection stored here are reused by every
    ''' later mail send.
    ''' </summary>
    Public Sub GeneratePreview(ByVal Parent As Form, ByVal mysqlconn As MySqlConnection)
        _Parent = Parent
        _mysqlconn = mysqlconn
        PBAR_PROCESS.BringToFront()
        PRINTCTRL.PrintingSystem = _XtraReport.PrintingSystem
        PRINTCTRL.Select()
        PRINTCTRL.Focus()
        ' Passing True asks DevExpress to build the pages in the background, so the preview fills
        ' while the UI stays responsive.
        _XtraReport.CreateDocument(True)
    End Sub

    Public WriteOnly Property ShowMail As Boolean
        Set(ByVal value As Boolean)
            _ShowMail = value
        End Set
    End Property
    Public WriteOnly Property SetSubject As String
        Set(ByVal value As String)
            _Subject = value
        End Set
    End Property

    Public WriteOnly Property SetBody As String
        Set(ByVal value As String)
            _Body = value
        End Set
    End Property

    Public WriteOnly Property SetCompanyID As Integer
        Set(ByVal value As Integer)
            _COMPANYID = value
        End Set
    End Property

    Public WriteOnly Property SetXtraReportClass As XtraReport
        Set(ByVal value As XtraReport)
            _XtraReport = value
        End Set
    End Property

    Public WriteOnly Property SetXtraReportClass2 As XtraReport
        Set(ByVal value As XtraReport)
            _XtraReport2 = value
        End Set
    End Property

    Public WriteOnly Property SetRepxFileFolder As String
        Set(ByVal value As String)
            _RepxFileFolder = value
        End Set
    End Property

    ''' <summary>
    ''' Optional: ChangeLayout refreshes the combo's items only when this has been set.
    ''' </summary>
    Public WriteOnly Property SetLayoutComboboxEdit As ComboBoxEdit
        Set(ByVal value As ComboBoxEdit)
            _CMBOXEDIT = value
        End Set
    End Property

    Public WriteOnly Property FinalReportPrint As Boolean
        Set(ByVal value As Boolean)
            _FinalReportPrint = value
        End Set
    End Property

    ''' <summary>
    ''' Rebuilds the combo items from the .repx files directly in _RepxFileFolder, with a leading
    ''' blank entry and each name upper-cased without its extension. For example, "Invoice_DR.repx"
    ''' is listed as "INVOICE_DR" unless _FinalReportPrint is set. If the folder holds no .repx
    ''' files, the existing items are left untouched.
    ''' </summary>
    Private Sub SetLayoutCombo(ByVal LastSavedRepx As String)
        Dim folderInfo As System.IO.DirectoryInfo
        Dim files As System.IO.FileInfo()
        Dim itemColl As ComboBoxItemCollection = _CMBOXEDIT.Properties.Items
        Try
            folderInfo = New System.IO.DirectoryInfo(_RepxFileFolder)
            files = folderInfo.GetFiles("*.repx", System.IO.SearchOption.TopDirectoryOnly)
            If files.Length > 0 Then
                itemColl.Clear()
                itemColl.Add("")
                For P As Integer = 0 To files.Length - 1
                    If _FinalReportPrint = True Then
                        If files(P).Name.Contains("_DR") = False And files(P).Name.Contains("_CR") = False Then
                            itemColl.Add(files(P).Name.Replace(".repx", "").ToUpper())
                        End If
                    Else
                        itemColl.Add(files(P).Name.Replace(".repx", "").ToUpper())
                    End If
                Next
                ' Selects the entry for the layout just loaded, normalised the same way as the
                ' list items so that the strings match.
                _CMBOXEDIT.SelectedItem = LastSavedRepx.ToUpper().Replace(".REPX", "")
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[SetLayoutCombo]" & vbNewLine & ex.Message,
                                My.Application.Info.Title,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Error)
        Finally
            folderInfo = Nothing
            files = Nothing
            itemColl = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Returns the upper-cased name of the .repx file with the greatest last-access time, skipping
    ''' "_DR"/"_CR" names when printing the final report. For example, A.repx read at 10:00 and
    ''' B.repx read at 11:00 gives "B.REPX". When times are equal, the earlier file in enumeration
    ''' order wins. The result is empty if no file qualifies or an error occurs.
    ''' </summary>
    Private Function GetLastSavedRepxFile(ByVal repFolder As String) As String
        Dim folderInfo As New System.IO.DirectoryInfo(repFolder)
        Dim files As System.IO.FileInfo() = folderInfo.GetFiles("*.repx")
        Dim latestDate As System.DateTime = System.DateTime.MinValue
        Dim _FileName As String = ""
        Try
            For Each repxFile As System.IO.FileInfo In files
                Dim _LastAccessTimeUtc As System.DateTime = repxFile.LastAccessTimeUtc
                If IsNothing(latestDate) Then
                    If _FinalReportPrint = True Then
                        If repxFile.Name.Contains("_DR") = False And repxFile.Name.Contains("_CR") = False Then
                            latestDate = _LastAccessTimeUtc
                            _FileName = repxFile.Name
                        End If
                    Else
                        latestDate = _LastAccessTimeUtc
                        _FileName = repxFile.Name
                    End If
                Else
                    If _LastAccessTimeUtc > latestDate Then
                        If _FinalReportPrint = True Then
                            If repxFile.Name.Contains("_DR") = False And repxFile.Name.Contains("_CR") = False Then
                                latestDate = _LastAccessTimeUtc
                                _FileName = repxFile.Name
                            End If
                        Else
                            latestDate = _LastAccessTimeUtc
                            _FileName = repxFile.Name
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            _FileName = ""
            XtraMessageBox.Show("[GetLastSavedRepxFile]" & vbNewLine & ex.Message,
                                My.Application.Info.Title,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Error)
        Finally
            folderInfo = Nothing
            files = Nothing
        End Try
        Return _FileName.ToUpper
    End Function
    ''' <summary>
    ''' Returns the distinct values of the send-to column as a one-column table; ToTable(True, …)
    ''' removes duplicates, so key values 5, 5, 7 yield rows 5 and 7. The three number-based choices
    ''' (indexes 4 to 6) return an empty table, so no mail is sent for them.
    ''' </summary>
    Private Function GetUniqueData() As DataTable
        Dim Ds As New DataSet
        Dim DT As New DataTable
        Dim _UNqColStr As String = ""
        Try
            _UNqColStr = GetSendToColumn()
            If Not _UNqColStr = "CO_OWNER_NUMBER" AndAlso Not _UNqColStr = "CA_NUMBER" AndAlso Not _UNqColStr = "SALESMAN_NUMBER" Then
                Ds = _XtraReport.DataSource
                ' At index 0 the column name is empty, so this check fails and the "not found"
                ' message is shown instead.
                If Ds.Tables(0).Columns.Contains(_UNqColStr) Then
                    DT = Ds.Tables(0).DefaultView.ToTable(True, _UNqColStr)
                Else
                    XtraMessageBox.Show("Unique column " & "[" & _UNqColStr & "]" & " not found in the collection.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[GetUniqueData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(Ds) Then Ds.Dispose()
        End Try
        Return DT
    End Function

    ''' <summary>
    ''' Maps the CMB_REPRTOF index to a column in the report data; index 0 or any index not listed
    ''' gives an empty string.
    ''' </summary>
    Public Function GetSendToColumn() As String
        Dim _SendToColumn As String = ""
        Select Case CMB_REPRTOF.SelectedIndex
            Case 1
                _SendToColumn = "MSG_PARTY_ID"
            Case 2
                _SendToColumn = "MSG_AGENT_ID"
            Case 3
                _SendToColumn = "SPECIFY_NUMBER"
            Case 4
                _SendToColumn = "CO_OWNER_NUMBER"
            Case 5
                _SendToColumn = "CA_NUMBER"
            Case 6
                _SendToColumn = "SALESMAN_NUMBER"
        End Select
        Return _SendToColumn
    End Function
    ''' <summary>
    ''' Every send is gated by a Yes/No prompt whose default is No. The controls that could change
    ''' the report or start another send are disabled for the whole loop, and Finally re-enables
    ''' them whatever the outcome.
    ''' </summary>
    Private Sub SendEMail()
        Dim _MAILER As Mailer = Nothing
        Dim _DT As DataTable
        Dim _CancelEMailSend As Boolean = False
        Dim origFilter As String = _XtraReport.FilterString
        Try
            Me.Cursor = Cursors.WaitCursor
            If XtraMessageBox.Show("Are you sure you want to start sending E-Mail?",
                                       My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                ' The remaining statements use the column from GetSendToColumn, so CMB_REPRTOF is
                ' locked straight after this call to keep the selection fixed.
                _DT = GetUniqueData()
                CMB_REPRTOF.Enabled = False
                HLNL_CHGLAYOT.Enabled = False
                HLNL_SNDMAIL.Enabled = False
                HLNL_WAPP.Enabled = False
                PBAR_PROCESS.EditValue = 0
                ' DoEvents repaints the disabled controls and progress bar, because the loop runs
                ' on the UI thread.
                Application.DoEvents()
                If _DT.Rows.Count > 0 Then
                    PBAR_PROCESS.Properties.Maximum = _DT.Rows.Count
                    Dim ExportOptions As DevExpress.XtraPrinting.ExportOptions = _XtraReport.ExportOptions
                    ExportOptions.Email.Subject = _Subject
                    ExportOptions.Email.Body = _Body
                    ExportOptions.Pdf.DocumentOptions.Author = My.Application.Info.Title

                    For Each _ROW As DataRow In _DT.Rows
                        ' Builds a filter such as "[MSG_PARTY_ID]=5" and regenerates the document,
                        ' so the exported mail contains only that recipient's rows.
                        _XtraReport.FilterString = "[" & GetSendToColumn() & "]" & "=" & _ROW(0).ToString().Trim
                        _XtraReport.CreateDocument(True)
                        ' The key value must convert to Integer. A non-numeric key throws, which
                        ' ends the loop and goes to the Catch block.
                        SetAccountMailData(CInt(_ROW(0)))
                        ExportOptions.Email.RecipientName = _RecipientName
                        ExportOptions.Email.RecipientAddress = _RecipientAddress
                        ExportOptions.Email.RecipientAddressPrefix = _RecipientAddressPrefix
                        _MAILER = New Mailer()
                        ' A new Mailer is created for each recipient. If _CancelEMailSend is true
                        ' after the call, the jump to S0 skips the remaining recipients.
                        _MAILER.SendEmail(_Parent, _XtraReport, _mysqlconn, _COMPANYID, CStr(_ROW(0)), _CancelEMailSend)
                        PBAR_PROCESS.PerformStep()
                        Application.DoEvents()
                        If _CancelEMailSend Then GoTo S0
                    Next
                End If
            End If
S0:
        Catch ex As Exception
            XtraMessageBox.Show("[SendEMail]" & vbNewLine & ex.Message,
                                 My.Application.Info.Title,
                                 MessageBoxButtons.OK,
                                 MessageBoxIcon.Error)
        Finally
            _MAILER = Nothing
            PBAR_PROCESS.EditValue = 0
            CMB_REPRTOF.Enabled = True
            HLNL_CHGLAYOT.Enabled = True
            HLNL_SNDMAIL.Enabled = True
            ' The WhatsApp link's enabled state is read back from its Tag, so that Tag must hold a
            ' value that converts to Boolean.
            HLNL_WAPP.Enabled = CBool(HLNL_WAPP.Tag)
            ' The report is rebuilt only when a per-recipient filter was applied. This returns the
            ' preview to its original, unfiltered content without a needless regeneration.
            If _XtraReport.FilterString <> origFilter Then
                _XtraReport.FilterString = origFilter
                _XtraReport.CreateDocument(True)
            End If
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub ChangeLayout()
        Try
            Me.Cursor = Cursors.WaitCursor
            DevExpress.XtraReports.UI.XtraReportDesignerExtensions.ShowRibbonDesignerDialog(_XtraReport)
            ' After the designer closes, the layout with the most recent access time is treated as
            ' the one just saved.
            Dim _FileName As String = GetLastSavedRepxFile(_RepxFileFolder)
            ' If no .repx file qualifies, the current layout and the combo are left as they were.
            If Not _FileName.Trim().Length = 0 Then
                _XtraReport.LoadLayout(_RepxFileFolder & "\" & _FileName)
                _XtraReport.CreateDocument(True)
                If Not IsNothing(_XtraReport) Then _XtraReport.CreateDocument(True)
                If Not IsNothing(_CMBOXEDIT) Then SetLayoutCombo(_FileName)
            End If
        Catch ex As Exception
            XtraMessageBox.Show("ChangeLayout",
                                My.Application.Info.Title,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Warning)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub


    ''' <summary>
    ''' The recipient fields are cleared first, so an account with no matching row, or a failed
    ''' query, sends with empty values instead of the previous recipient's details. If several rows
    ''' come back, the last row wins. The address is lower-cased and the name upper-cased and
    ''' trimmed, while the prefix is always left empty.
    ''' </summary>
    Private Sub SetAccountMailData(ByVal accid As Integer)
        Dim DTMAILINFO As New DataTable
            Dim _Sqlstr As String = "select acname,acemail from accountmaster " & _
                             "where (trnasid=" & accid & ") group by trnasid;"
        Try
            _RecipientAddress = ""
            _RecipientAddressPrefix = ""
            _RecipientName = ""
            DTMAILINFO = ExecuteQuery(_Sqlstr)
            For Each _ROW As DataRow In DTMAILINFO.Rows
                _RecipientAddress = _ROW("acemail").ToString().ToLower
                _RecipientName = _ROW("acname").ToString().ToUpper.Trim
            Next
        Catch ex As Exception
            XtraMessageBox.Show("[SetAccountMailData]" & vbNewLine & ex.Message,
                                 My.Application.Info.Title & " - GARRETRA Printer",
                                 MessageBoxButtons.OK,
                                 MessageBoxIcon.Error)
        Finally
            If Not IsNothing(DTMAILINFO) Then DTMAILINFO.Dispose()
        End Try
    End Sub

End Class
