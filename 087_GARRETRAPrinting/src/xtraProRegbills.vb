' Declares only private fields of a partial class that uses DevExpress reporting and editor
' libraries with a MySQL connection; it holds the connection, company and user identifiers, report
' path and file strings, an integer report tag and a DataTable.
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraReports.UserDesigner
Imports DevExpress.XtraReports.Design
Imports DevExpress.XtraEditors
Imports GARRETRA.Printer
Imports RaldaDor
Imports RaldaDor.Services
Imports System.Data
Imports DevExpress.XtraPrinting
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports GARRETRA.Validators
Imports DevExpress.Skins
Imports DevExpress.LookAndFeel
Imports DevExpress.UserSkins
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraPrintingLinks
Imports DevExpress.XtraPrinting.Preview
Imports GARRETRA.Printing.PrintingMdl

Partial Public Class xtraProRegbills
	Private _Services As Fetch
	''' <summary>
	''' The MySQL connection is kept on the instance rather than as a local variable.
	''' </summary>
	Private _CONN As MySqlConnection
	Private _COMPANYID As Integer
	Private _COMN_CTRLS As ControlBindings
	Private _REPX_PATH As String
	Private _REPX_FILE As String
	Private _REP_TAG As Integer
	Private _Validator As verify
	Private _COMN_FUNC As comfunc
	Private _xtraFindItemrepo As xtraProRegbilsrepo
	''' <summary>
	''' A DataTable is an in-memory table of rows and columns.
	''' </summary>
	Private _reportTble As DataTable
	Private _USERID As Integer
	Private _CONATURE As String

End Class
