' Opens an existing bill in the sales form when its voucher number is already in use, and wires a
' few refresh and grid handlers. LoadBillfromVhBill moves navigation to the typed voucher number
' and releases this form's voucher and edit-mode reservations before asking the user. The bill is
' loaded through PrepareToLoadExistedBill with the LOADING flag raised, and the method ends with a
' full RefreshAllData.
Imports GARRETRA
Imports GARRETRA.Common
Imports C1.Win
Imports GARRETRA.sales.GridLister
Imports MySql.Data.MySqlClient
Imports RaldaDor.Services
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports PrintDocument.ConstantParameters
Imports GARRETRA.Customer.Interface
Imports PrintDocument

Partial Public Class salesfrm
    Inherits System.Windows.Forms.Form

#Region " Private Variables"



#End Region

#Region "IDs Of Form"

    Private Sub LoadBillfromVhBill(ByVal billid As Integer)
        Try
            _ComnFunc.MoveBetweenVouchers(0, comfunc.MoveTo.VouchNo,
                                     Me.txt_VucherNo.Text, Me._mnuType,
                                      Me._CompanyID, Me.Tag, Me._DSerial, conn,
                                      Me.btn_Previous, Me.btn_Next, Nothing, Nothing)


            ' Both reservations are released before the prompt, so they are freed even if the user
            ' declines to open the voucher.
            Services.ReleaseVoucherReservation(Me.Tag, Me._DSerial, conn)
            Services.ReleaseEditModeReserveations(Me.Tag, Me._DSerial, Me._mnuType, conn)
            Me.ErrProvdr.SetError(Me.txt_Account, "")

            If MessageBox.Show("Voucher already exist. Do you want to open it?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                ' Both branches load the bill the same way and differ only in where focus lands:
                ' the first cell of flx_Misc when despatch details are allowed, otherwise the
                ' print button.
                If ALLOW_DESPATCH_DETAILS Then
                    Me.txt_Bill.Tag = billid
                    Me.txt_VucherNo.Text = GetVoucherNo(billid).ToString
                    ' LOADING stays True only while the bill loads, and the Catch also clears it
                    ' so a failing load does not leave it set.
                    LOADING = True

                    Me.PrepareToLoadExistedBill()
                    LOADING = False

                    Me.flx_Misc.Row = 0
                    Me.flx_Misc.Col = 1
                    Me.flx_Misc.Focus()
                Else
                    Me.txt_Bill.Tag = billid
                    Me.txt_VucherNo.Text = GetVoucherNo(billid).ToString
                    LOADING = True

                    Me.PrepareToLoadExistedBill()
                    LOADING = False
                    Me.btn_Print.Focus()

                End If
            End If

            ' This runs whether or not the user chose to open the voucher.
            Me.RefreshAllData(EumRefresh.All)

        Catch ex As Exception
            LOADING = False
            Exceptions(ex.Message, "LoadBillfromVhBill")
        End Try
    End Sub

#End Region



    Private Sub RefreshALDescriptionListToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RefreshALDescriptionListToolStripMenuItem.Click
        Me.RefreshAllData(EumRefresh.EntryType)

    End Sub

    Private Sub RecalculateWithDefaultvaluesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RecalculateWithDefaultvaluesToolStripMenuItem.Click
        Me.RefreshAllData(EumRefresh.EntryType)
        CalculateNETAmount(True)

    End Sub

    Private Sub btn_Refresh_Click(sender As Object, e As EventArgs) Handles btn_Refresh.Click
        ' The format comes from the company's decimal count: 2 gives Space(2), which becomes "00"
        ' and then "0.00", while 0 gives "0." with no decimal digits.
        COMPANY_DESIMALS_FORMAT = "0." & Replace(Space(Services.GetCoDesimalsUsed(Me._CompanyID, conn)), " ", "0")
        Me.RefreshAllData(EumRefresh.All)
        Me.SetItemCodeList()

    End Sub

    Private Sub flx_ItemList_Leave(sender As Object, e As EventArgs) Handles flx_ItemList.Leave
        Me.ShowItemLister(False)
    End Sub
End Class
