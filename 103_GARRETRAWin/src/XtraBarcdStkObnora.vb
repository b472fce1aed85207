' Copies barcode stock from the previous accounting year's database into the current one as
' opening bills for one company. XShow stores the company and the fixed menu and taka codes, and
' SetCtrls finds the previous-year database and fills the purchase menu list. ImportStock first
' removes rows left by an earlier run, then pulls positive stock through a stored procedure and
' groups it by bill. For each bill it writes one billmaster row with SaveBillMasterData and the
' item lines with SaveBillTransactions, and it stops at the first failure. Every query shares the
' one MySqlConnection opened in the constructor and released in CloseMe.
Imports DevExpress.XtraEditors
Public Class XtraBarcdStkObnora

#Region "Variables"
    Private services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Opened once in the constructor and used by every query, the stored procedure call and the
    ''' menu binding. CloseMe disposes it.
    ''' </summary>
    Private mysqlConn As MySql.Data.MySqlClient.MySqlConnection
    Private comFunc As GARRETRA.Common.comfunc
    Private ctrlBinding As GARRETRA.Common.ControlBindings
    Private companyId As Integer
    ''' <summary>
    ''' Name of the previous year's database, set by SetCtrls. The import reads stock from it, calls
    ''' the stored procedure qualified with it, and stores it in billmaster.db.
    ''' </summary>
    Private preyeardb As String
    ''' <summary>
    ''' Fixed at -100 by XShow. It tags every billmaster and btrans row this form writes, and the
    ''' delete at the start of ImportStock matches on it, so a second import replaces the first one.
    ''' </summary>
    Private menuType As Integer
    ''' <summary>
    ''' Fixed at -5 by XShow and written into every btrans row.
    ''' </summary>
    Private takatransid As Integer
#End Region

#Region "Constructor"
    ''' <summary>
    ''' The database name goes to Fetch, whose connection string opens mysqlConn. If opening fails,
    ''' the error is shown and the form is released at once.
    ''' </summary>
    Public Sub New(ByVal databasename As String)
        InitializeComponent()
        services = New RaldaDor.Services.Fetch(databasename)
        comFunc = New GARRETRA.Common.comfunc()
        ctrlBinding = New GARRETRA.Common.ControlBindings()

        Try
            mysqlConn = New MySql.Data.MySqlClient.MySqlConnection(services.GetConnectionString)
            mysqlConn.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CloseMe()
        End Try
    End Sub
#End Region

#Region "Functions"
    ''' <summary>
    ''' The form is shown only when SetCtrls succeeds, which requires an earlier-year database.
    ''' Otherwise it is released without ever appearing.
    ''' </summary>
    Public Sub XShow(ByVal parent As Form, ByVal company_id As Integer)
        Me.Text = "Import Barcode Stock - Obnora"
        companyId = company_id
        menuType = -100
        takatransid = -5

        If Me.SetCtrls() = True Then
            Me.Show(parent)
        Else
            CloseMe()
        End If
    End Sub

    ''' <summary>
    ''' Sets the controls for initialization
    ''' </summary>
    ''' <returns>Boolean.</returns>
    Private Function SetCtrls() As Boolean
        Dim result As Boolean = False

        Try
            proBarCtrl.EditValue = 0
            lblMessage.Text = ""
            lblProcess.Text = ""
            ' Import stays disabled until at least one purchase menu is checked in chkBoxPurchase
            ' (see its EditValueChanged handler).
            btnImport.Enabled = False
            ' The previous-year database name is derived from the name of the currently connected
            ' database.
            preyeardb = comFunc.GetPreviousYearDatabase(mysqlConn.Database, mysqlConn)

            ' An empty name means there is no earlier year to import from. SetCtrls then returns
            ' False and XShow closes the form.
            If preyeardb.Trim.Length > 0 Then
                lblMessage.Text = "Import stock from " & comFunc.GetAccountingYear(preyeardb) & " to " &
                                  comFunc.GetAccountingYear(mysqlConn.Database)
                ' Fills the checked list with purchase-only menu types. Its EditValue text is
                ' later placed directly inside the IN (...) filter in GetBarcodeStock.
                ctrlBinding.SetMenuCheckedCmbList(chkBoxPurchase, mysqlConn, GARRETRA.Common.Enumerations.MENUTYPES.PURCHASEONLY, 0, False, False)
                result = True
            Else
                XtraMessageBox.Show("Previous year data doesn't exist.", My.Application.Info.Title, MessageBoxButtons.OK,
                                MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            result = False
            XtraMessageBox.Show("[SetCtrls]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Closes the form and dispose/release all objects
    ''' </summary>
    Private Sub CloseMe()
        Try
            services = Nothing
            comFunc = Nothing
            ctrlBinding = Nothing
            ' The Finally block disposes the connection even if Dispose throws, because the empty
            ' Catch swallows the error first.
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            If IsNothing(mysqlConn) = False Then
                mysqlConn.Dispose()
            End If
        End Try
    End Sub
