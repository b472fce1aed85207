' Sets up and tears down a journal-entry form. The constructor opens a MySQL connection for the
' named database and swaps the DevExpress default font. ShowMeNow loads the company decimals and
' table schemas, then shows the form, and CloseMe undoes all of this when the form closes. Every
' step shares the open connection CONN, so ShowMeNow must run after the constructor and before
' closing. SetYears derives the current and previous financial years from the database name and
' shows the previous-year columns only when that database exists.
Imports DevExpress.XtraEditors
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Validators
Imports GARRETRA.Common
Imports MySql.Data.MySqlClient

Partial Public Class xtraAutoEntries
    Inherits DevExpress.XtraEditors.XtraForm

#Region "GlobleVariables"
    Dim _COMN_CTRLS As New ControlBindings


#End Region

#Region "common methods"
    ''' <summary>
    ''' Saves the current global DevExpress default font before replacing it with a 10-point font
    ''' for the whole application; CloseMe restores the saved font. The connection opened here stays
    ''' open until CloseMe closes it.
    ''' </summary>
    Sub New(databasename As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.defaltFont = DevExpress.Utils.AppearanceObject.DefaultFont
        DevExpress.Utils.AppearanceObject.DefaultFont = New System.Drawing.Font(Me.Font.FontFamily,
                                          10, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        COMPANY_DESIMALS_FORMAT = "0.00"
        EPT_ID = 0
        AC_YEAR = ""
        _ITEMNAME = ""
        _ITMID = 0
        _CANCEL = False
        _PreYearDb = ""
        _comondatasaver = New DataSaver
        DTBLE_GARRETRA_SCHEMA = New DataTable
        DTBLE_BTRAN_SCHEMA = New DataTable
        DTBLE_BILL_AL_SCHEMA = New DataTable
        DTBLE_RECTRAN_SCHEMA = New DataTable
        DTBLE_RECTRAN_TRANS_SCHEMA = New DataTable
        DTBLE_JOURNAL_SCHEMA = New DataTable
        DTBLE_JOURNAL_TRANS_SCHEMA = New DataTable
        Validator = New verify
        _COMN_CTRLS = New ControlBindings
        _COMN_FUNC = New comfunc
        Services = New RaldaDor.Services.Fetch(databasename)
        CONN = New MySqlConnection(Services.GetConnectionString)
        CONN.Open()
    End Sub

    Private Sub CloseMe()
        Try
            DevExpress.Utils.AppearanceObject.DefaultFont = Me.defaltFont
            Me.DTBLE_GARRETRA_SCHEMA.Dispose()
            Me.DTBLE_BTRAN_SCHEMA.Dispose()
            Me.DTBLE_BILL_AL_SCHEMA.Dispose()
            Me.DTBLE_RECTRAN_SCHEMA.Dispose()
            Me.DTBLE_RECTRAN_TRANS_SCHEMA.Dispose()
            Me.DTBLE_JOURNAL_SCHEMA.Dispose()
            Me.DTBLE_JOURNAL_TRANS_SCHEMA.Dispose()
            CType(Me._comondatasaver, DtaSaverDispose).Dispose()
            CType(Me._COMN_CTRLS, CtrlBindDispose).Dispose()
            CType(Me._COMN_FUNC, IDisposable).Dispose()
            Me.Validator = Nothing
            Me.Services = Nothing

            ' Dispose runs only after the schema tables and helpers are released. The empty Catch
            ' swallows any exception in these steps, but the Finally still closes the connection.
            Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            ' State is tested as a number: ConnectionState.Closed is 0, so the connection is
            ' closed in any other state.
            If Me.CONN.State Then
                Me.CONN.Close()
            End If
        End Try
    End Sub

    Public Sub ShowMeNow(parant As Form, companyid As Integer, userid As Integer, pYear As String)
        Try
        Me.MdiParent = parant
        Me.Text = "Multiple Journal"
        Me.COMPANY_ID = companyid
        Me.AC_YEAR = pYear
        Me.USER_ID = userid
        ' Builds a format mask from the company's decimal count. A count of 3 gives Space(3),
        ' which becomes three zeros, so the mask is "0.000"; a count of 0 gives "0.".
        Me.COMPANY_DESIMALS_FORMAT = "0." & Replace(Space(Me.Services.GetCoDesimalsUsed(COMPANY_ID, Me.CONN)), " ", "0")
        Me.DTBLE_GARRETRA_SCHEMA = Me.Services.GetSchema("garretra", Me.CONN.Database, Me.CONN).Tables(0)
        Me.DTBLE_BTRAN_SCHEMA = Me.Services.GetSchema("BTRANS", Me.CONN.Database, Me.CONN).Tables(0)
        Me.DTBLE_BILL_AL_SCHEMA = Me.Services.GetSchema("BILL_ADD_LESS_TRANS", Me.CONN.Database, Me.CONN).Tables(0)
        Me.DTBLE_RECTRAN_SCHEMA = Me.Services.GetSchema("RECDTRN", Me.CONN.Database, Me.CONN).Tables(0)
        Me.DTBLE_RECTRAN_TRANS_SCHEMA = Me.Services.GetSchema("RECDTRN_TRANS", Me.CONN.Database, Me.CONN).Tables(0)
        Me.DTBLE_JOURNAL_SCHEMA = Me.Services.GetSchema("JOURNALTRN", Me.CONN.Database, Me.CONN).Tables(0)
        Me.DTBLE_JOURNAL_TRANS_SCHEMA = Me.Services.GetSchema("JOURNALTRN_TRANS", Me.CONN.Database, Me.CONN).Tables(0)

        Me.SetInitialValues()
        '' LOAD ADD LESS AMOUNT LIST
        Me.LoadAddLess()
        imgListMenus.SelectedIndex = 0
        Catch ex As Exception
            ' If loading fails, the resources and the connection are released before the error
            ' goes back to the caller, and the form is never shown.
            Me.CloseMe()
            Throw
        End Try
        ' SetYears and LoadGroups run only after the form is shown, and SetInitialValues runs a
        ' second time here, after the year fields are filled.
        Me.Show()
        Me.SetYears()
        Me.SetInitialValues()
        Me.LoadGroups()
    End Sub

    Private Sub multiJournal_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.CloseMe()
    End Sub

    Private Sub SetYears()
        ' The year comes from the database name: "garretra20232024" gives "20232024" here, "2023-2024"
        ' as the current year, "2022-2023" as the previous year and "garretra20222023" as the
        ' previous-year database.
        Dim curentYear As String = Me.CONN.Database.Replace("garretra", "")
        Dim PreYear As String = ""
        Dim PreYearDb As String = ""

        Try
            Me.TXT_PRE_YEAR.Tag = ""
            ' Only the first four digits are used, so both years depend on the name keeping the
            ' "garretraYYYYYYYY" form; a non-numeric start makes Val return 0.
            PreYear = (Val(Mid(curentYear, 1, 4)) - 1).ToString & "-" & Mid(curentYear, 1, 4)
            PreYearDb = "garretra" & PreYear.Replace("-", "")
            ' Mid from position 5 takes the rest of the name, so "20232024" becomes "2023-2024".
            curentYear = Mid(curentYear, 1, 4) & "-" & Mid(curentYear, 5, 8)
            Me.TXT_CURENT_YEAR.Text = curentYear

            ' The Tag holds the previous-year database name, or stays empty when that database is
            ' missing, and it is set together with the visibility of the two previous-year
            ' columns.
            If Me.Services.ExecuteQuery("show databases like '" & PreYearDb & "'", Me.CONN).Tables(0).Rows.Count > 0 Then
                Me.TXT_PRE_YEAR.Text = PreYear
                Me.TXT_PRE_YEAR.Tag = PreYearDb
                Me.flxAccount.Cols(acCol.pyamt).Visible = True
                Me.flxAccount.Cols(acCol.pyperc).Visible = True
            Else
                Me.TXT_PRE_YEAR.Text = "Not Available"
                Me.TXT_PRE_YEAR.Tag = ""
                Me.flxAccount.Cols(acCol.pyamt).Visible = False
                Me.flxAccount.Cols(acCol.pyperc).Visible = False
            End If
        Catch ex As Exception
            ' Errors here are only reported; the form stays open with whatever year values were
            ' already set.
            DevExpress.XtraEditors.XtraMessageBox.Show("[CheckPYDbExisted]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
#End Region

End Class
