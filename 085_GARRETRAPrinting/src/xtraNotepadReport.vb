' Runs a notepad report form inside an MDI parent. The constructor opens one MySQL connection that
' the form keeps for its whole life, and xShow fills the filter combos and the layout list from it
' before showing the form. Preview, by button or F5, builds a where clause from the selected
' companies, cities, states, customers and suppliers and hands it with the chosen layout to
' Printer.Printer, which renders into the embedded preview control. Closing by button, F9 or the
' window runs CloseMe, which drops the helpers, disposes the form and closes the connection.
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraReports.UI
Imports GARRETRA.Common

Imports System.IO
Imports System.ComponentModel
Imports GARRETRA.Common.Enumerations

Public Class xtraNotepadReport


#Region "Variables"
    ''' <summary>
    ''' Folder searched for layout files, under the application directory; xShow creates it if
    ''' missing.
    ''' </summary>
    Private _REPXPATH As String
    Private _REPXFILE As String
    Private _REPTAG As Integer

    Private _Services As RaldaDor.Services.Fetch

    ''' <summary>
    ''' Opened once in the constructor and shared by SetCtrls, GetWhere's group lookups and each
    ''' Printer; closed only in CloseMe.
    ''' </summary>
    Private _CONN As MySqlConnection
    Private _CTRLBIND As ControlBindings
    Private _COMNFUNC As comfunc
    Private _DATASAVE As DataSaver
    Private _USERID As Integer
#End Region


