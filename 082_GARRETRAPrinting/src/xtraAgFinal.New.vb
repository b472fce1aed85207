Imports DevExpress.XtraEditors.Controls
Imports RaldaDor

Partial Public Class xtraAgFinal
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Unlike the other controls this one is Private, so only this class can show or close the
    ''' splash screen through it.
    ''' </summary>
    Private WithEvents scrnMnger As DevExpress.XtraSplashScreen.SplashScreenManager

    ''' <summary>
    ''' The caller passes the database of the chosen company, and the connection to it is opened
    ''' before the constructor returns.
    ''' </summary>
    Public Sub New(ByVal databasename As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        common = New GARRETRA.Common.ControlBindings
        _COMNFUNC = New GARRETRA.Common.comfunc
        validator = New GARRETRA.Validators.verify
        ' The databasename argument is used only here, so it alone decides which company database
        ' _CONN opens.
        _Services = New RaldaDor.Services.Fetch(databasename)
        ' This must come after the line above, because the connection string is read from the
        ' Fetch built for this databasename. Moving it earlier would read from whatever _Services
        ' held before.
        _CONN = New MySql.Data.MySqlClient.MySqlConnection(_Services.GetConnectionString)
        ' Open runs inside New, so a failed connection throws out of the constructor and the
        ' caller never receives a form. The connection stays open once New returns, because
        ' nothing in this constructor closes it.
        _CONN.Open()

    End Sub

End Class
