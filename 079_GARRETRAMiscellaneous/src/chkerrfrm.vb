' Checks one company's garretra accounting rows and shows the problems in the flxec grid, with
' radio buttons choosing between two checks. With rb1 it scans every menu type and lists vouchers
' whose balance is not zero. With rb2 it lists BillID -100 rows that have a negative CrAmount and
' offers a repair. The caller must use New(DatabaseName), which opens one connection shared by
' every query, and then ShowMeNow. isChecking guards the scan because Application.DoEvents lets
' clicks and close requests run in the middle of the loop.
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid


Public Class chkerrfrm
    Inherits Form

    ''' <summary>
    ''' Puts a fixed header naming the failing routine in front of the exception message and shows
    ''' both in a warning box, so each Catch block reports its error without rethrowing it.
    ''' </summary>
    Private Sub Exceptions(ByVal ErrMsg As String, ByVal ErrGeneratedIN As String)
        Dim StrTitle As String = "An exception was encountered." & vbCrLf & _
                "Please contact the Software Vendor to inform about this exception." & vbCrLf & _
                "Sorry for the inconvenience." & vbCrLf & vbCrLf & _
                "Exception Description: [ " & ErrGeneratedIN & " ]" & vbCrLf
        MessageBox.Show(StrTitle & ErrMsg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub
    ''' <summary>
    ''' Holds the column index of each flxec column, filled in by InitializeGrd. Every cell access
    ''' goes through these fields, so the indexes 0 to 12 must stay in line with Cols.Count = 13.
    ''' </summary>
    Private Structure flxcols
        Public srno As Integer
        Public type As Integer
        Public menu As Integer
        Public voucher As Integer
        Public vdate As Integer
        Public dr As Integer
        Public cr As Integer
        Public bal As Integer
        Public billid As Integer
        Public coid As Integer
        Public acyear As Integer
        Public menutype As Integer
        Public EPT As Integer
    End Structure
    Private fcol As flxcols

    Private Services As RaldaDor.Services.Fetch
    Private Conn As MySqlConnection
    Private iCoid As Integer
    Private ac_year As String
    Private user_id As Integer
    ''' <summary>
    ''' True only while GetMenuTypes is looping over menu types. btn_check_Click reads it to refuse
    ''' a second scan and FormClosing reads it to refuse closing during a scan.
    ''' </summary>
    Private isChecking As Boolean = False
    ''' <summary>
    ''' The connection opened here stays open for the life of the form and is passed to every query;
    ''' only CloseFrm closes it.
    ''' </summary>
    Public Sub New(ByVal DatabaseName As String)
        MyBase.New()
        InitializeComponent()
        Services = New RaldaDor.Services.Fetch(DatabaseName)
        Conn = New MySqlConnection(Services.GetConnectionString)
        Conn.Open()
    End Sub
    ''' <summary>
    ''' Stores the company, year and user for later queries and for LoadTransactions. The form is
    ''' shown as an MDI child only when grid setup succeeds; otherwise it releases its services and
    ''' connection and closes.
    ''' </summary>
    Public Sub ShowMeNow(ByVal parant As Form, ByVal coid As Integer, ByVal acyear As String, ByVal userid As Integer)
        Me.Text = "Check Data Errors"
        Me.MdiParent = parant
        iCoid = coid
        ac_year = acyear
        user_id = userid
        btn_repair.Visible = False
        ShowProcess(False)
        If InitializeGrd() = True Then
            Me.Show()
        Else
            CloseFrm()
            Me.Close()
        End If


    End Sub
    ''' <summary>
    ''' Returns True only if every setup step ran; on an exception it reports the error and returns
    ''' False. GetMenuTypes calls it again to rebuild the 13 unbound columns after clearing a
    ''' DataSource that CheckCreditAmtMinus may have bound.
    ''' </summary>
    Private Function InitializeGrd() As Boolean
        Dim IsInitializeGrd As Boolean = False
        Try
            Services.SetFlexGridAppearance(Me, Nothing, , , False)
            With fcol
                .srno = 0
                .type = 1
                .menu = 2
                .voucher = 3
                .vdate = 4
                .dr = 5
                .cr = 6
                .bal = 7
                .billid = 8
                .coid = 9
                .acyear = 10
                .menutype = 11
                .EPT = 12
            End With
            With flxec
                ' Leaves only the header row, so later tests of Rows.Count = 1 mean that no result
                ' rows were added.
                .Rows.Count = 1 : .Rows.Fixed = 1
                .Cols.Count = 13 : .Cols.Fixed = 1
                .SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.RowRange
                .Item(0, fcol.srno) = "SrNo"
                .Item(0, fcol.type) = "Type"
                .Item(0, fcol.menu) = "Menu"
                .Item(0, fcol.voucher) = "Voucher"
                .Item(0, fcol.vdate) = "Date"
                .Item(0, fcol.dr) = "Dr Amount"
                .Item(0, fcol.cr) = "Cr Amount"
                .Item(0, fcol.bal) = "Balance"
                .Item(0, fcol.billid) = "billid"
                .Item(0, fcol.coid) = "coid"
                .Item(0, fcol.acyear) = "acyear"
                .Item(0, fcol.menutype) = "menutype"
                .Item(0, fcol.EPT) = "ept"
                .Cols(fcol.srno).Width = 45
                .Cols(fcol.type).Width = 116
                .Cols(fcol.menu).Width = 200
                .Cols(fcol.voucher).Width = 80
                .Cols(fcol.vdate).Width = 80
                .Cols(fcol.dr).Width = 90
                .Cols(fcol.cr).Width = 90
                .Cols(fcol.bal).Width = 90
                .Cols(fcol.billid).Width = 90
                .Cols(fcol.coid).Width = 90
                .Cols(fcol.acyear).Width = 90
                .Cols(fcol.menutype).Width = 90
                ' The hidden columns keep the keys for each row; LoadTransactions reads menutype,
                ' EPT and voucher from them.
                .Cols(fcol.billid).Visible = False
                .Cols(fcol.coid).Visible = False
                .Cols(fcol.acyear).Visible = False
                .Cols(fcol.menutype).Visible = False
                .Cols(fcol.EPT).Visible = False
            End With
            Services.SetFlexGridAppearance(Me, Nothing, , , False)
            IsInitializeGrd = True
        Catch ex As Exception
            Exceptions(ex.Message, "InitializeGrd")
        End Try
        Return IsInitializeGrd
    End Function
    Private Sub btn_check_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_check.Click
        If isChecking Then Exit Sub
        ' Rows with billid 0 are deleted before either check runs, whichever radio button is
        ' selected.
        Services.ExecuteQuery("delete from garretra where billid=0; commit;", True, Conn)
        If rb1.Checked = True Then GetMenuTypes()
        If rb2.Checked = True Then CheckCreditAmtMinus()
    End Sub
    Private Sub CheckCreditAmtMinus()
        Try
            Cursor = Cursors.WaitCursor
            ' Binding the query result replaces the grid's unbound columns with the three selected
            ' fields. The filter is on company only, not on the accounting year.
            Dim dt As DataTable = Services.ExecuteQuery("SELECT TrnasID,DrAmount,CrAmount FROM GARRETRA WHERE BillID=-100 AND CompanyID=" & iCoid & " AND CrAmount<0;", Conn).Tables(0)
            flxec.DataSource = dt
            ' One row means the grid holds only its header, so there is nothing to repair.
            If flxec.Rows.Count = 1 Then
                btn_repair.Visible = False
                MessageBox.Show("There are no wrong entries.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                btn_repair.Visible = True
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "CheckCreditAmtMinus")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub
    Private Sub GetMenuTypes()
        Dim dt As New DataTable
        Try
            Cursor = Cursors.WaitCursor
            flxec.DataSource = Nothing
            InitializeGrd()
            flxec.Rows.Count = 1
            ShowProcess(True)
            ' The LEFT JOIN yields NULL labels for menu types that are missing from menumaster;
            ' IFNULL turns them into a single space for the progress label.
            dt = Services.ExecuteQuery("SELECT DISTINCT garretra.MenuType,IFNULL(menumaster.ParantMenu,SPACE(1)) AS PARANTMNU,IFNULL(menumaster.MenuDesc,SPACE(1)) AS MENUDESC FROM garretra LEFT OUTER JOIN menumaster ON (garretra.MenuType = menumaster.`MenuType`) WHERE garretra.MenuType > 0 AND garretra.CompanyID =" & iCoid & " order by garretra.MenuType;", Conn).Tables(0)
            If dt.Rows.Count > 0 Then
                ' The outer bar moves one step per menu type. With 3 distinct types, Maximum is 3
                ' and Value goes 1, 2, 3.
                pbar1.Maximum = dt.Rows.Count
                ' Set only after the query succeeds; Finally clears it on every path.
                isChecking = True
                For Each dr As DataRow In dt.Rows
                    pbar1.Value += 1
                    lbl_pro1.Text = "Checking " + dr.Item("PARANTMNU") + " [" & dr.Item("MENUDESC") + "]"
                    pbar2.Value = 0
                    pbar2.Value = 0
                    ' Repaints the labels and bars between menu types. This is the reason
                    ' isChecking must block closing and re-entry.
                    Application.DoEvents()
                    GetEntries(CInt(dr.Item("MenuType")))
                Next
                isChecking = False
                ' No rows were added, so the form closes. isChecking was already cleared, so
                ' FormClosing lets the close go through. When rows were found, the form stays open
                ' to list them.
                If flxec.Rows.Count = 1 Then
                    MessageBox.Show("There are no errors found.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.Close()
                End If
            Else
                MessageBox.Show("There are no data to be checked.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.Close()
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetMenuTypes")
        Finally
            isChecking = False
            dt.Dispose()
            ShowProcess(False)
            Cursor = Cursors.Default
        End Try

    End Sub
    ''' <summary>
    ''' Appends one grid row for each entry of the menu type whose BAL is not zero. An entry with
    ''' BAL 0 is skipped; one with BAL 12.5 is added and displayed as 12.500.
    ''' </summary>
    Private Sub GetEntries(ByVal menutype As Integer)
        Dim row As Integer = 0
        Dim dt As New DataTable
        Try
            dt = Services.GetAccountEntries(menutype, iCoid, Conn)
            If dt.Rows.Count > 0 Then
                ' The inner bar restarts for each menu type. GetMenuTypes zeroes Value before each
                ' call, so Value counts from 0 up to this Maximum.
                pbar2.Maximum = dt.Rows.Count
                With flxec
                    For Each dr As DataRow In dt.Rows
                        pbar2.Value += 1
                        lbl_pro2.Text = "Reading Voucher " + dr.Item("VHNO").ToString
                        Application.DoEvents()
                        If Val(dr.Item("BAL")) <> 0 Then
                            ' The row index doubles as the serial number. The first data row is 1,
                            ' shown as 0001, and numbering carries on across menu types because
                            ' the grid is not cleared between calls.
                            row = .Rows.Add.Index
                            .Item(row, fcol.srno) = Format(row, "0000")
                            .Item(row, fcol.type) = dr.Item("MNUPARANT")
                            .Item(row, fcol.menu) = dr.Item("MNUDESC")
                            .Item(row, fcol.voucher) = dr.Item("VHNO")
                            .Item(row, fcol.vdate) = dr.Item("AcDate")
                            .Item(row, fcol.dr) = Val(dr.Item("DRAMT")).ToString("0.000")
                            .Item(row, fcol.cr) = Val(dr.Item("CRAMT")).ToString("0.000")
                            .Item(row, fcol.bal) = Val(dr.Item("BAL")).ToString("0.000")
                            .Item(row, fcol.billid) = dr.Item("BILID")
                            .Item(row, fcol.coid) = dr.Item("COID")
                            .Item(row, fcol.acyear) = dr.Item("AcYear")
                            .Item(row, fcol.menutype) = dr.Item("MNUTYPE")
                            .Item(row, fcol.EPT) = dr.Item("EPT_ID")
                        End If
                    Next
                End With
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetEntries")
        Finally
            dt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Cancels a close that arrives during the scan through DoEvents; any other close releases the
    ''' services and connection.
    ''' </summary>
    Private Sub chkerrfrm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If isChecking Then
            e.Cancel = True
            Exit Sub
        End If
        CloseFrm()
    End Sub
    ''' <summary>
    ''' Called from FormClosing and from the failure path of ShowMeNow. Errors during disposal are
    ''' ignored, and the Finally block still closes the connection if it is open.
    ''' </summary>
    Private Sub CloseFrm()
        Try
            Services.Dispose()
            Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If Conn.State <> ConnectionState.Closed Then Conn.Close()
        End Try
    End Sub

    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Clears and shows or hides both labels and both progress bars, then calls DoEvents so the
    ''' change is painted before the long loop starts.
    ''' </summary>
    Private Sub ShowProcess(ByVal mShow As Boolean)
        lbl_pro1.Text = ""
        lbl_pro2.Text = ""
        pbar1.Value = 0
        pbar2.Value = 0
        lbl_pro1.Visible = mShow
        lbl_pro2.Visible = mShow
        pbar1.Visible = mShow
        pbar2.Visible = mShow
        Application.DoEvents()
    End Sub

    Private Sub rb2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb2.CheckedChanged

    End Sub

    Private Sub btn_repair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_repair.Click
        ' Button2 (No) is the default, so pressing Enter does not start the update. Only the rb2
        ' check has a repair step.
        If MessageBox.Show("Are you sure you want to repair?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            If rb2.Checked = True Then
                ' Drops the first character of CrAmount, so a stored -12.500 becomes 12.500. The
                ' WHERE clause matches only the company's BillID -100 rows whose CrAmount is negative.
                Services.ExecuteQuery("UPDATE GARRETRA SET CrAmount=SUBSTRING(CrAmount,2) WHERE BillID=-100 AND CompanyID=" & iCoid & " AND CrAmount<0;", True, Conn)
                MessageBox.Show("Repair finished.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If
    End Sub

    Private Sub flxec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles flxec.Click

    End Sub

    Private Sub flxec_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles flxec.DoubleClick
        LoadTransactions()
    End Sub
    ''' <summary>
    ''' Works on the selected grid row and opens the purchase form only when the hidden menutype is
    ''' between 101 and 199. For example, menutype 105 with voucher 42 creates purchasefrm with that
    ''' row's EPT value and calls EditMeNow(105, 42).
    ''' </summary>
    Private Sub LoadTransactions()
        Dim rowindex As Integer = flxec.Row
        Try
            Cursor = Cursors.WaitCursor

            With flxec
                If Val(.GetDataDisplay(rowindex, fcol.menutype)) >= 101 And Val(.GetDataDisplay(rowindex, fcol.menutype)) <= 199 Then
                    Dim frm As New GARRETRA.Purchases.purchasefrm(Me.MdiParent, Services.GetConnectedDatabaseName, iCoid, ac_year, user_id, CInt(.GetDataDisplay(rowindex, fcol.EPT)), 0)
                    frm.EditMeNow(CInt(.GetDataDisplay(rowindex, fcol.menutype)), CInt(.GetDataDisplay(rowindex, fcol.voucher)))
                End If
            End With
        Catch ex As Exception
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

End Class
