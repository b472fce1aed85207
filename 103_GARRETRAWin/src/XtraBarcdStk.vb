' Copies barcode stock from the previous accounting year's database into the current one as
' opening bills for one company, all tagged with menu type -100. The constructor opens one MySQL
' connection that every later query shares. XShow must follow it: SetCtrls finds the previous-year
' database and fills the purchase-menu list. Import then clears rows from earlier runs, reads
' stock through a stored procedure in the old database, and writes a billmaster header and its
' btrans lines for each source bill. CloseMe frees the helpers and the connection on close or on a
' failed start.
Imports GARRETRA.Common.Enumerations
Public Class XtraBarcdStk

    Private services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Opened once in the constructor and used by every query and command here; CloseMe disposes
    ''' it.
    ''' </summary>
    Private mysqlConn As MySql.Data.MySqlClient.MySqlConnection
    Private comFunc As GARRETRA.Common.comfunc
    Private ctrlBinding As GARRETRA.Common.ControlBindings
    Private companyId As Integer
    ''' <summary>
    ''' Name of the previous-year database, set by SetCtrls. It is used as the schema prefix for the
    ''' stock procedure and is stored in each imported header's db column.
    ''' </summary>
    Private preyeardb As String
    ''' <summary>
    ''' Set to -100 in XShow. Every row this form inserts or deletes is keyed on it, so a rerun
    ''' replaces the earlier import instead of adding to it.
    ''' </summary>
    Private menuType As Integer

#Region "Constructor"

    Public Sub New(databasename As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        services = New RaldaDor.Services.Fetch(databasename)
        comFunc = New GARRETRA.Common.comfunc
        ctrlBinding = New GARRETRA.Common.ControlBindings

        ' If the connection cannot be opened, the error is shown and the form disposes itself at
        ' once.
        Try
            mysqlConn = New MySql.Data.MySqlClient.MySqlConnection(services.GetConnectionString)
            mysqlConn.Open()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Connection Open]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.CloseMe()
        End Try

    End Sub

    ''' <summary>
    ''' Sets the company and menu type that ImportStock relies on. The form is shown modeless only
    ''' when SetCtrls succeeds; otherwise it is disposed without being shown.
    ''' </summary>
    Public Sub XShow(parent As Form, ByVal company_id As Integer)

        Me.Text = "Import Barcode Stock"
        Me.companyId = company_id
        Me.menuType = -100
        If SetCtrls() Then
            Me.Show(parent)
        Else
            CloseMe()
        End If

    End Sub

    ''' <summary>
    ''' Returns True only when a previous-year database name is found and no exception occurs. The
    ''' import button stays disabled until a purchase menu is checked.
    ''' </summary>
    Private Function SetCtrls() As Boolean

        SetCtrls = False

        Try

            proBarCtrl.EditValue = 0
            lblMessage.Text = ""
            lblProcess.Text = ""
            btnImport.Enabled = False
            preyeardb = comFunc.GetPreviousYearDatabase(mysqlConn.Database, mysqlConn)
            ' A name made only of spaces counts as no previous year.
            If preyeardb.Trim.Length > 0 Then

                lblMessage.Text = "Import stock from " & comFunc.GetAccountingYear(preyeardb) & " to " & comFunc.GetAccountingYear(mysqlConn.Database)
                ' The checked values of this list later become the IN list that filters source
                ' bills by menu type in GetBarcodeStock.
                ctrlBinding.SetMenuCheckedCmbList(chkBoxPurchase, mysqlConn, MENUTYPES.PURCHASEONLY, 0, False, False)
                SetCtrls = True


            Else

                DevExpress.XtraEditors.XtraMessageBox.Show("Previous year data doesn't exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

            End If


        Catch ex As Exception

            SetCtrls = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetCtrls]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' Runs from FormClosing, from a failed XShow and from a failed connection. Errors are
    ''' swallowed, and the Finally block still disposes the connection if disposing the form throws.
    ''' </summary>
    Private Sub CloseMe()
        Try
            services = Nothing
            comFunc = Nothing
            Me.ctrlBinding = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            If (Not IsNothing(Me.mysqlConn)) Then mysqlConn.Dispose()

        End Try

    End Sub

    Private Sub XtraBarcdStk_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Me.CloseMe()

    End Sub

    Private Sub XtraBarcdStk_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        ' F6 and F9 trigger the buttons only when no Shift, Ctrl or Alt key is held.
        If e.Shift = False And e.Control = False And e.Alt = False Then

            If e.KeyCode = Keys.F6 Then btnImport.PerformClick()
            If e.KeyCode = Keys.F9 Then btnClose.PerformClick()

        End If

    End Sub