#End Region

#Region "Form Events"
    ''' <summary>
    ''' Closing by any route (button, F9 or window frame) passes through here to release the shared
    ''' objects and the connection.
    ''' </summary>
    Private Sub XtraBarcdStk_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Sub XtraBarcdStk_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Shortcuts react only when no modifier is held: F6 triggers Import and F9 triggers Close,
        ' through their buttons so the same checks run.
        If e.Shift = False And e.Control = False And e.Alt = False Then
            If e.KeyCode = Keys.F6 Then
                btnImport.PerformClick()
            End If
            If e.KeyCode = Keys.F9 Then
                btnClose.PerformClick()
            End If
        End If
    End Sub
#End Region

#Region "Controls Events"
    Private Sub chkBoxPurchase_EditValueChanged(sender As System.Object, e As System.EventArgs) _
                                               Handles chkBoxPurchase.EditValueChanged
        ' The button is enabled only while the checked list's value has non-empty text, meaning
        ' something is selected.
        btnImport.Enabled = chkBoxPurchase.EditValue.ToString.Length > 0
    End Sub

    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnImport_Click(sender As System.Object, e As System.EventArgs) Handles btnImport.Click
        ' Button2 (No) is the default, so pressing Enter on the prompt does not start the import.
        Dim result As DialogResult = XtraMessageBox.Show("Are you sure you want to import?", My.Application.Info.Title,
                                                         MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                                                         MessageBoxDefaultButton.Button2)
        If result = DialogResult.Yes Then
            If ImportStock() Then
                XtraMessageBox.Show("Barcode stock imported successfully.", My.Application.Info.Title, MessageBoxButtons.OK,
                                MessageBoxIcon.Information)
                ' The form closes only on full success. After a failure it stays open so the
                ' import can be run again.
                Me.Close()
            End If
        End If
    End Sub
#End Region

