' Lists cheque entries from the post register for the supplier's party group that are either
' unassigned (payid 0) or already tied to the given payment, ticks those that match a cheque in
' the supplied payment table, and writes the payment id onto every ticked entry when saved. The
' caller builds the form with a MySQL connection and calls xShow. xShow sets up the grid and loads
' the posts, and it shows the dialog only when the payment table has rows and at least one post
' loads; otherwise it disposes the form without showing it. Only the selection column can be
' edited, and Save is enabled only while some row is ticked.
Imports GARRETRA.Common
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports C1.Win.C1FlexGrid

Public Class xtraPostClear
    ''' <summary>
    ''' _COMN supplies the party group ids for the supplier, and _Services styles the grid.
    ''' </summary>
    Private _COMN As New comfunc
    Private _CONN As MySqlConnection
    Private _Services As New RaldaDor.Services.Fetch("mysql")

    ''' <summary>
    ''' These are set by xShow. _SUPPID chooses the party group, and _PAYID is both part of the post
    ''' filter and the value saved into postreg.payid.
    ''' </summary>
    Private _CUSTID As Integer
    Private _SUPPID As Integer
    Private _PAYID As Integer
    ''' <summary>
    ''' Payment rows are matched on the bchq, bchqdt, bank and amt columns to decide which posts
    ''' start ticked.
    ''' </summary>
    Private _payData As New DataTable

    ''' <summary>
    ''' These are the grid column indices. They are filled in SetGrd, so SetGrd must run before
    ''' LoadPosts or any event that reads them.
    ''' </summary>
    Private Structure fCols
        Dim srno As Integer
        Dim sel As Integer
        Dim cust As Integer
        Dim supp As Integer
        Dim chqdt As Integer
        Dim chqno As Integer
        Dim bank As Integer
        Dim amt As Integer
        Dim id As Integer
    End Structure
    Private _fcol As fCols

    ''' <summary>
    ''' UpdatePostData executes commands directly on this connection, so it needs to be open by the
    ''' time Save is pressed.
    ''' </summary>
    Public Sub New(ByVal mysqlconn As MySqlConnection)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        _CONN = mysqlconn
    End Sub

    Public Sub xShow(ByVal parant As Form,
                     ByVal pCustid As Integer,
                     pSupid As Integer,
                     pPayid As Integer,
                     payData As DataTable)
        Me.Text = "Clear Posts"

        _CUSTID = pCustid
        _SUPPID = pSupid
        _PAYID = pPayid
        _payData = payData

        SetGrd()
        ' An empty payment table, or a LoadPosts that finds no posts or fails, disposes the form
        ' without showing it.
        If _payData.Rows.Count > 0 Then
            If LoadPosts() Then
                Me.ShowDialog(parant)
            Else
                CloseMe()
            End If
        Else
            CloseMe()
        End If
    End Sub

    Private Sub SetGrd()
        Try
            With _fcol
                .srno = 0
                .sel = 1
                .cust = 2
                .supp = 3
                .chqdt = 4
                .chqno = 5
                .bank = 6
                .amt = 7
                .id = 8
            End With

            With FLX_ENTRY
                ' The 100 rows are only a placeholder, because LoadPosts resets the count to the
                ' number of posts plus the fixed header row.
                .Rows.Count = 100
                .Rows.Fixed = 1
                .Cols.Count = 9
                .Cols.Fixed = 1

                .Cols(_fcol.srno).Caption = "SRNO"
                .Cols(_fcol.srno).Width = 45

                .Cols(_fcol.sel).Caption = "SEL"
                .Cols(_fcol.sel).Width = 40

                .Cols(_fcol.cust).Caption = "CUSTOMER"

                .Cols(_fcol.supp).Caption = "SUPPLIER"

                .Cols(_fcol.chqdt).Caption = "CHQ. DT"
                .Cols(_fcol.chqdt).StyleNew.TextAlign = TextAlignEnum.CenterCenter
                .Cols(_fcol.chqdt).Width = 85

                .Cols(_fcol.chqno).Caption = "CHQ. NO"
                .Cols(_fcol.chqno).StyleNew.TextAlign = TextAlignEnum.LeftCenter
                .Cols(_fcol.chqno).Width = 70

                .Cols(_fcol.bank).Caption = "BANK"
                .Cols(_fcol.bank).Width = 120

                .Cols(_fcol.amt).Caption = "AMOUNT"
                .Cols(_fcol.amt).Width = 100

                .Cols(_fcol.id).Caption = "id"
                .Cols(_fcol.id).Visible = False

                ' This adds up the widths of the visible columns other than customer and supplier:
                ' 45+40+85+70+120+100 = 460, with id left out because it is hidden.
                Dim grdW As Integer = 0
                For i As Integer = 0 To .Cols.Count - 1
                    If .Cols(i).Visible Then
                        If Not i = _fcol.cust And Not i = _fcol.supp Then
                            grdW += .Cols(i).Width
                        End If
                    End If
                Next

                .Cols(_fcol.cust).Width = 200
                .Cols(_fcol.supp).Width = .Cols(_fcol.cust).Width

            End With

            ' The shared appearance is applied only after every column has its caption, width and
            ' alignment.
            _Services.SetFlexGridAppearance(Me, Drawing.Color.Empty, 0, TextAlignEnum.CenterCenter, False)
        Catch ex As Exception
            XtraMessageBox.Show("[SetGrd]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' This is reached from FormClosing and from xShow when the dialog is never shown. It disposes
    ''' the payment table the caller passed in.
    ''' </summary>
    Private Sub CloseMe()
        _Services = Nothing
        _COMN = Nothing
        If Not IsNothing(_payData) Then _payData.Dispose()

        Me.Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Private Sub xtraPostClear_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    Private Sub BTN_SAVE_Click(sender As Object, e As EventArgs) Handles BTN_SAVE.Click
        If UpdatePostData() Then
            XtraMessageBox.Show("Post register has been updated.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.Close()
        End If
    End Sub

    Private Sub xtraPostClear_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Escape with no modifier closes the form, and Ctrl+S with no other modifier saves, both
        ' by clicking the buttons.
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.Escape Then
            BTN_CLOSE.PerformClick()
        End If

        If e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.S Then
            BTN_SAVE.PerformClick()
        End If
    End Sub

    Private Sub FLX_ENTRY_AfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX_ENTRY.AfterEdit
        ' Save availability is checked again only after the tick column changes.
        If e.Col = _fcol.sel Then
            BTN_SAVE.Enabled = IsAnyPostSelected()
        End If
    End Sub

    Private Sub FLX_ENTRY_BeforeEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX_ENTRY.BeforeEdit
        ' Editing is cancelled in every column except the tick column, and the cursor is moved
        ' there, so only the checkbox can change.
        If e.Col <> _fcol.sel Then
            e.Cancel = True
            FLX_ENTRY.Col = _fcol.sel
        End If
    End Sub

    Private Sub FLX_ENTRY_Click(sender As Object, e As EventArgs) Handles FLX_ENTRY.Click
    End Sub

    Private Function LoadPosts() As Boolean
        LoadPosts = False

        Dim dt As New DataTable
        Dim sql As String = ""
        Dim pGrp As String = _COMN.GetPartyGroupIDs(_SUPPID, _CONN)

        Dim srno As Integer = 0

        Try
            ' The left joins keep posts whose party or supplier has no account row; ifnull then
            ' shows the missing name as one space. Rows are ordered by entry date, then supplier
            ' name.
            sql = "SELECT `postreg`.TrnasID AS ID," &
                           "ifnull(CUST.AcName,space(1)) AS CUSTMR," &
                           "ifnull(SUPP.AcName,space(1)) AS SUPPLR," &
                           "`postreg`.chqamt AS CQAMT," &
                           "postreg.chqdt as CQDT, " &
                           "`postreg`.chqno AS CQNO," &
                           "`postreg`.bank AS BANK " &
                    "FROM `postreg` " &
                        "left join `accountmaster` CUST ON (`postreg`.partyid = CUST.TrnasID) " &
                        "left join `accountmaster` SUPP ON (`postreg`.supplierid = SUPP.TrnasID) " &
                    "where `postreg`.supplierid in (" & pGrp & ") and (payid=0 or payid=" & _PAYID & ")  order by postreg.edate,SUPPLR;"

            Using da As New MySqlDataAdapter(sql, _CONN)
                da.Fill(dt)
            End Using
            If dt.Rows.Count > 0 Then

                With FLX_ENTRY
                    .BeginUpdate()
                    ' Grid row n holds the nth result row, because row 0 is the fixed header.
                    .Rows.Count = dt.Rows.Count + 1
                    For Each dr As DataRow In dt.Rows
                        srno += 1
                        .Item(srno, _fcol.srno) = srno.ToString("000")
                        ' The cheque date is formatted as dd/MM/yyyy before matching, so the
                        ' payment table's bchqdt must hold text in that same form to match.
                        If IsPostCanClear(dr.Item("CQNO"), Date.Parse(dr.Item("CQDT")).ToString("dd/MM/yyyy"), dr.Item("BANK"), Val(dr.Item("CQAMT"))) Then
                            .SetCellCheck(srno, _fcol.sel, C1.Win.C1FlexGrid.CheckEnum.Checked)
                        Else
                            .SetCellCheck(srno, _fcol.sel, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                        End If
                        .Item(srno, _fcol.cust) = dr.Item("CUSTMR")
                        .Item(srno, _fcol.supp) = dr.Item("SUPPLR")
                        .Item(srno, _fcol.chqdt) = Date.Parse(dr.Item("CQDT")).ToString("dd/MM/yyyy")
                        .Item(srno, _fcol.chqno) = dr.Item("CQNO")
                        .Item(srno, _fcol.bank) = dr.Item("BANK")
                        .Item(srno, _fcol.amt) = Val(dr.Item("CQAMT")).ToString("0.00")
                        ' The hidden id column keeps the TrnasID that UpdatePostData later
                        ' updates.
                        .Item(srno, _fcol.id) = Val(dr.Item("ID"))
                    Next

                    .EndUpdate()
                End With

                BTN_SAVE.Enabled = IsAnyPostSelected()

                ' This is True only when at least one post was loaded. A query with no rows leaves
                ' it False.
                LoadPosts = True
            End If
        Catch ex As Exception
            LoadPosts = False
            XtraMessageBox.Show("[LoadPosts]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Private Function IsPostCanClear(ByVal pChqNo As String,
                                    pChqDt As String,
                                    pBank As String,
                                    pAmount As Double) As Boolean
        IsPostCanClear = False

        Try
            ' Each single quote in a text value is doubled so the DataTable filter stays valid;
            ' for example, a bank named St John's becomes 'St John''s'. The amount is compared as
            ' a number without quotes, and any matching row ticks the post.
            Dim bPay As DataRow() = _payData.Select("bchq='" & Replace(pChqNo, "'", "''") & "' and " &
                                                                 "bchqdt='" & Replace(pChqDt, "'", "''") & "' and " &
                                                                 "bank='" & Replace(pBank, "'", "''") & "' and " &
                                                                 "amt=" & pAmount & "", "")
            IsPostCanClear = bPay.Length > 0
        Catch ex As Exception
            IsPostCanClear = False
            XtraMessageBox.Show("[IsPostCanClear]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' The loop scans the data rows from 1 and treats a check value of 1 as ticked. It stops at the
    ''' first ticked row it finds.
    ''' </summary>
    Private Function IsAnyPostSelected() As Boolean
        IsAnyPostSelected = False

        Try
            With FLX_ENTRY
                For rw As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(rw, _fcol.sel) = 1 Then
                        IsAnyPostSelected = True
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[IsAnyPostSelected]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Private Function UpdatePostData() As Boolean
        UpdatePostData = False

        Dim sql As String = ""
        Dim postID As Integer = 0

        Try
            With FLX_ENTRY
                ' Each ticked row gets its own UPDATE followed by a commit, so rows already
                ' written stay written if a later row throws.
                For rw As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(rw, _fcol.sel) = 1 Then
                        ' The id is read back from the display text of the hidden column and
                        ' converted with Val.
                        postID = Val(.GetDataDisplay(rw, _fcol.id))
                        sql = "update postreg set " &
                                    "payid=" & _PAYID & " where " &
                                        "(TrnasID=" & postID & "); commit;"
                        Using cmd As New MySqlCommand(sql, _CONN)
                            cmd.ExecuteNonQuery()
                        End Using

                        ' Once any row has been updated the result stays True, even if a later row
                        ' fails in the Catch, so BTN_SAVE_Click reports success and closes.
                        UpdatePostData = True
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[UpdatePostData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

End Class
