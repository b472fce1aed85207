' Holds this partial class's state: a MySQL connection, helper and validator objects, a company
' ID, and a report path.
Imports DevExpress.Spreadsheet
Imports MySql.Data.MySqlClient
Imports C1.C1Excel
Imports DevExpress.XtraSpreadsheet.Commands
Imports GARRETRA.Common


Partial Public Class xtraGSTR1
    Private _CONN As MySqlConnection
    Private _COMON As comfunc
    Private _CTRLBIND As ControlBindings
    Dim _Services As RaldaDor.Services.Fetch
    Dim _CompanyID As Integer
    Dim _VALIDATOR As GARRETRA.Validators.verify

    ''' <summary>
    ''' Four C1Excel XLStyle fields, named for normal, double, integer and date values.
    ''' </summary>
    Private xlStyleNormal As XLStyle
    Private xlStyleDouble As XLStyle
    Private xlStyleInteger As XLStyle
    Private xlStyleDate As XLStyle

    Private _fcols As xtraGSTR1.fcols

    Private _ReportPath As String


End Class