#Region "Init"
    Public Sub New(ByVal databaseName As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _Services = New RaldaDor.Services.Fetch(databaseName)
        _COMNFUNC = New comfunc()
        _DATASAVE = New DataSaver()
        _CTRLBIND = New ControlBindings()

        'OPEN CONNECTION
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        ' On failure the form disposes itself at once, so a later xShow finds IsDisposed and
        ' returns without showing anything.
        Try
            _CONN.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CloseMe()
        End Try
    End Sub
    Public Sub xShow(ByVal parant As Form, ByVal UserID As Integer)
        If Me.IsDisposed Then Exit Sub
        MdiParent = parant
        ' Set before SetCtrls, which passes it to the company list.
        _USERID = UserID
        Text = "Notepad Report"


        _REPXPATH = My.Application.Info.DirectoryPath & "\Reports\NOTEPADREPORT"
        _REPXFILE = ""
        _REPTAG = -9910

        If Not Directory.Exists(_REPXPATH) Then Directory.CreateDirectory(_REPXPATH)
        SASPREVIEW.ShowMail = False


        SetCtrls()
        _COMNFUNC.LoadLayouts(CMB_LAYOUT, _REPXPATH, _REPXFILE, True, False, 0, Nothing, False)
        Show()
    End Sub
    Private Sub SetCtrls()
        Try
            _CTRLBIND.SetCompanyCheckedCmbList(CMB_COMPANY, 1, _CONN, _USERID, "", True, True, "")
            _CTRLBIND.SetAccountCheckedCmbList(CMB_CUSTOMER, _CONN, ACCOUNTTYPES.Customer, "")
            _CTRLBIND.SetAccountCheckedCmbList(CMB_SUPPLIER, _CONN, ACCOUNTTYPES.Supplier, "")
            _CTRLBIND.SetCityCheckedComboList(CMB_CITY, _CONN)
            _CTRLBIND.SetStateCheckedComboList(CMB_STATE, _CONN, False)

        Catch ex As Exception
            ' Only the method name is shown, not ex.Message, and any combos after the failing call
            ' stay unfilled.
            XtraMessageBox.Show("SetCtrls", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region "Cleaner"
    Private Sub CloseMe()
        Try
            _Services = Nothing

            _COMNFUNC = Nothing
            _DATASAVE = Nothing
            _CTRLBIND = Nothing
            Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            ' Placed in Finally so the connection still closes if Dispose throws; the checks skip
            ' a connection that is missing or already closed.
            If Not IsNothing(_CONN) Then If _CONN.State <> ConnectionState.Closed Then _CONN.Close()
        End Try
    End Sub
#End Region

#Region "Basic Events"
    Private Sub xtraLblPrint_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub
    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Close()
    End Sub
#End Region

#Region "Preview/ Print Events"
    Private Sub BTN_GEN_Click(sender As Object, e As EventArgs) Handles BTN_PREVIEW.Click
        PrintCall()
        SASPREVIEW.Select()
        SASPREVIEW.Focus()
    End Sub
    Private Sub PrintCall()
        Dim MYREPORT As Printer.Printer
        Try
            ' A new Printer is built for each preview, using the shared connection, the layout
            ' named in CMB_LAYOUT and GetWhere's clause.
            MYREPORT = New Printer.Printer(_CONN, PRINTMODEL.NOTEPAD_REPORT, 0, 0, 0)
            MYREPORT.ReportEmailBody = ""
            MYREPORT.ReportEmailSubject = ""
            MYREPORT.ReportLayoutComboboxEdit = CMB_LAYOUT
            MYREPORT.ReportLayoutRepxFileName = CMB_LAYOUT.Text
            MYREPORT.ReportParamTitle = "NOTEPAD REPORT"

            MYREPORT.ReportParamCompanyID = CMB_COMPANY.EditValue
            MYREPORT.ReportParamSelectedCompanies = CMB_COMPANY.EditValue

            MYREPORT.ReportParamWhere = GetWhere()

            ' Focus moves to the preview only when ReportPrint reports success.
            If (MYREPORT.ReportPrint(MdiParent, PrintMethod.PrintPreview, SASPREVIEW, True, 1)) Then
                SASPREVIEW.Focus()
            End If

        Catch ex As Exception
            ' GetWhere shows its own message and rethrows, so a failure there shows two messages
            ' before the report is abandoned.
            XtraMessageBox.Show("PrintCall", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            MYREPORT = Nothing
        End Try
    End Sub
    Private Function GetWhere() As String
        ' Starting with "(1=1)" lets each filter be appended with "and" whichever are set; with no
        ' filters every row matches. A filter is skipped when its combo text is blank, and its
        ' EditValue is spliced into the IN list as it stands.
        GetWhere = "where (1=1) "

        Try

            If CMB_COMPANY.Text.Trim().Length > 0 Then
                GetWhere &= "and notepad.coid in (" & CMB_COMPANY.EditValue & ") "
            End If
            If CMB_CITY.Text.Trim().Length > 0 Then
                GetWhere &= "and party.citycode in (" & CMB_CITY.EditValue & ") "
            End If
            If CMB_STATE.Text.Trim().Length > 0 Then
                GetWhere &= "and party.acstate in (" & CMB_STATE.EditValue & ") "
            End If


            If CMB_CUSTOMER.Text.Trim().Length > 0 Then
                If CHK_GRP_CUSTMR.Checked Then
                    ' With the group box checked, the IN list is whatever GetGroupAccounts returns
                    ' for the selected customers rather than the selection itself.
                    GetWhere &= " and (PARTY.TrnasID in (" & _COMNFUNC.GetGroupAccounts(CMB_CUSTOMER.EditValue, _CONN) & ")) "
                Else
                    GetWhere &= " and (PARTY.TrnasID in (" & CMB_CUSTOMER.EditValue & ")) "
                End If
            End If
            If CMB_SUPPLIER.Text.Trim().Length > 0 Then
                ' When customers are also checked, a party in either list matches, so both lists
                ' share one bracket joined with "or".
                Dim partyJoin As String = " and ("
                If CMB_CUSTOMER.Text.Trim().Length > 0 Then
                    ' Removes the trailing ") " of the customer part, reopening its bracket.
                    ' Example: " and (PARTY.TrnasID in (1,2)) " becomes " and (PARTY.TrnasID in
                    ' (1,2)", and the supplier part " or PARTY.TrnasID in (3)) " closes it again.
                    GetWhere = GetWhere.Substring(0, GetWhere.Length - 2)
                    partyJoin = " or "
                End If
                If CHK_GRP_SUPP.Checked Then
                    GetWhere &= partyJoin & "PARTY.TrnasID in (" & _COMNFUNC.GetGroupAccounts(CMB_SUPPLIER.EditValue, _CONN) & ")) "
                Else
                    GetWhere &= partyJoin & "PARTY.TrnasID in (" & CMB_SUPPLIER.EditValue & ")) "
                End If
            End If


        Catch ex As Exception
            XtraMessageBox.Show("GetWhere", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Throw
        End Try
    End Function
#End Region


    Private Sub xtraLblPrint_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Acts only on a bare F5 with no Ctrl, Shift or Alt, and clicks the button so the key
        ' behaves exactly like the button.
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.F5 Then
            BTN_PREVIEW.PerformClick()
        End If

        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.F9 Then
            BTN_CLOSE.PerformClick()
        End If
    End Sub

End Class
