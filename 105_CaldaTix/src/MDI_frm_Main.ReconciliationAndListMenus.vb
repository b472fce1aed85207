' Click handlers for the master, bank reconciliation, list and report menu items on the main MDI
' form. Each handler follows one pattern: switch to the wait cursor, build a form from the
' GARRETRA library or the ChequeMaster namespace, give it the name returned by
' service_fetch.GetConnectedDatabaseName, show it with this form as the first argument, then
' restore the default cursor. The handlers share only the global company, user, accounting-year
' and company-nature values, which are read at click time.
Imports DevExpress.LookAndFeel

Partial Public Class MDI_frm_Main
    Inherits System.Windows.Forms.Form

#Region ":-MASTERS:-"

#Region "Configurations:-"

#Region "    Master's Menu:-    "

    ''' <summary>
    ''' CREATE SUB-GROUP FOR INVENTORY AND ACCOUNT
    ''' </summary>
    Private Sub ttsm_iSubGrps_Click(sender As Object, e As EventArgs) Handles ttsm_iSubGrps.Click
        ' The wait cursor covers only building the form and the XShow call; the Default reset runs
        ' as soon as XShow returns.
        Me.Cursor = Cursors.WaitCursor

        ' The database name is read on each click, so the form opens against whichever database is
        ' connected at that moment.
        Dim frm As New GARRETRA.Masters.xtraItemGroup(service_fetch.GetConnectedDatabaseName)
        frm.XShow(Me)

        Me.Cursor = Cursors.Default
    End Sub

#End Region

    ''' <summary>
    ''' MERGE QUALITY STATICS
    ''' </summary>
    Private Sub ttsm_mrgqual_Click(sender As Object, e As EventArgs) Handles ttsm_mrgqual.Click
        Me.Cursor = Cursors.WaitCursor

        Dim frm As New GARRETRA.Miscellaneous.mrgItem(service_fetch.GetConnectedDatabaseName)
        ' Unlike the sub-group form, this call also passes gblCompanyID to XShow.
        frm.XShow(Me, gblCompanyID)

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' GENERATE BARCODE
    ''' </summary>
    Private Sub ttsmGenBarcode_Click(sender As Object, e As EventArgs) Handles ttsmGenBarcode.Click
        Me.Cursor = Cursors.WaitCursor

        Dim gbfrm As New GARRETRA.Printing.xtraGenBarcd(service_fetch.GetConnectedDatabaseName)
        gbfrm.XShow(Me, gblCompanyID)

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' CATALOGUE
    ''' </summary>
    Private Sub ttsmCatalogue_Click(sender As Object, e As EventArgs) Handles ttsmCatalogue.Click
        Me.Cursor = Cursors.WaitCursor

        Dim ctas As New GARRETRA.Masters.Catlog(service_fetch.GetConnectedDatabaseName)
        ' Catalogue receives company, user and accounting year, the same three globals the
        ' detailed stock entry form gets.
        ctas.XShow(Me, gblCompanyID, gblUserID, gblACYear)

        Me.Cursor = Cursors.Default
    End Sub

#End Region

#End Region


#Region ":-BANK RECONCILIATION:-"

#Region "  Account Configurations:-  "

    Private Sub ChequeBookToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ChequeBookToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor

        Dim frm As New ChequeMaster.ChequeMasterfrm
        ' This form takes the database name in ShowMeNow rather than in its constructor, which is
        ' why it is created with no arguments.
        frm.ShowMeNow(Me, service_fetch.GetConnectedDatabaseName, gblCompanyID)

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub OpeningToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpeningToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor

        Dim rfm As New GARRETRA.Masters.xtraReconfrm(service_fetch.GetConnectedDatabaseName)
        rfm.xShow(Me, gblCompanyID)

        Me.Cursor = Cursors.Default
    End Sub

#End Region

#Region "  Reconciliation Report  "

    Private Sub ReconciliationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReconciliationToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor

        Dim rrfrm As New GARRETRA.Printing.xtraReconciliation(service_fetch.GetConnectedDatabaseName)
        ' After company and user, a literal 0 and four empty strings are passed, so this menu
        ' route supplies no values of its own for those parameters.
        rrfrm.xShow(Me, gblCompanyID, gblUserID, 0, "", "", "", "")

        Me.Cursor = Cursors.Default
    End Sub

#End Region

#End Region

#Region ":-LISTS AND OTHER REPORT:-"


    ''' <summary>
    ''' Two menu items share this handler, so both open the same master list form.
    ''' </summary>
    Private Sub AccountMasterListToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AccountMasterListToolStripMenuItem.Click, AccountMasterToolStripMenuItem2.Click
        Me.Cursor = Cursors.WaitCursor

        Dim frm As New GARRETRA.Printing.xtraMasterList(service_fetch.GetConnectedDatabaseName)
        ' Only this handler passes gblCompanyNature along with the company ID.
        frm.xShow(Me, gblCompanyID, gblCompanyNature)

        Me.Cursor = Cursors.Default
    End Sub


#End Region


    Private Sub MillOutstandingToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MillOutstandingToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor

        Dim millfrm As New GARRETRA.Printing.xtraMillPendlst(service_fetch.GetConnectedDatabaseName)
        millfrm.XShow(Me, gblCompanyID, gblUserID)

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub DetailedStockEntryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DetailedStockEntryToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor

        Dim detfrm As New GARRETRA.Masters.xtrastckentry(service_fetch.GetConnectedDatabaseName)
        detfrm.XShow(Me, gblCompanyID, gblUserID, gblACYear)

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub TrialBalanceToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles TrialBalanceToolStripMenuItem1.Click
        Me.Cursor = Cursors.WaitCursor

        Dim frm As New GARRETRA.Printing.xtraTrialBal(service_fetch.GetConnectedDatabaseName)

        ' Trial balance receives company and user but not the accounting year, like the mill
        ' outstanding list.
        frm.xShow(Me, gblCompanyID, gblUserID)

        Me.Cursor = Cursors.Default
    End Sub
End Class
