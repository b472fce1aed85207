' Fills the main grid's remarks drop-down with the distinct remarks already stored for the current
' menu type, trimmed and uppercased, with a blank first choice.
Imports MySql.Data.MySqlClient
Imports C1.Win.C1Input
Imports C1.Win.C1FlexGrid
Imports Infragistics.Win
Imports GARRETRA.Listers
Imports GARRETRA.Messaging.Core
Imports PrintSample
Imports RaldaDor
Partial Public Class PaymentVoucherForm
    Inherits System.Windows.Forms.Form

    Private Sub GetRemarks()
        ' The leading pipe gives the list an empty first entry.
        Dim rem_combo As String = "|"
        Dim dts As DataTable = New DataTable
        Try
            ' Cleared first, so a failed query leaves no old choices.
            CType(flx_main.Cols(fcolMain.remarks), Column).ComboList = ""
            dts = Services.ExecuteQuery("SELECT DISTINCT recdtrn.`Remarks` FROM recdtrn WHERE recdtrn.`mnuType`=" & _mnuType, conn).Tables(0)
            For Each dtrow As DataRow In dts.Rows
                rem_combo += dtrow("Remarks").ToString.Trim.ToUpper & "|"
            Next
            ' Drops the trailing pipe: rows "a","b" build "|A|B|" and give "|A|B"; with no rows,
            ' "|" gives an empty list.
            CType(flx_main.Cols(fcolMain.remarks), Column).ComboList = Mid(rem_combo, 1, rem_combo.Length - 1)

        Catch ex As Exception
            Exceptions(ex.Message, "GetRemarks")
        End Try
    End Sub

End Class
