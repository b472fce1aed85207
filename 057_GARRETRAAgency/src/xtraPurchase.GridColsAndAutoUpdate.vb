' Ties the purchase grid to stored supplier/customer terms and drives a batch re-save of purchase
' vouchers. GetSuppCustTerms reads the supplier and customer ids from one flxEntry row and looks
' up their terms in terms_ag. StartAutoUpdate reads the voucher list, then for each voucher picks
' a bill through xtrabilllist and passes it through LoadBill and SaveData. The AUTO_UPDATE and
' CANCEL_AUTO_UPDATE flags are shared with the rest of the form to mark and stop that batch.
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Input
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Mask
Imports DevExpress.XtraEditors.Mask.Design
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraLayout.Customization
Imports GARRETRA.Agency.Validation
Imports GARRETRA.Core
Imports MySql.Data.MySqlClient
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports GARRETRA.Listers.Product

Partial Public Class xtraPurchase
    Inherits DevExpress.XtraEditors.XtraForm

    Private Structure flxcol
        Dim srno As Integer
        Dim vhno As Integer
        Dim cust As Integer
        Dim custid As Integer
        Dim custgrpid As Integer
        Dim com As Integer
        Dim comid As Integer
        Dim supp As Integer
        Dim suppid As Integer
        Dim supgrpid As Integer
        Dim bill As Integer
        Dim bdt As Integer
        Dim pcs As Integer
        Dim qty As Integer
        Dim gamt As Integer
        Dim rddisc As Integer
        Dim gst As Integer
        Dim amt As Integer
        Dim lrno As Integer
        Dim lrdt As Integer
        Dim cases As Integer
        Dim item As Integer
        Dim tranport As Integer
        Dim slipno As Integer
        Dim desti As Integer
        Dim terms As Integer
        Dim remark As Integer
        Dim billid As Integer
        Dim paid As Integer
        Dim disSaved As Integer
        Dim tallied As Integer
        Dim dhara As Integer
        Dim sDays As Integer
        Dim duedate As Integer
        Dim signrecd As Integer
    End Structure

    ''' <summary>
    ''' Returns the TERMS text for the supplier and customer ids in row iRow, or an empty string
    ''' when no row matches or the lookup fails.
    ''' </summary>
    Private Function GetSuppCustTerms(iRow As Integer) As String
        GetSuppCustTerms = ""
        Dim dt As New DataTable, SQL As String = ""
        Dim supp_id As Integer, cust_id As Integer
        Try
            ' Val turns a blank or non-numeric cell into 0, so such a row queries with an id of 0
            ' instead of raising an error.
            supp_id = Val(flxEntry.GetDataDisplay(iRow, flxcols.suppid))
            cust_id = Val(flxEntry.GetDataDisplay(iRow, flxcols.custid))

            SQL = "select TERMS from terms_ag where (SUP_ID=" & supp_id & ") and (CUST_ID=" & cust_id & ");"
            dt = _Services.ExecuteQuery(SQL, _CONN).Tables(0)
            ' If several rows share the pair, only the first returned is used.
            If dt.Rows.Count > 0 Then
                GetSuppCustTerms = dt.Rows(0).Item("terms")
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[GetSuppCustTerms]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            dt.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Re-saves every purchase voucher (menutype 10001) of the current company numbered from
    ''' txt_vhno upward, in ascending order, after the user confirms.
    ''' </summary>
    Private Function StartAutoUpdate() As Boolean
        StartAutoUpdate = False
        Dim SQL As String = "", dt As New DataTable
        Dim frm As xtrabilllist = Nothing
        Dim billid As Integer = 0
        Try
            AUTO_UPDATE = False
            SQL = "select voucherno from billmaster where (coid=" & _COMPANYID & ") and (menutype=10001) and " & _
            "(voucherno>=" & Val(txt_vhno.Text) & ") order by voucherno"
            dt = _COMNFNC.GetData(SQL, _CONN, False)

            If dt.Rows.Count > 0 Then
                If XtraMessageBox.Show("Are you sure you want to start auto update?", My.Application.Info.Title, MessageBoxButtons.YesNo, _
                           MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                    AUTO_UPDATE = True
                    CANCEL_AUTO_UPDATE = False
                    btnSave.Enabled = False
                    btnClose.Enabled = False

                    For Each dr As DataRow In dt.Rows
                        ' DoEvents lets pending UI events, such as one setting CANCEL_AUTO_UPDATE,
                        ' run between bills, so the loop can stop before the next voucher.
                        Application.DoEvents()
                        If CANCEL_AUTO_UPDATE Then Exit For
                        ' For example, with vouchers 12, 15 and 20 and txt_vhno at 14, the box
                        ' shows 15 and then 20 as each is processed.
                        txt_vhno.Text = Val(dr.Item("voucherno"))
                        frm = New xtrabilllist()
                        billid = frm.xShow(Me.MdiParent, Now.Date, _Services, _CONN, CInt(Val(txt_vhno.Text)))
                        ' A billid of 0 or less skips the voucher; SaveData runs only when
                        ' LoadBill reports True.
                        If billid > 0 Then
                            If LoadBill(billid) = True Then SaveData()
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            StartAutoUpdate = False
            XtraMessageBox.Show("[StartAutoUpdate]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' Runs after success, cancel or error alike, so the flags are reset and Save and Close
            ' become usable again.
            AUTO_UPDATE = False
            CANCEL_AUTO_UPDATE = True
            If Not IsNothing(dt) Then dt.Dispose()
            frm = Nothing
            btnSave.Enabled = True
            btnClose.Enabled = True
            Application.DoEvents()
        End Try
    End Function
End Class
