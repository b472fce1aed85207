' Handles two ribbon button clicks on the main form: one closes the form, and the other builds a
' home view and passes this form to it.
Imports System.Drawing.Imaging
Imports GARRETRA.Core
Imports GARRETRA.Core.ConfigManager
Imports GARRETRA.Core.DBManager
Imports GARRETRA.Common.LanguageManager
Imports GARRETRA.Common.AccountManager
Imports GARRETRA.Common.AccountManagerAO
Imports GARRETRA.Common.AccountManagerRetail
Imports GARRETRA.Common.ProductManager

Imports Infragistics.Win.UltraWinDock
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinTabbedMdi
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Ribbon

Partial Public Class XtraMainUI
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Old Button Handlers"

    ''' <summary>
    ''' Closes this form directly, with no confirmation step in this handler.
    ''' </summary>
    Private Sub BarButtonItem40_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem40.ItemClick
        Me.Close()
    End Sub

    Private Sub BarButtonItem11_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem11.ItemClick
        ' Each click builds a new XtraHome instead of reusing an earlier one, and XShow receives
        ' this form as its argument.
        Dim newHome As New XtraHome
        newHome.XShow(Me)
    End Sub

#End Region

End Class
