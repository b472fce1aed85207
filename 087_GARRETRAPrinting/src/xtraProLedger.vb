' Declares a DevExpress XtraForm with a component container and private fields holding a fetch
' service, common control bindings and functions, a validator, a MySQL connection, a string and an
' xtraProLedgerrepo instance.
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraBars
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraReports.Parameters
Imports GARRETRA.Common


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class xtraProLedger

    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private _Services As RaldaDor.Services.Fetch
    Private _COMN_CTRLS As GARRETRA.Common.ControlBindings
    Private _COMN_FUNC As GARRETRA.Common.comfunc
    Private _validator As GARRETRA.Validators.verify
    ''' <summary>
    ''' Holds one MySqlConnection for the form; this declaration does not open or create it.
    ''' </summary>
    Private _CONN As MySql.Data.MySqlClient.MySqlConnection
    Private _REPX_FILE As String
    Private _xtraStockingrepo As xtraProLedgerrepo

End Class
