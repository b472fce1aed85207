' Keeps the second, third and fourth day boxes at two, four and six times the first day value,
' recomputing on every edit of the first box and once when the form loads so the boxes agree
' before any edit.
Imports MySql.Data.MySqlClient
Imports MIVOTOR.SLCORE
Imports MIVOTOR.DBFactory
Imports XceedUtilWrapper
Imports GARRETRA.Users.Manager
Imports ReportHandler
Imports C1.Win.C1FlexGrid
Imports C1.C1PrintDocument
Imports C1.C1Preview

Partial Public Class frmAgeningRptAllComp90Days
    Inherits System.Windows.Forms.Form

    Private Sub TXT_DAY1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TXT_DAY1.TextChanged
        Try
            ' Val reads only the leading number, so text such as "abc" yields 0, and a zero or
            ' negative value zeroes all three boxes.
            If Val(TXT_DAY1.Text) <= 0 Then
                TXT_DAY2.Text = 0
                TXT_DAY3.Text = 0
                TXT_DAY4.Text = 0
            Else
                ' A first value of 15 gives 30, 60 and 90.
                TXT_DAY2.Text = Val(TXT_DAY1.Text) * 2
                TXT_DAY3.Text = Val(TXT_DAY1.Text) * 4
                TXT_DAY4.Text = Val(TXT_DAY1.Text) * 6
            End If
        Catch ex As Exception
            ' Any exception is reported in a message box rather than propagated out of the event.
            MessageBox.Show(ex.Message, "Day One Change")
        End Try
    End Sub

    ''' <summary>
    ''' Form Load Event Handler
    ''' </summary>
    Private Sub frmAgeningRpt90Days_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Val(TXT_DAY1.Text) <= 0 Then
            TXT_DAY2.Text = 0
            TXT_DAY3.Text = 0
            TXT_DAY4.Text = 0
        Else
            TXT_DAY2.Text = Val(TXT_DAY1.Text) * 2
            TXT_DAY3.Text = Val(TXT_DAY1.Text) * 4
            TXT_DAY4.Text = Val(TXT_DAY1.Text) * 6
        End If
    End Sub

    Private Sub txtFromDate_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtFromDate.Validating

    End Sub
End Class
