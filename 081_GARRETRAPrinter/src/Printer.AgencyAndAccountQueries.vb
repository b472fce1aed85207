' Fills a DataTable for one report from one MySQL stored procedure per function, using the shared
' connection _CONN, and returns the table for a report to bind. Each function reads class fields
' at the moment it runs and passes them to the procedure by parameter name. The caller must
' therefore set those fields first, and a value left over from an earlier report is sent again
' unless something changes it. Each function catches its own errors, shows them in a message box
' tagged with its name, and still returns the table. GenerateAnalysisYearwise calls
' GetAccountAnalysisYearWise once per year, after switching _CONN's database and rewriting the two
' date fields.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPrintingLinks
Imports DevExpress.XtraReports.UI
Imports GARRETRA.Core
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common.Common

Partial Public Class Printer
#Region "Variables"

    'REPORT PARAMETERS: declared (with their starting values) in Printer.vb

#End Region

#Region "Data Sets"
    ''' <summary>
    ''' Sends three transaction values: the old ids and all ids as strings, and the current id as an
    ''' Integer.
    ''' </summary>
    Private Function GetAgencyB2BVoucher() As DataTable
        ' The table starts with no columns. Fill adds the columns of the procedure's result set,
        ' so the table's shape comes from the procedure alone.
        Dim _dt As New DataTable("AGVB2B")
        ' The Try covers both building the adapter and filling it. A wrong parameter name, a
        ' missing procedure or a lost server all end in the same Catch.
        Try
            ' The connection is not opened here. Fill opens it when it is closed and closes it
            ' again afterwards, but an already open connection is left open.
            Using _da As New MySqlDataAdapter("AG_PAY_VHER_B2B", _CONN)
                ' The command time limit reuses the connection string's connect timeout, in
                ' seconds. If that value is 0, the query waits without any limit.
                _da.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                ' With StoredProcedure, each name given to AddWithValue must match a parameter of
                ' the procedure. A renamed procedure parameter is only noticed at run time,
                ' through the error box.
                _da.SelectCommand.CommandType = CommandType.StoredProcedure
                ' AddWithValue takes the parameter's type from the .NET type of the value. A
                ' change to the type of these fields changes what the procedure receives.
                _da.SelectCommand.Parameters.AddWithValue("OLD_IDS", _OLD_TRANSACTION_ID)
                _da.SelectCommand.Parameters.AddWithValue("CURNT_ID", _TRANSACTION_ID)
                _da.SelectCommand.Parameters.AddWithValue("ALL_IDS", _ALL_TRANSACTION_ID)
                ' If the procedure returns no rows, the columns are still added and the table is
                ' simply empty.
                _da.Fill(_dt)
            End Using
        Catch ex As Exception
            ' The box is modal, so the function returns only after the user closes it. Only
            ' ex.Message is shown, and the bracketed function name at its start is what identifies
            ' the failing report.
            XtraMessageBox.Show("[GetAgencyB2BVoucher]" & vbNewLine & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' Always returns a table, never Nothing, so a report can still be bound after a failure.
        Return _dt
    End Function

    ''' <summary>
    ''' This function, GetDayBook and GetAccountAnalysisYearWise are the three in this class that
    ''' send the order-by field.
    ''' </summary>
    Private Function GetRegiterFromBillsData() As DataTable
        Dim _dt As New DataTable("ITMFIND")
        Try
            ' Every function here runs its command on the same _CONN, so they must run one after
            ' another. A single MySQL connection carries only one command at a time.
            Using _da As New MySqlDataAdapter("ITEM_REGISTER", _CONN)
                _da.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                _da.SelectCommand.CommandType = CommandType.StoredProcedure
                ' Parameter names differ from procedure to procedure (REP_, ST_ and p prefixes,
                ' and different spellings of the title). Copy them from the procedure itself, not
                ' from a neighbouring function.
                _da.SelectCommand.Parameters.AddWithValue("REP_PERIOD", _ReportParamPeriod)
                _da.SelectCommand.Parameters.AddWithValue("REP_TILE", _ReportParamTitle)
                ' WHERE, HAVING and ORDER go as plain string values. They are the same shared
                ' fields every report reads, so one report's filter stays in place for the next
                ' unless it is reset.
                _da.SelectCommand.Parameters.AddWithValue("REP_WHERE", _ReportParamWhere)
                _da.SelectCommand.Parameters.AddWithValue("REP_HAVING", _ReportParamHaving)
                _da.SelectCommand.Parameters.AddWithValue("REP_ORDER", _ReportParamOrderby)
                _da.Fill(_dt)
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[GetRegiterFromBillsData]" & vbNewLine & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' An empty table here can mean either that no rows matched or that a failure has already
        ' been reported to the user. The caller receives no other signal to tell the two apart.
        Return _dt
    End Function

    ''' <summary>
    ''' Sends the four ST_ values where, period, title and having. GetChallanReport,
    ''' GetPostRegisterReport, GetDDReturnReport and GetAGPaymentList send the same four names, and
    ''' GetInwardOutwardPending and GetAgencyRegiter send them plus more.
    ''' </summary>
    Private Function GetAGCommissionList() As DataTable
        Dim _dt As New DataTable("AGCOMLIST")
        Try
            ' The command text is only the procedure name, with no database in front. It runs the
            ' procedure of whatever database _CONN has selected at that moment.
            Using _da As New MySqlDataAdapter("REP_AG_COMM_LIST", _CONN)
                _da.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                _da.SelectCommand.CommandType = CommandType.StoredProcedure
                _da.SelectCommand.Parameters.AddWithValue("ST_WHERE", _ReportParamWhere)
                _da.SelectCommand.Parameters.AddWithValue("ST_PERIOD", _ReportParamPeriod)
                _da.SelectCommand.Parameters.AddWithValue("ST_REP_TITLE", _ReportParamTitle)
                _da.SelectCommand.Parameters.AddWithValue("ST_HAVING", _ReportParamHaving)
                _da.Fill(_dt)
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[GetAGCommissionList]" & vbNewLine & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return _dt
    End Function

    Private Function GetInwardOutwardPending() As DataTable
        Dim _dt As New DataTable("INWOUTLIST")
        Try
            Using _da As New MySqlDataAdapter("INW_OUT_PENDINGLIST", _CONN)
                _da.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                _da.SelectCommand.CommandType = CommandType.StoredProcedure
                _da.SelectCommand.Parameters.AddWithValue("ST_WHERE", _ReportParamWhere)
                _da.SelectCommand.Parameters.AddWithValue("ST_PERIOD", _ReportParamPeriod)
                _da.SelectCommand.Parameters.AddWithValue("ST_REP_TITLE", _ReportParamTitle)
                _da.SelectCommand.Parameters.AddWithValue("ST_HAVING", _ReportParamHaving)

                ' Besides the four filter parameters the other reports use, this procedure also
                ' gets the parent and child table names, the joins text and the condition column,
                ' all as string values.
                _da.SelectCommand.Parameters.AddWithValue("ST_PRNT_TBLE", _ReportParamParentTable)
                ' These names are matched to the procedure by name. ST_PSRK_01 always receives the
                ' joins text and ST_PSRK_02 the condition column, so swapping the two fields here
                ' swaps what the procedure gets.
                _da.SelectCommand.Parameters.AddWithValue("ST_CHLD_TBLE", _ReportParamChildTable)
                _da.SelectCommand.Parameters.AddWithValue("ST_PSRK_01", _ReportParamJoins)
                _da.SelectCommand.Parameters.AddWithValue("ST_PSRK_02", _ReportParamConditionColumn)
                _da.Fill(_dt)
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[GetInwardOutwardPending]" & vbNewLine & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return _dt
    End Function

    ''' <summary>
    ''' Sends only where and period. The title and having fields never reach this procedure,
    ''' whatever they hold.
    ''' </summary>
    Private Function GetAgencyDispatchReport() As DataTable
        Dim _dt As New DataTable("AG_DISP")
        Try
            Using _da As New MySqlDataAdapter("AG_DISPTCH_LETTER", _CONN)
                ' CommandType is set before CommandTimeout here, the reverse of the other
                ' functions. The order has no effect, as long as both are set before Fill.
                _da.SelectCommand.CommandType = CommandType.StoredProcedure
                _da.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                _da.SelectCommand.Parameters.AddWithValue("ST_WHERE", _ReportParamWhere)
                _da.SelectCommand.Parameters.AddWithValue("ST_PERIOD", _ReportParamPeriod)
                _da.Fill(_dt)
            End Using
        Catch ex As Exception
            ' This function uses the plain Windows Forms box with an exclamation icon and the bare
            ' application title, unlike the other functions in this class.
            MessageBox.Show("[GetAgencyDispatchReport]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        ' The table is returned after the exclamation box is closed, just as in the functions that
        ' use XtraMessageBox.
        Return _dt
    End Function
    ''' <summary>
    ''' Uses the same four ST_ names as GetAGCommissionList; only the procedure and the table name
    ''' differ.
    ''' </summary>
    Private Function GetChallanReport() As DataTable
        Dim _dt As New DataTable("CHALNREP")
        Try
            Using _da As New MySqlDataAdapter("REP_CHALN_PENDING", _CONN)
                _da.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                _da.SelectCommand.CommandType = CommandType.StoredProcedure
                _da.SelectCommand.Parameters.AddWithValue("ST_WHERE", _ReportParamWhere)
                _da.SelectCommand.Parameters.AddWithValue("ST_PERIOD", _ReportParamPeriod)
                _da.SelectCommand.Parameters.AddWithValue("ST_REP_TITLE", _ReportParamTitle)
                _da.SelectCommand.Parameters.AddWithValue("ST_HAVING", _ReportParamHaving)
                _da.Fill(_dt)
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[GetChallanReport]" & vbNewLine & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return _dt
    End Function
    ''' <summary>
    ''' Uses the same four-parameter ST_ set again. Any new parameter on AG_POST_REG has to be added
    ''' here by its exact name.
    ''' </summary>
    Private Function GetPostRegisterReport() As DataTable
        Dim _dt As New DataTable("POSTREG")
        Try
            Using _da As New MySqlDataAdapter("AG_POST_REG", _CONN)
                _da.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                _da.SelectCommand.CommandType = CommandType.StoredProcedure
                _da.SelectCommand.Parameters.AddWithValue("ST_WHERE", _ReportParamWhere)
                _da.SelectCommand.Parameters.AddWithValue("ST_PERIOD", _ReportParamPeriod)
                _da.SelectCommand.Parameters.AddWithValue("ST_REP_TITLE", _ReportParamTitle)
                _da.SelectCommand.Parameters.AddWithValue("ST_HAVING", _ReportParamHaving)
                _da.Fill(_dt)
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[GetPostRegisterReport]" & vbNewLine & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return _dt
    End Function
    ''' <summary>
    ''' Uses the same four ST_ values. If REP_DDRETURN loses a parameter, the extra name here makes
    ''' the call fail.
    ''' </summary>
    Private Function GetDDReturnReport() As DataTable
        Dim _dt As New DataTable("DDRREPO")
        Try
            Using _da As New MySqlDataAdapter("REP_DDRETURN", _CONN)
                _da.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                _da.SelectCommand.CommandType = CommandType.StoredProcedure
                _da.SelectCommand.Parameters.AddWithValue("ST_WHERE", _ReportParamWhere)
                _da.SelectCommand.Parameters.AddWithValue("ST_PERIOD", _ReportParamPeriod)
                _da.SelectCommand.Parameters.AddWithValue("ST_REP_TITLE", _ReportParamTitle)
                _da.SelectCommand.Parameters.AddWithValue("ST_HAVING", _ReportParamHaving)
                _da.Fill(_dt)
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[GetDDReturnReport]" & vbNewLine & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return _dt
    End Function
    ''' <summary>
    ''' Sends only where and title. The period and having fields never reach this procedure.
    ''' </summary>
    Private Function GetNotepadData() As DataTable
        Dim _dt As New DataTable("NOTEPAD")
        Try
            Using _da As New MySqlDataAdapter("REP_NOTEPAD", _CONN)
                _da.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                _da.SelectCommand.CommandType = CommandType.StoredProcedure
                _da.SelectCommand.Parameters.AddWithValue("ST_WHERE", _ReportParamWhere)
                _da.SelectCommand.Parameters.AddWithValue("ST_REP_TITLE", _ReportParamTitle)
                _da.Fill(_dt)
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[GetNotepadData]" & vbNewLine & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return _dt
    End Function
    ''' <summary>
    ''' Uses the same four ST_ names as the commission, challan, post register and DD return
    ''' functions.
    ''' </summary>
    Private Function GetAGPaymentList() As DataTable
        Dim _dt As New DataTable("AGPAYLIST")
        Try
            Using _da As New MySqlDataAdapter("REP_AG_PAYLIST", _CONN)
                _da.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                _da.SelectCommand.CommandType = CommandType.StoredProcedure
                _da.SelectCommand.Parameters.AddWithValue("ST_WHERE", _ReportParamWhere)
                _da.SelectCommand.Parameters.AddWithValue("ST_PERIOD", _ReportParamPeriod)
                _da.SelectCommand.Parameters.AddWithValue("ST_REP_TITLE", _ReportParamTitle)
                _da.SelectCommand.Parameters.AddWithValue("ST_HAVING", _ReportParamHaving)
                _da.Fill(_dt)
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[GetAGPaymentList]" & vbNewLine & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return _dt
    End Function
    ''' <summary>
    ''' Sends where, period and title but no having text, the same three that GetAgencyDealing
    ''' sends.
    ''' </summary>
    Private Function GetAGFinalReport() As DataTable
        Dim _dt As New DataTable("AGFINAL")
        Try
            Using _da As New MySqlDataAdapter("REP_AGFINAL", _CONN)
                _da.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                _da.SelectCommand.CommandType = CommandType.StoredProcedure
                _da.SelectCommand.Parameters.AddWithValue("ST_WHERE", _ReportParamWhere)
                _da.SelectCommand.Parameters.AddWithValue("ST_PERIOD", _ReportParamPeriod)
                _da.SelectCommand.Parameters.AddWithValue("ST_REP_TITLE", _ReportParamTitle)
                _da.Fill(_dt)
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[GetAGFinalReport]" & vbNewLine & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return _dt
    End Function
    ''' <summary>
    ''' Uses p-prefixed names. Unlike the ST_ reports, it also sends the from and to dates and the
    ''' order-by text, seven parameters in all.
    ''' </summary>
    Private Function GetDayBook() As DataTable
        Dim _dt As New DataTable("DAYBOOK")
        Try
            Using _da As New MySqlDataAdapter("DAY_BOOK", _CONN)
                _da.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                _da.SelectCommand.CommandType = CommandType.StoredProcedure
                ' In a custom format string, "/" is replaced by the current culture's date
                ' separator, so the text sent depends on regional settings. The procedure receives
                ' a string, not a DATE value. An unset field is Date.MinValue and goes as year
                ' 0001.
                _da.SelectCommand.Parameters.AddWithValue("pFRM_DT", _ReportParamFromDate.ToString("yyyy/MM/dd"))
                ' Only the calendar day is sent; any time part of the to-date is dropped by the
                ' format.
                _da.SelectCommand.Parameters.AddWithValue("pTO_DT", _ReportParamToDate.ToString("yyyy/MM/dd"))
                ' The filter texts are added after the dates. Because parameters are matched by
                ' name, this order does not matter to the procedure.
                _da.SelectCommand.Parameters.AddWithValue("pWHERE", _ReportParamWhere)
                _da.SelectCommand.Parameters.AddWithValue("pHAVING", _ReportParamHaving)
                _da.SelectCommand.Parameters.AddWithValue("pORDERBY", _ReportParamOrderby)
                _da.SelectCommand.Parameters.AddWithValue("pPERIOD", _ReportParamPeriod)
                _da.SelectCommand.Parameters.AddWithValue("pREP_TITLE", _ReportParamTitle)
                _da.Fill(_dt)
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[GetDayBook]" & vbNewLine & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return _dt
    End Function
    ''' <summary>
    ''' Sends all seven parameters of GetDayBook under the same names and adds two more. When
    ''' GenerateAnalysisYearwise calls it, the two date fields hold that year's rewritten range, not
    ''' the user's own range.
    ''' </summary>
    Private Function GetAccountAnalysisYearWise() As DataTable
        Dim _dt As New DataTable("ANLYSIS_YEAR")
        Try
            ' Each call from GenerateAnalysisYearwise runs in the year database that method has
            ' just selected on _CONN. So a procedure with this name must exist in every year
            ' database.
            Using _da As New MySqlDataAdapter("ACANALYSIS_YEAR", _CONN)
                _da.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                _da.SelectCommand.CommandType = CommandType.StoredProcedure
                ' Dates are formatted as in GetDayBook, so the same culture rule applies.
                _da.SelectCommand.Parameters.AddWithValue("pFRM_DT", _ReportParamFromDate.ToString("yyyy/MM/dd"))
                _da.SelectCommand.Parameters.AddWithValue("pTO_DT", _ReportParamToDate.ToString("yyyy/MM/dd"))
                _da.SelectCommand.Parameters.AddWithValue("pWHERE", _ReportParamWhere)
                _da.SelectCommand.Parameters.AddWithValue("pHAVING", _ReportParamHaving)
                _da.SelectCommand.Parameters.AddWithValue("pORDERBY", _ReportParamOrderby)
                _da.SelectCommand.Parameters.AddWithValue("pPERIOD", _ReportParamPeriod)
                _da.SelectCommand.Parameters.AddWithValue("pREP_TITLE", _ReportParamTitle)
                ' Only this report takes the selected company list, sent as a single string, and
                ' the integer value as pVALUE.
                _da.SelectCommand.Parameters.AddWithValue("pCOIDS", _ReportParamSelectedCompanies)
                _da.SelectCommand.Parameters.AddWithValue("pVALUE", _ReportParamIntValue)
                ' A failure here is caught and shown by this function, and an empty table comes
                ' back. GenerateAnalysisYearwise then moves on to the next year instead of
                ' reaching its own Catch, and the failed year adds no rows.
                _da.Fill(_dt)
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[GetAccountAnalysisYearWise]" & vbNewLine & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return _dt
    End Function
    ''' <summary>
    ''' Uses the p-prefixed names of GetDayBook for where, having, period and title, but sends
    ''' neither dates nor an order-by text.
    ''' </summary>
    Private Function GetTodaysBalance() As DataTable
        Dim _dt As New DataTable("TODAYSBAL")
        Try
            ' Runs DAY_BOOK_DETAIL with no date parameters. Rows are chosen only by the filter
            ' texts and period.
            Using _da As New MySqlDataAdapter("DAY_BOOK_DETAIL", _CONN)
                _da.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                _da.SelectCommand.CommandType = CommandType.StoredProcedure
                _da.SelectCommand.Parameters.AddWithValue("pWHERE", _ReportParamWhere)
                _da.SelectCommand.Parameters.AddWithValue("pHAVING", _ReportParamHaving)
                _da.SelectCommand.Parameters.AddWithValue("pPERIOD", _ReportParamPeriod)
                _da.SelectCommand.Parameters.AddWithValue("pREP_TITLE", _ReportParamTitle)
                _da.Fill(_dt)
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[GetTodaysBalance]" & vbNewLine & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return _dt
    End Function
    ''' <summary>
    ''' Sends the same four values as the ST_ reports above; only the title goes under a different
    ''' name.
    ''' </summary>
    Private Function GetDesignLotStock() As DataTable
        Dim _dt As New DataTable("DESGSTOK")
        Try
            Using _da As New MySqlDataAdapter("DESG_LOT_STOCK", _CONN)
                _da.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                _da.SelectCommand.CommandType = CommandType.StoredProcedure
                _da.SelectCommand.Parameters.AddWithValue("ST_WHERE", _ReportParamWhere)
                _da.SelectCommand.Parameters.AddWithValue("ST_HAVING", _ReportParamHaving)
                _da.SelectCommand.Parameters.AddWithValue("ST_PERIOD", _ReportParamPeriod)
                ' This procedure's title parameter is ST_REPTITLE, with no underscore between REP
                ' and TITLE.
                _da.SelectCommand.Parameters.AddWithValue("ST_REPTITLE", _ReportParamTitle)
                _da.Fill(_dt)
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[GetDesignLotStock]" & vbNewLine & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return _dt
    End Function
    ''' <summary>
    ''' Adds where, having, title and period in a different order from the other ST_ functions.
    ''' Names, not positions, decide which procedure parameter receives each value.
    ''' </summary>
    Private Function GetPaymentBillDetails() As DataTable
        Dim _dt As New DataTable("PAYBILLDETAIL")
        Try
            Using _da As New MySqlDataAdapter("RECPAY_BIL_DETAILS", _CONN)
                _da.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                _da.SelectCommand.CommandType = CommandType.StoredProcedure
                _da.SelectCommand.Parameters.AddWithValue("ST_WHERE", _ReportParamWhere)
                _da.SelectCommand.Parameters.AddWithValue("ST_HAVING", _ReportParamHaving)
                ' The title parameter here is ST_TITLE, not ST_REP_TITLE.
                _da.SelectCommand.Parameters.AddWithValue("ST_TITLE", _ReportParamTitle)
                _da.SelectCommand.Parameters.AddWithValue("ST_PERIOD", _ReportParamPeriod)
                _da.Fill(_dt)
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[GetPaymentBillDetails]" & vbNewLine & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return _dt
    End Function
    ''' <summary>
    ''' The joins field sent here as ST_JOIN is the same field GetInwardOutwardPending sends as
    ''' ST_PSRK_01, so one value set for either report reaches both procedures.
    ''' </summary>
    Private Function GetAgencyRegiter() As DataTable
        Dim _dt As New DataTable("AGREGISTER")
        Try
            Using _da As New MySqlDataAdapter("AG_AC_REGITER", _CONN)
                _da.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                _da.SelectCommand.CommandType = CommandType.StoredProcedure
                _da.SelectCommand.Parameters.AddWithValue("ST_WHERE", _ReportParamWhere)
                _da.SelectCommand.Parameters.AddWithValue("ST_PERIOD", _ReportParamPeriod)
                _da.SelectCommand.Parameters.AddWithValue("ST_REP_TITLE", _ReportParamTitle)
                _da.SelectCommand.Parameters.AddWithValue("ST_HAVING", _ReportParamHaving)
                _da.SelectCommand.Parameters.AddWithValue("ST_JOIN", _ReportParamJoins)
                ' Only this report takes the joins text together with the integer report type.
                _da.SelectCommand.Parameters.AddWithValue("ST_TYPE", _ReportParam_ReportType)
                _da.Fill(_dt)
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[GetAgencyRegiter]" & vbNewLine & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return _dt
    End Function
    ''' <summary>
    ''' Sends where, period and title. Having and order-by are not passed.
    ''' </summary>
    Private Function GetAgencyDealing() As DataTable
        Dim _dt As New DataTable("AGDEALING")
        Try
            Using _da As New MySqlDataAdapter("AG_DEALING", _CONN)
                _da.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                _da.SelectCommand.CommandType = CommandType.StoredProcedure
                _da.SelectCommand.Parameters.AddWithValue("ST_WHERE", _ReportParamWhere)
                _da.SelectCommand.Parameters.AddWithValue("ST_PERIOD", _ReportParamPeriod)
                _da.SelectCommand.Parameters.AddWithValue("ST_REP_TITLE", _ReportParamTitle)
                _da.Fill(_dt)
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[GetAgencyDealing]" & vbNewLine & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return _dt
    End Function

    ''' <summary>
    ''' Fills from PRODUCTN_PENDING. Its title parameter is pTITLE, not pREP_TITLE as in the other
    ''' p-prefixed procedures.
    ''' </summary>
    Private Function GetCartonReport() As DataTable
        Dim _dt As New DataTable("CARTON")
        Try
            ' Sends three p-prefixed values: where, period and the title under pTITLE. No having
            ' text and no dates are sent.
            Using _da As New MySqlDataAdapter("PRODUCTN_PENDING", _CONN)
                _da.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                _da.SelectCommand.CommandType = CommandType.StoredProcedure
                _da.SelectCommand.Parameters.AddWithValue("pWHERE", _ReportParamWhere)
                _da.SelectCommand.Parameters.AddWithValue("pPERIOD", _ReportParamPeriod)
                _da.SelectCommand.Parameters.AddWithValue("pTITLE", _ReportParamTitle)
                _da.Fill(_dt)
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[GetCartonReport]" & vbNewLine & ex.Message, My.Application.Info.Title & " - GARRETRA Printer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' As in every other function here, the table is returned even after an error has been
        ' shown.
        Return _dt
    End Function

#End Region

End Class
