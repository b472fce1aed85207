' Builds and supports the purchase entry screen's two FlexGrids: flxEntry, where each row is a
' purchase bill, and flxTotal, a read-only footer whose columns copy flxEntry's widths,
' visibility, data types and formats. InitializeGrid stores fixed column positions in flxcols,
' captions and sizes each column, hides key and detail columns, and shows optional columns
' according to configuration tags read over _CONN. LoadCompanies supplies the Company column's
' drop-down list, and GetCompanyID maps a chosen company name back to its key. SetGrdCols later
' stretches the Company column to fill the leftover width. CloseMe releases the form's helpers and
' closes the shared connection.
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Input
Imports DevExpress.XtraEditors

Imports GARRETRA.Common.Enumerations
Imports GARRETRA.Common.Classes
Imports GARRETRA.Core.Config
Imports GARRETRA.Messaging.Core
Imports GARRETRA.Printing

Partial Public Class xtraPurchase
    Inherits DevExpress.XtraEditors.XtraForm

    'grid declarations

    Private Function InitializeGrid() As Boolean
        ' The result stays False unless every step runs, because True is set only as the last
        ' statement of the Try block, so callers can test whether the grids are usable.
        InitializeGrid = False
        Dim flxwid As Integer = 0
        Try
            'initialize flexgrid
            BTN_SMS.Enabled = False

            ' Defaults the entry date to today, written as day/month/year text.
            msktxt_EDate.Text = Now.Date.ToString("dd/MM/yyyy")

            ' These indexes are physical column positions from 0 to 34, so their order is the
            ' on-screen order. They must stay below the Cols.Count of 35 set below, and a new
            ' column needs both a new index and a larger count.
            flxcols.srno = 0
            flxcols.cust = 1
            flxcols.custid = 2
            flxcols.custgrpid = 3
            flxcols.com = 4
            flxcols.comid = 5
            flxcols.vhno = 6
            flxcols.supp = 7
            flxcols.suppid = 8
            flxcols.supgrpid = 9
            flxcols.bill = 10
            flxcols.bdt = 11
            flxcols.pcs = 12
            flxcols.qty = 13
            flxcols.gamt = 14
            flxcols.rddisc = 15
            flxcols.gst = 16
            flxcols.amt = 17
            flxcols.lrno = 18
            flxcols.lrdt = 19
            flxcols.cases = 20
            flxcols.item = 21
            flxcols.tranport = 22
            flxcols.slipno = 23
            flxcols.desti = 24
            flxcols.terms = 25
            flxcols.remark = 26
            flxcols.billid = 27
            flxcols.paid = 28
            flxcols.disSaved = 29
            flxcols.tallied = 30
            flxcols.dhara = 31
            flxcols.sDays = 32
            flxcols.duedate = 33
            flxcols.signrecd = 34

            With flxEntry
                ' One row that is also the fixed row leaves only the header, so the grid starts
                ' with no bills. Cols.Fixed = 1 makes Sr.No the fixed left column.
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 35
                .Cols.Fixed = 1
                .Cols(flxcols.srno).Caption = "Sr.No"
                .Cols(flxcols.srno).Width = 40

                .Cols(flxcols.vhno).Caption = "Voucher"
                .Cols(flxcols.vhno).StyleNew.BackColor = _BCKCOLOR
                .Cols(flxcols.vhno).Width = 65
                ' The configuration tag's value is converted to the Boolean Visible property, so
                ' the voucher column shows only when the tag is on.
                .Cols(flxcols.vhno).Visible = _CONFIG.GetTagValue(ConfigTags.EnableVoucher, _CONN)

                .Cols(flxcols.cust).Caption = "Customer"
                .Cols(flxcols.cust).Width = 200

                .Cols(flxcols.custid).Caption = "custid"
                .Cols(flxcols.custid).Visible = False

                .Cols(flxcols.custgrpid).Caption = "custgrpid"
                .Cols(flxcols.custgrpid).Visible = False

                .Cols(flxcols.com).Caption = "Company"
                .Cols(flxcols.com).Width = 100
                ' Bold text reuses the form's own font family and size.
                .Cols(flxcols.com).StyleNew.Font = New Font(Font.FontFamily, Font.Size, FontStyle.Bold)
                ' ComboList takes pipe-separated names, which turns the Company cells into a
                ' drop-down of the companies LoadCompanies returns.
                .Cols(flxcols.com).StyleNew.ComboList = LoadCompanies()

                .Cols(flxcols.comid).Caption = "comid"
                .Cols(flxcols.comid).Visible = False

                .Cols(flxcols.supp).Caption = "Supplier"
                .Cols(flxcols.supp).Width = 200

                .Cols(flxcols.suppid).Caption = "suppid"
                .Cols(flxcols.suppid).Visible = False

                .Cols(flxcols.supgrpid).Caption = "supgrpid"
                .Cols(flxcols.supgrpid).Visible = False

                .Cols(flxcols.bill).Caption = "Bill"
                .Cols(flxcols.bill).Width = 60

                .Cols(flxcols.bdt).Caption = "Date"
                .Cols(flxcols.bdt).Width = 75
                ' Dates in this column are edited through the txtbilldt control instead of the
                ' grid's default text editor.
                .Cols(flxcols.bdt).Editor = txtbilldt

                .Cols(flxcols.pcs).Caption = "Piece"
                .Cols(flxcols.pcs).Width = 70
                .Cols(flxcols.pcs).Visible = _CONFIG.GetTagValue(ConfigTags.EnablePiece, _CONN)
                ' Integer type, the "0" format and a dedicated numeric editor keep piece counts
                ' whole. The Meter column below uses Double with two decimals.
                .Cols(flxcols.pcs).DataType = GetType(Integer)
                .Cols(flxcols.pcs).Format = "0"
                .Cols(flxcols.pcs).Editor = NUM_EDIT_PCS

                .Cols(flxcols.qty).Caption = "Meter"
                .Cols(flxcols.qty).Width = 80
                .Cols(flxcols.qty).Visible = _CONFIG.GetTagValue(ConfigTags.EnableMeter, _CONN)
                .Cols(flxcols.qty).DataType = GetType(Double)
                .Cols(flxcols.qty).Format = "0.00"
                .Cols(flxcols.qty).Editor = NUM_EDIT_QTY

                .Cols(flxcols.gamt).Caption = "Gross Amt."
                .Cols(flxcols.gamt).DataType = GetType(Double)
                .Cols(flxcols.gamt).Format = "0.00"
                .Cols(flxcols.gamt).Width = 90

                .Cols(flxcols.rddisc).Caption = "RD/DISC."
                .Cols(flxcols.rddisc).DataType = GetType(Double)
                .Cols(flxcols.rddisc).Format = "0.00"
                .Cols(flxcols.rddisc).Width = 90

                .Cols(flxcols.gst).Caption = "GST Amt."
                .Cols(flxcols.gst).DataType = GetType(Double)
                .Cols(flxcols.gst).Format = "0.00"
                .Cols(flxcols.gst).Width = 90

                .Cols(flxcols.amt).Caption = "Amount"
                .Cols(flxcols.amt).Width = 90
                .Cols(flxcols.amt).DataType = GetType(Double)
                .Cols(flxcols.amt).Format = "0.00"

                .Cols(flxcols.lrno).Caption = "lrno"
                .Cols(flxcols.lrno).Visible = False

                .Cols(flxcols.lrdt).Caption = "lrdt"
                .Cols(flxcols.lrdt).Visible = False

                .Cols(flxcols.cases).Caption = "cases"
                .Cols(flxcols.cases).Visible = False

                .Cols(flxcols.item).Caption = "item"
                .Cols(flxcols.item).Visible = False

                .Cols(flxcols.tranport).Caption = "tranport"
                .Cols(flxcols.tranport).Visible = False

                .Cols(flxcols.slipno).Caption = "slipno"
                .Cols(flxcols.slipno).Visible = False

                .Cols(flxcols.desti).Caption = "desti"
                .Cols(flxcols.desti).Visible = False

                .Cols(flxcols.terms).Caption = "terms"
                .Cols(flxcols.terms).Visible = False

                .Cols(flxcols.remark).Caption = "remark"
                .Cols(flxcols.remark).Visible = False

                .Cols(flxcols.billid).Caption = "billid"
                .Cols(flxcols.billid).Visible = False


                .Cols(flxcols.paid).Caption = "paid"
                .Cols(flxcols.paid).Visible = False

                .Cols(flxcols.disSaved).Caption = "disSaved"
                .Cols(flxcols.disSaved).Visible = False

                .Cols(flxcols.tallied).Caption = "talled"
                .Cols(flxcols.tallied).Visible = False

                .Cols(flxcols.dhara).Caption = "dhara"
                .Cols(flxcols.dhara).Visible = False

                .Cols(flxcols.sDays).Caption = "sDays"
                .Cols(flxcols.sDays).Visible = False

                .Cols(flxcols.duedate).Caption = "duedate"
                .Cols(flxcols.duedate).Visible = False

                .Cols(flxcols.signrecd).Caption = "signrecd"
                .Cols(flxcols.signrecd).Visible = False

                'visiblity will follow GST enable only if GST enabled
                .Cols(flxcols.gamt).Visible = _CONFIG.GetTagValue(ConfigTags.EnableGST, _CONN)
                ' Gross Amt. and GST Amt. both follow the EnableGST tag, while RD/DISC has its own
                ' tag. These lines must stay before the width loop, which counts only visible
                ' columns.
                .Cols(flxcols.rddisc).Visible = _CONFIG.GetTagValue(ConfigTags.EnableRD_DISC, _CONN)
                .Cols(flxcols.gst).Visible = _CONFIG.GetTagValue(ConfigTags.EnableGST, _CONN)

                ' Adds up the widths of the visible columns other than Customer and Supplier. Each
                ' of those two then gets the grid width minus half that sum minus 20. For example,
                ' a grid 1000 wide with 600 of other columns gives each 1000 - 300 - 20 = 680.
                For i = 0 To .Cols.Count - 1
                    If .Cols(i).Visible = False Then Continue For
                    If i = flxcols.cust Or i = flxcols.supp Then Continue For
                    flxwid = flxwid + .Cols(i).Width
                Next
                .Cols(flxcols.cust).Width = (.Width - (flxwid / 2) - 20)
                .Cols(flxcols.supp).Width = (.Width - (flxwid / 2) - 20)

            End With

            ' The footer is disabled and cannot be edited. Its columns are copied one by one after
            ' flxEntry's widths are final, so each total sits under its entry column. Captions are
            ' not copied.
            With flxTotal
                .Enabled = False
                .AllowEditing = False
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = flxEntry.Cols.Count
                For i = 0 To flxEntry.Cols.Count - 1
                    .Cols(i).Width = flxEntry.Cols(i).Width
                    .Cols(i).Visible = flxEntry.Cols(i).Visible
                    .Cols(i).DataType = flxEntry.Cols(i).DataType
                    .Cols(i).Format = flxEntry.Cols(i).Format
                Next
            End With

            ' Runs only after both grids have their columns, so the shared appearance applies to
            ' the final layout.
            _Services.SetFlexGridAppearance(Me)

            InitializeGrid = True

        Catch ex As Exception
            InitializeGrid = False
            ' Shows the error with the method name as a prefix, and leaves the result False.
            XtraMessageBox.Show("[InitializeGrid]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Private Function LoadCompanies() As String
        ' Returns an empty string when the user has no companies or the query fails, which leaves
        ' the Company drop-down empty.
        LoadCompanies = ""
        Try
            ' Only the companies returned for _USERID are listed. Each name is followed by a pipe,
            ' so "Alpha" and "Beta" become "Alpha|Beta|".
            For Each row As DataRow In _COMNFNC.GetCompaniesBasedOnUser(_USERID, _CONN).Rows
                LoadCompanies = LoadCompanies & (row("CoName") & "|")
            Next
        Catch ex As Exception
            XtraMessageBox.Show("[LoadCompanies]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Private Function GetCompanyID(pCompanyName As String) As Long
        GetCompanyID = 0
        Dim SqlStr As String = ""
        Dim dt As New DataTable
        Try
            ' The name is escaped with MySqlHelper.EscapeString before it goes into the SQL text,
            ' and Nothing is treated as an empty name.
            SqlStr = "select TrnasID from companymaster where (CoName='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(If(pCompanyName, "")) & "');"
            dt = _Services.ExecuteQuery(SqlStr, _CONN).Tables(0)
            ' If several rows share the name, the last row's TrnasID wins. No match or an error
            ' leaves 0, and Val also gives 0 for a non-numeric value.
            For Each row As DataRow In dt.Rows
                GetCompanyID = Val(row("TrnasID"))
            Next
        Catch ex As Exception
            XtraMessageBox.Show("[GetCompanyID]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Disposes the table whether or not the query failed.
            dt.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Recomputes only the Company column. It gets the grid width minus all other visible widths
    ''' minus 20; for example, 1200 - 1000 - 20 = 180. The footer's Company column is then set to
    ''' match so the two grids stay aligned.
    ''' </summary>
    Private Sub SetGrdCols()
        Dim flxwid As Integer = 0
        Try
            With Me.flxEntry
                'adjust width
                For i = 0 To .Cols.Count - 1
                    If .Cols(i).Visible = False Then Continue For
                    If i = flxcols.com Then Continue For
                    flxwid = flxwid + .Cols(i).Width
                Next
                .Cols(flxcols.com).Width = Me.flxEntry.Width - flxwid - 20
                'bottom
                flxTotal.Cols(flxcols.com).Width = .Cols(flxcols.com).Width
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SetGrdCols]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Clears the form-level helper references, disposes _OLDBILL, _TRANPOTS and the form, and
    ''' suppresses finalization. Any exception is swallowed, but the Finally block still closes
    ''' _CONN if it is open.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _COMNFNC = Nothing
            _CONFIG = Nothing
            _Validator = Nothing
            _comndatasaver = Nothing
            _Services = Nothing
            _Messaging = Nothing
            _OLDBILL.Dispose()
            _TRANPOTS.Dispose()
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If Not IsNothing(_CONN) Then
                If _CONN.State <> ConnectionState.Closed Then _CONN.Close()
            End If
        End Try
    End Sub
End Class
