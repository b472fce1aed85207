' Shows a dialog listing the bills for one company id, menu type and date, with each bill's party
' name and a total of the amounts. xShow stores the company id and menu type, and SetCtrl then
' sets the date, lays out the grid, sizes its columns and runs LoadData. The dialog opens only if
' that setup succeeds; otherwise CloseMe disposes the form. The Load button or F5 reruns LoadData
' for the picked date, and F9 or the Close button closes the form, which also goes through
' CloseMe.
Imports MySql.Data.MySqlClient

Public Class xtrainvdetails
    Private _CONN As MySqlConnection
    Private _COID As Int32
    Private _MENUTYPE As Integer
    Private _COMN As GARRETRA.Common.comfunc
    ''' <summary>
    ''' Holds the grid column index for each field, assigned once in SetCtrl, so grid code names
    ''' columns by role rather than by number.
    ''' </summary>
    Private Structure fcol
        Dim dt As Integer
        Dim bno As Integer
        Dim party As Integer
        Dim amt As Integer
        Dim id As Integer
    End Structure
    Private _fcol As fcol

    Public Sub New(ByVal mysqlConn As MySqlConnection)
        InitializeComponent()
        _COMN = New GARRETRA.Common.comfunc()
        _CONN = mysqlConn

    End Sub
    ''' <summary>
    ''' The company id and menu type must be stored before SetCtrl runs, because LoadData builds its
    ''' filter from them.
    ''' </summary>
    Public Sub xShow(ByVal parant As Form, coid As Integer, menutype As Integer, dt As Date)
        Me.Text = "BILL LIST"
        _COID = coid
        _MENUTYPE = menutype
        ' SetCtrl returns False only when the grid layout itself throws. SetColWidth and LoadData
        ' catch their own errors, so a failed query still opens the dialog after showing its
        ' message.
        If SetCtrl(dt) Then
            Me.ShowDialog(parant)
        Else
            CloseMe()
        End If
    End Sub

    Private Function SetCtrl(ByVal dt As Date) As Boolean
        SetCtrl = False
        Dim i As Integer = 0

        Try
            TXT_DATE.Value = dt

            With _fcol
                .dt = 0
                .bno = 1
                .party = 2
                .amt = 3
                .id = 4
            End With

            With FLX_BILLS
                .AllowEditing = False

                .SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
                ' With one fixed row, the grid starts with just the header row; LoadData resizes
                ' it to fit the results.
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 5
                .Cols.Fixed = 0

                .Cols(_fcol.dt).Caption = "DATE"
                .Cols(_fcol.bno).Caption = "BILL"
                .Cols(_fcol.party).Caption = "PARTY"
                .Cols(_fcol.amt).Caption = "AMOUNT"
                .Cols(_fcol.id).Caption = "ID"

                ' The hidden id column is left out of SetColWidth's width sum.
                .Cols(_fcol.id).Visible = False

                .Cols(_fcol.dt).Width = 80
                .Cols(_fcol.bno).Width = 70
                .Cols(_fcol.party).Width = 80
                .Cols(_fcol.amt).Width = 100


                .Cols(_fcol.amt).DataType = GetType(Double)
                .Cols(_fcol.amt).Format = "0.00"

            End With

            SetColWidth()
            LoadData()

            SetCtrl = True
        Catch ex As Exception
            SetCtrl = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetCtrl]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Function
    Private Sub SetColWidth()

        Dim w As Integer = 0
        Try



            With FLX_BILLS
                For i As Integer = 0 To .Cols.Count - 1
                    If .Cols(i).Visible Then
                        If Not i = _fcol.party Then
                            w += .Cols(i).Width
                        End If
                    End If
                Next


                ' The party column takes whatever width the other visible columns leave. For
                ' example, with a 600-wide grid, 80+70+100=250 is used by the others, so party
                ' gets 600-250-20=330.
                .Cols(_fcol.party).Width = FLX_BILLS.Width - w - 20


                ' Lines the total box up under the amount column.
                TXT_TOTAL.Left = .Cols(_fcol.amt).Left
            End With

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetColWidth]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try


    End Sub

    Private Sub CloseMe()
        Try
            _COMN = Nothing
            Me.Dispose(True)

            GC.SuppressFinalize(Me)
        Catch ex As Exception

        End Try

    End Sub

    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    Private Sub xtrainvdetails_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Sub xtrainvdetails_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' F9 and F5 act only when no Ctrl, Shift or Alt key is held.
        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.F9 Then
                BTN_CLOSE.PerformClick()
            End If
        End If
        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.F5 Then
                BTN_LOAD.PerformClick()
            End If
        End If
    End Sub
    Private Sub LoadData()
        Dim sql As String = ""
        Dim DtData As New DataTable
        Dim i As Integer = 0

        Dim tot As Double = 0

        Try
            Cursor = Cursors.WaitCursor
            ' Bills come from one date, written as yyyy/MM/dd, together with the menu type and
            ' company. The left join keeps bills that have no matching account, leaving party
            ' empty. Padding the bill numbers to 40 characters with zeros makes numeric bill
            ' numbers sort by value, so "9" comes before "10".
            sql = "select billmaster.billdate as bdt" _
                & ",billmaster.bill as bno" _
                & ",accountmaster.acname as party" _
                & ",billmaster.netamount as amt" _
                & ",billmaster.trnasid as id" _
                & " from billmaster" _
                & " left join accountmaster on (accountmaster.trnasid=billmaster.actrnasid)" _
                & " where (billmaster.menutype=" & _MENUTYPE & ")" _
                & " and (billmaster.coid=" & _COID & ")" _
                & " AND (billmaster.BillDate='" & Date.Parse(TXT_DATE.Text).ToString("yyyy/MM/dd") & "')" _
                & " order by billmaster.billdate, lpad(billmaster.bill,40,'0');"

            DtData = _COMN.GetData(sql, _CONN, False)
            With FLX_BILLS
                ' Sets one header row plus one row per result. Because i is incremented before
                ' each write, the first bill lands in row 1.
                .Rows.Count = DtData.Rows.Count + 1
                .BeginUpdate()
                Try
                For Each dr As DataRow In DtData.Rows
                    i += 1
                    .Item(i, _fcol.id) = dr("id")

                    ' Val turns the amount into a number, and the same value is added to tot, so
                    ' the total always matches the shown amounts.
                    .Item(i, _fcol.amt) = Val(dr("amt")).ToString("0.00")
                    .Item(i, _fcol.bno) = dr("bno")
                    ' The date value is turned into text, parsed again, then shown as dd/MM/yyyy.
                    .Item(i, _fcol.dt) = Date.Parse(CStr(dr("bdt"))).ToString("dd/MM/yyyy")
                    .Item(i, _fcol.party) = dr("party")

                    tot = tot + Val(dr("amt"))


                Next
                Finally
                    ' Runs in Finally, so grid redrawing resumes even when a row throws partway
                    ' through.
                    .EndUpdate()
                End Try
                ' Reached only if every row loads. After an error, the total from the previous
                ' load stays in place.
                TXT_TOTAL.Text = tot.ToString("0.00")

            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[LoadData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Always disposes the table and restores the cursor, whether or not the load failed.
            If Not IsNothing(DtData) Then DtData.Dispose()
            Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub BTN_LOAD_Click(sender As Object, e As EventArgs) Handles BTN_LOAD.Click
        LoadData()
    End Sub


    Private Sub TXT_DATE_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_DATE.KeyPress
        ' Enter in the date field moves focus to the Load button instead of loading at once.
        If Asc(e.KeyChar) = Keys.Enter Then
            BTN_LOAD.Focus()
        End If

    End Sub

    Private Sub TXT_DATE_TextChanged(sender As Object, e As EventArgs) Handles TXT_DATE.TextChanged

    End Sub
End Class
