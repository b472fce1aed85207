' Asks Services.IsFinalized whether the company's accounts are finalized, then sets the form's
' buttons, statement check boxes, pictures and selected tab to match. grdcol groups Integer fields
' named after grid columns, in one set ending in 1 and one ending in 2.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Listers.Subs
Imports GARRETRA.Accounts.Ledger.Subs
Imports GARRETRA.Printer.Subs

Partial Public Class xtraFinalize
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Applies the matching UI state and also returns the finalized flag, so callers can branch on
    ''' it afterwards.
    ''' </summary>
    Private Function IsAccountFinazlied() As Boolean
        Dim RESULT As Boolean = False

        Try
            ' When finalized, removal is enabled and only the balance sheet stays enabled and
            ' checked.
            If Services.IsFinalized(COMPANY_ID, CONN) Then
                RESULT = True
                BTN_REMOVE.Enabled = True
                BTN_FINAL.Enabled = False
                CHK_TRADING.Enabled = False
                CHK_TRADING.Checked = False
                CHK_PL.Enabled = False
                CHK_PL.Checked = False
                CHK_BS.Enabled = True
                CHK_BS.Checked = True
                PIC_TRAD.Image = Nothing
                PIC_PL.Image = Nothing
                PIC_BS.Image = Nothing
                TABCTRL_DATA.SelectedTabPageIndex = 3
            Else
                ' When not finalized, trading is preselected, profit and loss and balance sheet
                ' are enabled but unchecked, and the first tab is shown.
                BTN_REMOVE.Enabled = False
                CHK_TRADING.Enabled = True
                CHK_TRADING.Checked = True
                CHK_PL.Enabled = True
                CHK_PL.Checked = False
                CHK_BS.Enabled = True
                CHK_BS.Checked = False
                TABCTRL_DATA.SelectedTabPageIndex = 0
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[IsAccountFinazlied]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return RESULT

    End Function

    ''' <summary>
    ''' Every field is an Integer and reads 0 until assigned.
    ''' </summary>
    Public Structure grdcol
        Public acgrp1 As Integer
        Public acgrp1_header As Integer
        Public particular1 As Integer
        Public amount1 As Integer
        Public schedule1 As Integer
        Public blank As Integer
        Public acgrp2 As Integer
        Public acgrp2_header As Integer
        Public particular2 As Integer
        Public amount2 As Integer
        Public schedule2 As Integer
        Public drpartyid As Integer
        Public crpartyid As Integer
        Public [type] As Integer
    End Structure

End Class
