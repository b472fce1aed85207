' This partial form class manages the window lifecycle of a cutting card. The constructor stores
' the session identifiers and opens a MySQL connection. xShow attaches the form to an MDI parent
' and shows it only if CommonSettings succeeds. CloseMe releases the voucher and edit-mode
' reservations, then disposes the form and the connection. Closing goes through FormClosing, and
' keyboard shortcuts trigger the close, save, print and delete actions.
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports GARRETRA.Listers.clsListers
Imports GARRETRA.Common
Imports System.Windows.Forms


Partial Public Class xtraCutting
    Inherits DevExpress.XtraEditors.XtraForm

#Region "General Codes and Declarations"

    Public Sub New(ByVal databasename As String, ByVal CompanyID As Int32, ByVal AcYear As String, ByVal UserID As Int32, ByVal EPTID As Int32)

        InitializeComponent()
        _COMPANYID = CompanyID
        _USER_ID = UserID
        _EPT_ID = EPTID
        _AC_YEAR = AcYear
        _MENU_TYPE = 0
        _MENU_NAME = ""
        _MENU_AC_NAME = ""
        _EDITMODE = False
        _validator = New GARRETRA.Validators.verify
        _DATASAVER = New GARRETRA.Common.DataSaver
        _COMNFNC = New GARRETRA.Common.comfunc
        _Services = New RaldaDor.Services.Fetch(databasename)
        _CONN = New MySql.Data.MySqlClient.MySqlConnection(_Services.GetConnectionString)
        ' If opening the connection fails, CloseMe disposes the form before xShow can run, which
        ' is why xShow first checks IsDisposed.
        Try
            _CONN.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CloseMe()
        End Try
    End Sub

    Public Sub xShow(ByVal parant As Form, ByVal MenuName As String, ByVal MenuAcID As Integer, ByVal MenuType As Integer, ByVal MenuAcName As String)
        If Me.IsDisposed Then Exit Sub

        MdiParent = parant
        Me.Text = "Cutting Card Takawise"
        _MENU_TYPE = MenuType
        _MENU_NAME = MenuName
        _MENU_AC_NAME = MenuAcName

        TXT_BOOK.Text = _COMNFNC.GetAccountNameWithCode(MenuAcID, _CONN)
        ' Text shows the account name with its code, while Tag keeps the numeric account id.
        TXT_BOOK.Tag = MenuAcID

        If CommonSettings() Then
            Show()
            SetColWidth()
        Else
            CloseMe()
        End If

    End Sub

    Private Sub CloseMe()
        Try
            ' Any exception from these steps is swallowed so that closing still continues, and the
            ' Finally block disposes the connection in every case.
            Me._Services.ReleaseVoucherReservation(CInt(Me.Tag), Me._DSERIAL, Me._CONN)
            Me._Services.ReleaseEditModeReserveations(CInt(Me.Tag), Me._DSERIAL, Me._MENU_TYPE, Me._CONN)
            Me._DATASAVER = Nothing
            Me._COMNFNC = Nothing
            Me._validator = Nothing
            Me._Services = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            If Not IsNothing(_CONN) Then _CONN.Dispose()
        End Try
    End Sub

    Private Sub xtraCutting_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' In edit mode the form closes without asking for confirmation.
        If _EDITMODE = True Then
            e.Cancel = False
            CloseMe()
            Exit Sub
        End If

        ' Val returns 0 for blank or non-numeric text, so an empty field closes silently; a value
        ' such as "12" triggers a prompt whose default button is No, and answering No cancels the
        ' close.
        If Val(TXT_CST_INCOM_PCS.Text) <> 0 Then
            If XtraMessageBox.Show("You are about to close without saving data." + vbNewLine + "Are you sure you want to close?", My.Application.Info.Title + " - Confirm Close", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                e.Cancel = False
                CloseMe()
            Else
                e.Cancel = True
            End If
        Else
            CloseMe()
        End If

    End Sub

    Private Sub xtraCutting_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Each shortcut needs an exact modifier combination, so for example Ctrl+Shift+S does not
        ' save.
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F9 Then
            BTN_CLOSE.PerformClick()
        End If
        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.S Then
            BTN_SAVE.PerformClick()
        End If
        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.P Then
            BTN_PRINT.PerformClick()
        End If
        ' After a successful delete, clicking BTN_CLOSE either closes the form or clears it,
        ' depending on the button caption.
        If e.Control = False And e.Shift = True And e.Alt = True And e.KeyCode = Keys.Delete Then
            If Delete() = True Then
                XtraMessageBox.Show("Cutting Challan deleted successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                BTN_CLOSE.PerformClick()
            End If
        End If
    End Sub



    Private Function Delete() As Boolean
        ' A transaction id of zero means there is no saved challan, so nothing is deleted and the
        ' function returns False.
        Dim transid As Integer = Val(TXT_VHNO.Tag)
        Dim strSQLQuery As String = ""
        Dim blnDeleteSuccess As Boolean = False

        Try
            If transid <> 0 Then
                If XtraMessageBox.Show("Are you sure you want to delete this Cutting Challan?", My.Application.Info.Title + " - Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                    ' Both deletes run as one batch with a commit after each: the header row is
                    ' matched on trnasid and the detail rows on bilid, using the same id.
                    strSQLQuery = "delete from cutting where (trnasid=" & transid & "); commit;" _
                    & "delete from cutting_trans where (bilid=" & transid & "); commit;"
                    If _Services.ExecuteQuery(strSQLQuery, True, _CONN) = True Then
                        ' SetLotClearFlag(0) runs only when the batch succeeds.
                        SetLotClearFlag(0)
                        blnDeleteSuccess = True
                    End If
                End If
            End If


        Catch ex As Exception
            blnDeleteSuccess = False
            XtraMessageBox.Show("[Delete]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return blnDeleteSuccess
    End Function


    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        ' Converting the caption to upper case makes the comparison case-insensitive; any other
        ' caption clears the controls instead of closing the form.
        If BTN_CLOSE.Text.ToUpper = "CLOSE [F9]" Then
            Me.Close()
        Else
            Call ClearControl(True)
        End If

    End Sub


#End Region 'General Codes and Declarations


End Class
