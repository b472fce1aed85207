' Reacts when the UBAR check box changes by calling ArrangeFlxColumn, and declares a structure
' whose fields are all integers.
Partial Public Class xtrastckentry
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub CHK_UBAR_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_UBAR.CheckedChanged
        ' Only a change to checked calls ArrangeFlxColumn; unchecking does nothing here.
        If CHK_UBAR.Checked = True Then
            ArrangeFlxColumn()
        End If
    End Sub

    Private Structure flxCols
        Public SRNO, STDBARCD, ITCODE, ITEMCODE, QGR, GODOWN, DESC1, DESC2, SCD As Integer
        Public CCD, PCS, QTY, RATE, AMOUNT, PRATE, SRATE, MRP, DBFID, FLG As Integer
        Public PARTY, BNO, RECUNIQ As Integer
    End Structure
End Class
