' Partial declaration of the xtraagpay form, a DevExpress XtraForm marked as designer-generated,
' holding its designer component container and three private fields.
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid
Imports System.Math
Imports GARRETRA.Core
Imports RaldaDor.Services
Imports GARRETRA.Common
Imports GARRETRA.Common.GARRETRA_SHARED_FUNCTION
Imports GARRETRA.Validators
Imports ExpressionEv
Imports GARRETRA.Printer
Imports DevExpress.XtraEditors.Repository
Imports Microsoft.VisualBasic.FileIO
Imports GARRETRA.Printing
Imports C1.C1Excel
Imports DevExpress.Skins
Imports GARRETRA.Lookup

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class xtraagpay
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Dim at class level makes this Private; it holds 0 until assigned.
    ''' </summary>
    Dim SCREEN_WIDTH As Integer
    ''' <summary>
    ''' Both fields hold Nothing until assigned.
    ''' </summary>
    Private _OLD_PAYMENT_REMARK As String
    Private _OLD_BANK As String
End Class
