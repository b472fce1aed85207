' Gives each DataSaver instance its own verify, comfunc and Fetch objects, created when the
' instance is constructed.
Imports MySql.Data.MySqlClient

Partial Public Class DataSaver : Inherits DtaSaverDispose
    Dim _VALIDATOR As New GARRETRA.Validators.verify
    Dim _commonfnc As New comfunc
    Private _Services As New RaldaDor.Services.Fetch("defaultsas")


End Class