#Region "Import Stock"
    Private Function ImportStock() As Boolean
        Dim result As Boolean = False
        Dim dttblOBSTK As New DataTable
        Dim dttblUniqBillid As New DataTable
        Dim billid As Integer = 0
        Dim QryStr As String = ""
        Dim billmasterid As Integer = 0
        ' Ending year of the previous accounting year, passed along with each bill to
        ' SaveBillMasterData.
        Dim endingyear As String = comFunc.GetAccountingEndingYear(preyeardb)

        Try
            Me.Cursor = Cursors.WaitCursor
            proBarCtrl.EditValue = 0
            lblProcess.Text = "Getting stock. Please wait.."
            ' DoEvents lets the label and cursor repaint before the long-running queries block the
            ' UI thread.
            Application.DoEvents()
            ' Removes every bill and line from an earlier import for this company and menu type,
            ' so a re-run does not duplicate stock. This happens before the fetch, so if the fetch
            ' returns no rows the earlier import is gone and the result stays False.
            QryStr =
                "delete from billmaster where (menutype=" & menuType & ") and (coid=" & companyId & "); commit;" &
                "delete from btrans where (menu_type=" & menuType & ") and (companyid=" & companyId & "); commit;"
            comFunc.ExecuteQry(QryStr, mysqlConn)
            dttblOBSTK = GetBarcodeStock()

            If dttblOBSTK.Rows.Count > 0 Then
                lblProcess.Text = "Importing barcode stock. Please wait.."
                ' ToTable(True, "billid") keeps one row per distinct billid. For example, stock
                ' rows with billids 7, 7 and 9 give two bills, and the progress bar maximum
                ' becomes 2.
                dttblUniqBillid = dttblOBSTK.DefaultView.ToTable(True, "billid")
                proBarCtrl.Properties.Maximum = dttblUniqBillid.Rows.Count

                For Each row As DataRow In dttblUniqBillid.Rows
                    billid = row.Item("billid")
                    billmasterid = SaveBillMasterData(billid, dttblOBSTK, endingyear)

                    ' A return of 0 means the master insert failed. The loop then stops with
                    ' result False, so no success message is shown.
                    If billmasterid > 0 Then
                        result = SaveBillTransactions(billmasterid, billid, dttblOBSTK)
                        If result = False Then Exit For
                    Else
                        result = False
                        Exit For
                    End If
                    ' The bar advances once per bill written, matching the maximum set from the
                    ' distinct bill count.
                    proBarCtrl.PerformStep()
                    Application.DoEvents()
                Next
            Else
                XtraMessageBox.Show("There is no stock!", My.Application.Info.Title, MessageBoxButtons.OK,
                                MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[ImportStock]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK,
                            MessageBoxIcon.Error)
        Finally
            ' The Finally block resets the progress bar, label and cursor whatever the outcome,
            ' including a failed bill or an exception.
            If IsNothing(dttblOBSTK) = False Then dttblOBSTK.Dispose()
            If IsNothing(dttblUniqBillid) = False Then dttblUniqBillid.Dispose()
            proBarCtrl.EditValue = 0
            lblProcess.Text = ""
            Me.Cursor = Cursors.Default
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Runs retail_obnora_itm_stock from the previous-year database with the where clause, blank
    ''' period and title, the company id and a having filter of bqty&gt;0, so only items with
    ''' positive quantity come back. On error the table returned is empty, which ImportStock reports
    ''' as no stock.
    ''' </summary>
    Private Function GetBarcodeStock() As DataTable
        Dim dttbl As New DataTable
        Dim wherestr As String = ""

        Try
            wherestr = " where (billmaster.menutype in (" & chkBoxPurchase.EditValue & ")) and " &
                       "(billmaster.coid=" & companyId & ") "

            Using mysqlDa As New MySql.Data.MySqlClient.MySqlDataAdapter(preyeardb & ".retail_obnora_itm_stock", mysqlConn)
                ' The command timeout is set to the connection timeout in seconds, so a long stock
                ' query gets the same allowance as opening the connection.
                mysqlDa.SelectCommand.CommandTimeout = mysqlConn.ConnectionTimeout
                mysqlDa.SelectCommand.CommandType = CommandType.StoredProcedure
                mysqlDa.SelectCommand.Parameters.AddWithValue("pwhere", wherestr)
                mysqlDa.SelectCommand.Parameters.AddWithValue("pperiod", "")
                mysqlDa.SelectCommand.Parameters.AddWithValue("prep_title", "")
                mysqlDa.SelectCommand.Parameters.AddWithValue("pcoids", companyId)
                mysqlDa.SelectCommand.Parameters.AddWithValue("phaving", "having (bqty>0)")
                mysqlDa.Fill(dttbl)
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[GetBarcodeStock]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK,
                            MessageBoxIcon.Error)
        End Try

        Return dttbl
    End Function

    ''' <summary>
    ''' Builds one billmaster row from the first stock row of the given billid. The number from
    ''' comFunc.GetMaxNo serves as both trnasid and voucherno, and it is returned as the new bill
    ''' id, or 0 after any error.
    ''' </summary>
    Private Function SaveBillMasterData(ByVal billid As Integer, ByVal d As DataTable, ByVal endingyear As String) As Integer
        Dim result As Integer = 0
        Dim rows() As DataRow = Nothing
        Dim QryStr As String = ""
        Dim vno As Integer = 0
        Dim bno As String = ""
        Dim bdt As String = ""
        Dim challn As String = ""

        Try
            QryStr =
                "insert into billmaster (trnasid,voucherno,coid,menutype,mnuactransid,actrnasid,bill,billdate,eptid,db,old_billid,py_menu,shfted,challn) " &
                "values (@trnasid,@voucherno,@coid,@menutype,@mnuactransid,@actrnasid,@bill,@billdate,@eptid,@db,@old_billid,@py_menu,@shfted,@challn); commit;"
            ' This is never empty for the caller's billids, because they were taken from the same
            ' table.
            rows = d.Select("billid=" & billid)
            result = CInt(comFunc.GetMaxNo("billmaster", "trnasid", mysqlConn, ""))
            vno = result
            ' The old bill number is prefixed with "O". For example, a bno of 152 is stored as
            ' "O152".
            bno = "O" & rows(0)("bno").ToString
            ' The date is normalised to yyyy/MM/dd text, so a bdt of 5 March parses and becomes
            ' "…/03/05".
            bdt = Date.Parse(rows(0)("bdt")).ToString("yyyy/MM/dd")
            challn = rows(0)("vhno").ToString

            Using mysqlCmd As New MySql.Data.MySqlClient.MySqlCommand(QryStr, mysqlConn)
                mysqlCmd.CommandTimeout = mysqlConn.ConnectionTimeout
                mysqlCmd.Parameters.AddWithValue("@trnasid", result)
                mysqlCmd.Parameters.AddWithValue("@voucherno", vno)
                mysqlCmd.Parameters.AddWithValue("@coid", companyId)
                mysqlCmd.Parameters.AddWithValue("@menutype", menuType)
                mysqlCmd.Parameters.AddWithValue("@mnuactransid", rows(0)("bookid"))
                mysqlCmd.Parameters.AddWithValue("@actrnasid", rows(0)("partyid"))
                mysqlCmd.Parameters.AddWithValue("@bill", bno)
                mysqlCmd.Parameters.AddWithValue("@billdate", bdt)
                mysqlCmd.Parameters.AddWithValue("@eptid", rows(0)("eptid"))
                ' The db, old_billid and py_menu columns record where the bill came from in the
                ' previous year. The shfted column marks the bill as carried forward.
                mysqlCmd.Parameters.AddWithValue("@db", preyeardb)
                mysqlCmd.Parameters.AddWithValue("@old_billid", billid)
                mysqlCmd.Parameters.AddWithValue("@py_menu", rows(0)("menutype"))
                mysqlCmd.Parameters.AddWithValue("@shfted", 1)
                mysqlCmd.Parameters.AddWithValue("@challn", challn)
                mysqlCmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            result = 0
            XtraMessageBox.Show("[SaveBillMasterData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK,
                            MessageBoxIcon.Error)
        Finally
            rows = Nothing
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Writes one btrans line per stock row of the old bill and attaches it to newbillid. It
    ''' returns True only after every row is inserted. One command object is reused for all rows.
    ''' </summary>
    Private Function SaveBillTransactions(ByVal newbillid As Integer, ByVal billid As Integer, ByVal d As DataTable) As Boolean
        Dim result As Boolean = False
        Dim rows() As DataRow = Nothing
        Dim QryStr As String = ""
        Dim bdt As String = ""
        Dim trnasid As String = ""
        Dim mysqlCmd As MySql.Data.MySqlClient.MySqlCommand = Nothing
        Dim srno As Integer = 0
        Dim qty As Double = 0
        Dim rate As Double = 0
        Dim amount As Double = 0

        Try
            QryStr =
                "insert into btrans (trnasid,billtransid,srno,desc1,desc2,qty,pqty,rate,amount,itemcode,companyid,acitemrate," &
                "billdt,prate,srate,menu_type,ubar,recuniq,gst_sgr,dqty,desg,netrate,weight,kgdiff,barcode,mrp,disper,takatransid,stdbarcd,sizes) " &
                "values (@trnasid,@billtransid,@srno,@desc1,@desc2,@qty,@pqty,@rate,@amount,@itemcode,@companyid,@acitemrate," &
                "@billdt,@prate,@srate,@menu_type,@ubar,@recuniq,@gst_sgr,@dqty,@desg,@netrate,@weight,@kgdiff,@barcode,@mrp,@disper,@takatransid,@stdbarcd,@sizes);"
            rows = d.Select("billid=" & billid)
            mysqlCmd = New MySql.Data.MySqlClient.MySqlCommand(QryStr, mysqlConn)
            mysqlCmd.CommandTimeout = mysqlConn.ConnectionTimeout

            For i As Integer = 0 To rows.Length - 1
                srno = srno + 1
                trnasid = Format(newbillid, Replace(Space(12), " ", "0")) & "." & Format(srno, Replace(Space(3), " ", "0"))
                bdt = Date.Parse(rows(i)("bdt")).ToString("yyyy/MM/dd")
                qty = rows(i)("bqty")
                rate = rows(i)("rate")
                ' For example, a qty of 1.5 at a rate of 10.333 gives 15.4995, which rounds to
                ' 15.50.
                amount = Math.Round(qty * rate, 2)

                mysqlCmd.Parameters.AddWithValue("@trnasid", trnasid)
                mysqlCmd.Parameters.AddWithValue("@billtransid", newbillid)
                mysqlCmd.Parameters.AddWithValue("@srno", srno)
                mysqlCmd.Parameters.AddWithValue("@desc1", rows(i)("item"))
                mysqlCmd.Parameters.AddWithValue("@desc2", rows(i)("item_desc"))
                mysqlCmd.Parameters.AddWithValue("@qty", qty)
                ' The same quantity also fills the dqty column, and the rate also fills acitemrate
                ' and prate.
                mysqlCmd.Parameters.AddWithValue("@pqty", qty)
                mysqlCmd.Parameters.AddWithValue("@rate", rate)
                mysqlCmd.Parameters.AddWithValue("@amount", amount)
                mysqlCmd.Parameters.AddWithValue("@itemcode", rows(i)("itemcode"))
                mysqlCmd.Parameters.AddWithValue("@companyid", companyId)
                mysqlCmd.Parameters.AddWithValue("@acitemrate", rate)
                mysqlCmd.Parameters.AddWithValue("@billdt", bdt)
                mysqlCmd.Parameters.AddWithValue("@prate", rate)
                mysqlCmd.Parameters.AddWithValue("@srate", rows(i)("srate"))
                mysqlCmd.Parameters.AddWithValue("@netrate", rows(i)("netrate"))
                mysqlCmd.Parameters.AddWithValue("@menu_type", menuType)
                mysqlCmd.Parameters.AddWithValue("@ubar", rows(i)("ubar"))
                mysqlCmd.Parameters.AddWithValue("@barcode", rows(i)("barcode_no"))
                mysqlCmd.Parameters.AddWithValue("@recuniq", rows(i)("recuniq"))
                mysqlCmd.Parameters.AddWithValue("@gst_sgr", rows(i)("gst_sgr"))
                mysqlCmd.Parameters.AddWithValue("@dqty", qty)
                ' desg receives the current local time as dd/MM/yyyy hh:mm:ss tt text.
                mysqlCmd.Parameters.AddWithValue("@desg", Now.ToString("dd/MM/yyyy hh:mm:ss tt"))
                mysqlCmd.Parameters.AddWithValue("@weight", rows(i)("weight"))
                mysqlCmd.Parameters.AddWithValue("@kgdiff", rows(i)("kgdiff"))
                mysqlCmd.Parameters.AddWithValue("@mrp", rows(i)("mrp"))
                mysqlCmd.Parameters.AddWithValue("@disper", rows(i)("disper"))
                mysqlCmd.Parameters.AddWithValue("@takatransid", takatransid)
                mysqlCmd.Parameters.AddWithValue("@sizes", rows(i)("sizes"))
                ' The source stock row's own trnasid is kept in stdbarcd, which links each new
                ' line back to its previous-year record.
                mysqlCmd.Parameters.AddWithValue("@stdbarcd", rows(i)("trnasid"))
                mysqlCmd.ExecuteNonQuery()
                ' The parameters are cleared so that the next row can add the same names again on
                ' the reused command. Without this, the second row would add duplicate parameter
                ' names.
                mysqlCmd.Parameters.Clear()
            Next

            result = True
        Catch ex As Exception
            result = False
            XtraMessageBox.Show("[SaveBillTransactions]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK,
                            MessageBoxIcon.Error)
        Finally
            If IsNothing(mysqlCmd) = False Then mysqlCmd.Dispose()
            rows = Nothing
        End Try

        Return result
    End Function
#End Region

End Class
