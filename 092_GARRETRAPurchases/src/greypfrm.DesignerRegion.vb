Imports System.ComponentModel
Imports System.Math
Imports MySql.Data.MySqlClient
Imports GARRETRA.Purchases.MySqlHelper
Imports GARRETRA.Common
Imports GARRETRA.Users.Services
Imports GARRETRA.Purchases.DbDueAccount
Imports GARRETRA.Purchases.DbPurFabric
Imports GARRETRA.Purchases.DbReason
Imports GARRETRA.Purchases.DbFabQuality
Imports GARRETRA.Purchases.DbLotNo
Imports GARRETRA.Purchases.DbItem
Imports GARRETRA.Purchases.DbBranch
Imports GARRETRA.Purchases.dgIdRateForm
Imports GARRETRA.Purchases.DbGodown
Imports GARRETRA.Purchases.DbReturnInvoice
Imports GARRETRA.Purchases.DbCustomer
Imports GARRETRA.Listers.ChkIdCust
Imports GARRETRA.Purchases.DbDeliveryChln
Imports GARRETRA.Purchases.DbChecker


Imports C1.Win.C1FlexGrid
Imports MySql.Data
Imports millout
Imports sales

Imports printdilog
Imports PrintSample

Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout

Imports SysManage
Imports GARRETRA.Common.Financial_Year

Partial Public Class greypfrm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "


#End Region



End Class