#End Region

#Region "Page Events"
    Private Sub chkBoxPurchase_EditValueChanged(sender As Object, e As EventArgs) Handles chkBoxPurchase.EditValueChanged
        ' Import becomes available once the checked list's value has any text, that is, once at
        ' least one menu is ticked.
        btnImport.Enabled = (chkBoxPurchase.EditValue).ToString.Length > 0
    End Sub
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnImport_Click(sender As Object, e As EventArgs) Handles btnImport.Click
        ' The default button is No. The form closes only after a successful import, so after a
        ' failure it stays open for another try.
        If DevExpress.XtraEditors.XtraMessageBox.Show("Are you sure you want to import?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            If ImportStock() Then
                DevExpress.XtraEditors.XtraMessageBox.Show("Barcode stock imported successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.Close()
            End If
        End If
    End Sub
#End Region

#Region "Other Methods"

    ''' <summary>
    ''' Returns True only when stock rows exist and every bill header and all its lines are saved.
    ''' The first failure stops the loop and the result is False.
    ''' </summary>
    Private Function ImportStock() As Boolean
        ImportStock = False
        Dim dt As New DataTable
        Dim dtbills As New DataTable
        Dim bid As Integer = 0
        Dim qry As String = ""
        Dim newbillid As Integer = 0
        Dim endyear As String = comFunc.GetAccountingEndingYear(preyeardb)
        Try
            Cursor = Cursors.WaitCursor
            proBarCtrl.EditValue = 0
            lblProcess.Text = "Getting stock. Please wait.."
            Application.DoEvents()
            ' Earlier imported headers and lines for this company and menu type are removed before
            ' the stock is read. If the read then returns nothing, those earlier rows are still
            ' gone.
            qry = "delete from billmaster where (menutype=" & menuType & ") and (coid=" & companyId & "); commit;" & _
                  "delete from btrans where (menu_type=" & menuType & ") and (companyid=" & companyId & "); commit;"
            comFunc.ExecuteQry(qry, mysqlConn)

            dt = GetBarcodeStock()

            ' An empty table, including the one GetBarcodeStock returns after an error, leaves the
            ' result False.
            If dt.Rows.Count > 0 Then
                lblProcess.Text = "Importing barcode stock. Please wait.."
                ' Distinct source bill ids drive the loop. For example, rows with billid 5, 5 and
                ' 8 give two bills, so the progress maximum is 2.
                dtbills = dt.DefaultView.ToTable(True, "billid")
                proBarCtrl.Properties.Maximum = dtbills.Rows.Count
                For Each dr As DataRow In dtbills.Rows
                    bid = dr("billid")
                    newbillid = SaveBillMasterData(bid, dt, endyear)
                    ' When the header insert returns 0, or a line insert fails, the loop stops and
                    ' the result is False.
                    If newbillid > 0 Then
                        ImportStock = SaveBillTransactions(newbillid, bid, dt)
                        If ImportStock = False Then Exit For
                    Else
                        ImportStock = False
                        Exit For
                    End If
                    proBarCtrl.PerformStep()
                    Application.DoEvents()
                Next

            Else
                DevExpress.XtraEditors.XtraMessageBox.Show("There is no stock!", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[ImportStock]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If (Not IsNothing(dt)) Then dt.Dispose()
            If (Not IsNothing(dtbills)) Then dtbills.Dispose()
            proBarCtrl.EditValue = 0
            lblProcess.Text = ""
            Cursor = Cursors.Default
        End Try

    End Function

    ''' <summary>
    ''' Calls retail_party_itm_stock in the previous-year schema. It passes a where clause built
    ''' from the checked menus, the company and items whose stock flag is '1', plus a having clause
    ''' that keeps only rows with a positive bqty. On error the message is shown and the empty table
    ''' is returned.
    ''' </summary>
    Private Function GetBarcodeStock() As DataTable

        Dim dt As New DataTable
        Dim pwhere As String = ""
        Dim pperiod As String = ""
        Dim prep_title As String = ""
        Dim phaving As String = "having (bqty>0)"
        Try
            pwhere = " where (billmaster.menutype in (" & chkBoxPurchase.EditValue & ")) and (billmaster.coid=" & companyId & ") and (itemmaster.stock='1') "
            Using da As MySql.Data.MySqlClient.MySqlDataAdapter = New MySql.Data.MySqlClient.MySqlDataAdapter(preyeardb & ".retail_party_itm_stock", mysqlConn)
                ' The command timeout reuses the connection's timeout value.
                da.SelectCommand.CommandTimeout = mysqlConn.ConnectionTimeout
                da.SelectCommand.CommandType = CommandType.StoredProcedure
                da.SelectCommand.Parameters.AddWithValue("pwhere", pwhere)
                da.SelectCommand.Parameters.AddWithValue("pperiod", pperiod)
                da.SelectCommand.Parameters.AddWithValue("prep_title", prep_title)
                da.SelectCommand.Parameters.AddWithValue("pcoids", companyId)
                da.SelectCommand.Parameters.AddWithValue("phaving", phaving)
                da.Fill(dt)
            End Using
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetBarcodeStock]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Writes one header for a source bill from the first stock row of that bill. It returns the
    ''' new header id, or 0 on any error, and 0 stops ImportStock.
    ''' </summary>
    Private Function SaveBillMasterData(billid As Integer, d As DataTable, endingyear As String) As Integer
        SaveBillMasterData = 0
        Dim dr() As DataRow = Nothing
        Dim qry As String = ""
        Dim voucherno As Integer = 0
        Dim bno As String = ""
        Dim bdt As String = ""
        Dim challn As String = ""
        Try

            qry = "insert into billmaster (trnasid,voucherno,coid,menutype,mnuactransid,actrnasid,bill,billdate,eptid,db,old_billid,py_menu,shfted,challn) " & _
                  "values (@trnasid,@voucherno,@coid,@menutype,@mnuactransid,@actrnasid,@bill,@billdate,@eptid,@db,@old_billid,@py_menu,@shfted,@challn); commit;"

            dr = d.Select("billid=" & billid)
            ' The value GetMaxNo gives for billmaster.trnasid serves as the header id, the voucher
            ' number and the return value.
            SaveBillMasterData = comFunc.GetMaxNo("billmaster", "trnasid", mysqlConn, "")
            voucherno = SaveBillMasterData
            ' The source bill number gets an "O" prefix, so 123 is stored as "O123".
            bno = "O" & dr(0)("bno").ToString
            ' The source date is parsed and rewritten as yyyy/MM/dd before insert.
            bdt = DateTime.Parse(dr(0)("bdt")).ToString("yyyy/MM/dd")
            challn = dr(0)("vhno").ToString
            Using cmd As MySql.Data.MySqlClient.MySqlCommand = New MySql.Data.MySqlClient.MySqlCommand(qry, mysqlConn)
                cmd.CommandTimeout = mysqlConn.ConnectionTimeout
                cmd.Parameters.AddWithValue("@trnasid", SaveBillMasterData)
                cmd.Parameters.AddWithValue("@voucherno", voucherno)
                cmd.Parameters.AddWithValue("@coid", companyId)
                cmd.Parameters.AddWithValue("@menutype", menuType)
                cmd.Parameters.AddWithValue("@mnuactransid", dr(0)("bookid"))
                cmd.Parameters.AddWithValue("@actrnasid", dr(0)("partyid"))
                cmd.Parameters.AddWithValue("@bill", bno)
                cmd.Parameters.AddWithValue("@billdate", bdt)
                cmd.Parameters.AddWithValue("@eptid", dr(0)("eptid"))
                ' db, old_billid and py_menu record where the bill came from: the source database,
                ' the source bill id and the source menu type. shfted is always 1.
                cmd.Parameters.AddWithValue("@db", preyeardb)
                cmd.Parameters.AddWithValue("@old_billid", billid)
                cmd.Parameters.AddWithValue("@py_menu", dr(0)("menutype"))
                cmd.Parameters.AddWithValue("@shfted", 1)
                cmd.Parameters.AddWithValue("@challn", challn)
                cmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            SaveBillMasterData = 0
            DevExpress.XtraEditors.XtraMessageBox.Show("[SaveBillMasterData]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dr = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Inserts one btrans line per stock row of the source bill under the new header id. Any error
    ''' returns False, and lines inserted before the error stay in the table.
    ''' </summary>
    Private Function SaveBillTransactions(newbillid As Integer, billid As Integer, d As DataTable) As Boolean
        SaveBillTransactions = False
        Dim dr() As DataRow = Nothing
        Dim qry As String = ""
        Dim tdt As String = ""
        Dim trnsacid As String = ""
        Dim cmd As MySql.Data.MySqlClient.MySqlCommand = Nothing
        Dim i As Integer = 0
        Dim qty As Double = 0
        Dim rate As Double = 0
        Dim amount As Double = 0
        Try

            qry = "insert into btrans (trnasid,billtransid,srno,desc1,desc2,qty,pqty,rate,amount,itemcode,companyid,acitemrate,billdt,prate,srate,menu_type,ubar,recuniq,gst_sgr,dqty,desg,netrate,weight,kgdiff) " & _
                  "values (@trnasid,@billtransid,@srno,@desc1,@desc2,@qty,@pqty,@rate,@amount,@itemcode,@companyid,@acitemrate,@billdt,@prate,@srate,@menu_type,@ubar,@recuniq,@gst_sgr,@dqty,@desg,@netrate,@weight,@kgdiff);"
            dr = d.Select("billid=" & billid)
            ' One command is reused for every line, and its parameters are rebuilt on each pass.
            cmd = New MySql.Data.MySqlClient.MySqlCommand(qry, mysqlConn)
            cmd.CommandTimeout = mysqlConn.ConnectionTimeout
            For itr As Integer = 0 To dr.Length - 1
                i = i + 1
                trnsacid = Format(newbillid, Replace(Space(12), " ", "0")) & "." & Format(i, Replace(Space(3), " ", "0"))
                tdt = DateTime.Parse(dr(itr)("bdt")).ToString("yyyy/MM/dd")
                qty = dr(itr)("bqty")
                rate = dr(itr)("rate")
                ' Math.Round on a Double rounds halves to even. For example, 2.5 × 10.25 = 25.625
                ' becomes 25.62.
                amount = Math.Round(qty * rate, 2)
                cmd.Parameters.AddWithValue("@trnasid", trnsacid)
                cmd.Parameters.AddWithValue("@billtransid", newbillid)
                cmd.Parameters.AddWithValue("@srno", i)
                cmd.Parameters.AddWithValue("@desc1", dr(itr)("item"))
                cmd.Parameters.AddWithValue("@desc2", dr(itr)("item_desc"))
                cmd.Parameters.AddWithValue("@qty", qty)
                ' The quantity fills qty, pqty and dqty, and the rate fills rate, acitemrate and
                ' prate.
                cmd.Parameters.AddWithValue("@pqty", qty)
                cmd.Parameters.AddWithValue("@rate", rate)
                cmd.Parameters.AddWithValue("@amount", amount)
                cmd.Parameters.AddWithValue("@itemcode", dr(itr)("itemcode"))
                cmd.Parameters.AddWithValue("@companyid", companyId)
                cmd.Parameters.AddWithValue("@acitemrate", rate)
                cmd.Parameters.AddWithValue("@billdt", tdt)
                cmd.Parameters.AddWithValue("@prate", rate)
                cmd.Parameters.AddWithValue("@srate", dr(itr)("srate"))
                cmd.Parameters.AddWithValue("@netrate", dr(itr)("netrate"))
                cmd.Parameters.AddWithValue("@menu_type", menuType)
                cmd.Parameters.AddWithValue("@ubar", dr(itr)("barcode_no"))
                cmd.Parameters.AddWithValue("@recuniq", dr(itr)("recuniq"))
                cmd.Parameters.AddWithValue("@gst_sgr", dr(itr)("gst_sgr"))
                cmd.Parameters.AddWithValue("@dqty", qty)
                ' desg gets the current time as dd/MM/yyyy hh:mm:ss with AM/PM.
                cmd.Parameters.AddWithValue("@desg", Now.ToString("dd/MM/yyyy hh:mm:ss tt"))
                cmd.Parameters.AddWithValue("@weight", dr(itr)("weight"))
                cmd.Parameters.AddWithValue("@kgdiff", dr(itr)("kgdiff"))
                cmd.ExecuteNonQuery()
                ' AddWithValue appends new parameters each pass. Clearing them stops the next line
                ' from carrying duplicate names.
                cmd.Parameters.Clear()
            Next
            SaveBillTransactions = True
        Catch ex As Exception
            SaveBillTransactions = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[SaveBillTransactions]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The command is disposed whether the loop ends normally or by an exception.
            If (Not IsNothing(cmd)) Then cmd.Dispose()
            dr = Nothing
        End Try
    End Function

#End Region

End Class
