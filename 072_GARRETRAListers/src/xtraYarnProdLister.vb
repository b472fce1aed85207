' Shows a modal picker that lists unposted yarn production vouchers for one company and one
' danier, and hands the chosen voucher back as a single-row DataTable. xShow stores the two
' filters, lays out the grid through InitializeGrd and fills it from MySQL through
' LoadProductionData. The dialog is shown only when more than one voucher is found; otherwise
' GenerateData runs at once on the grid's current row and the form is disposed. Double-click,
' Enter and the select button all go through SelectCheque, while Escape and the cancel button set
' the result to Nothing.
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors

Public Class xtraYarnProdLister
    ''' <summary>
    ''' Used as given by the caller; this form only runs a query through it and never creates it.
    ''' </summary>
    Private _CONN As MySqlConnection
    ''' <summary>
    ''' Holds the result that xShow returns. It is Nothing after a cancel, holds one row after a
    ''' pick, and is reset to an empty table with no columns when no data row could be picked.
    ''' </summary>
    Private _DATATABLE As DataTable
    ''' <summary>
    ''' The company and quality filters are set by xShow before LoadProductionData binds them as
    ''' query parameters.
    ''' </summary>
    Private _COMPANYID As Integer
    Private _QUALITYID As Integer


    ''' <summary>
    ''' Creates the result table up front, so xShow returns a table rather than Nothing unless the
    ''' user cancels.
    ''' </summary>
    Public Sub New(ByVal mysqlconn As MySqlConnection)
        MyBase.New()


        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

        _CONN = mysqlconn
        _DATATABLE = New DataTable

    End Sub
    ''' <summary>
    ''' After ShowDialog returns, the form has already been disposed by the FormClosing handler, so
    ''' only the _DATATABLE field is read afterwards.
    ''' </summary>
    Public Function xShow(ByVal parant As System.Windows.Forms.Form, ByVal CompanyID As Integer, ByVal QualityID As Integer) As DataTable

        Me.Text = "Select Production Voucher"

        _COMPANYID = CompanyID
        _QUALITYID = QualityID

        InitializeGrd()
        ' LoadProductionData is True only for two or more rows. With zero or one row the dialog is
        ' skipped: GenerateData takes the single row if the grid's current row points at it, or
        ' leaves an empty table when nothing was found.
        If LoadProductionData() Then
            FLX.Select()
            FLX.Focus()

            Me.ShowDialog(parant)
        Else
            GenerateData()
            CloseMe()
        End If

        Return _DATATABLE
    End Function

    ''' <summary>
    ''' Maps each grid column to its index, so the grid code and GenerateData address cells by name.
    ''' Declaration order does not matter: InitializeGrd assigns the actual indices, for example
    ''' CHEASE is 6 and NETWT is 7.
    ''' </summary>
    Private Structure fcol
        Dim VOUCHER As Integer
        Dim EDATE As Integer
        Dim QUAL As Integer
        Dim PARTY As Integer
        Dim COLOUR As Integer
        Dim SHADENO As Integer
        Dim NETWT As Integer

        Dim DANIERID As Integer
        Dim PARTYID As Integer
        Dim COLORID As Integer
        Dim TRNASID As Integer

        Dim CHEASE As Integer

    End Structure

    Dim _fcol As fcol


    Private Sub InitializeGrd()


        Dim loopTo As Integer
        Dim i As Integer
        Dim exactwidth As Integer = 0

        Try
            'FLX GRID
            With _fcol
                .VOUCHER = 0
                .EDATE = 1
                .QUAL = 2
                .PARTY = 3
                .COLOUR = 4
                .SHADENO = 5
                .CHEASE = 6
                .NETWT = 7

                ' Columns 8 to 11 hold the hidden keys that GenerateData copies into the result,
                ' so the caller gets the ids behind the displayed names.
                .DANIERID = 8
                .PARTYID = 9
                .COLORID = 10
                .TRNASID = 11

            End With

            With FLX
                .AllowEditing = False
                ' One fixed header row and no fixed columns, so data rows start at index 1.
                ' SelectCheque and GenerateData rely on this when they reject row 0.
                .Rows.Count = 1
                .Rows.Fixed = 1



                .Cols.Count = 12
                .Cols.Fixed = 0

                .Cols(_fcol.VOUCHER).Caption = "VOUCHER"
                .Cols(_fcol.EDATE).Caption = "DATE"
                .Cols(_fcol.QUAL).Caption = "DANIER"
                .Cols(_fcol.PARTY).Caption = "PARTY"
                .Cols(_fcol.COLOUR).Caption = "COLOUR"
                .Cols(_fcol.SHADENO).Caption = "SHADE"
                .Cols(_fcol.CHEASE).Caption = "CHEASE"
                .Cols(_fcol.NETWT).Caption = "NET WT"

                .Cols(_fcol.DANIERID).Caption = "DANIERID"
                .Cols(_fcol.PARTYID).Caption = "PARTYID"
                .Cols(_fcol.COLORID).Caption = "COLORID"
                .Cols(_fcol.TRNASID).Caption = "TRNASID"

                .Cols(_fcol.VOUCHER).Width = 80
                .Cols(_fcol.EDATE).Width = 80
                .Cols(_fcol.QUAL).Width = 120
                .Cols(_fcol.COLOUR).Width = 100
                .Cols(_fcol.SHADENO).Width = 90
                .Cols(_fcol.CHEASE).Width = 90
                .Cols(_fcol.NETWT).Width = 80

                .Cols(_fcol.DANIERID).Visible = False
                .Cols(_fcol.PARTYID).Visible = False
                .Cols(_fcol.COLORID).Visible = False
                .Cols(_fcol.TRNASID).Visible = False

                'Calculate exact width of the Party Field
                '---------------------------------------
                loopTo = .Cols.Count - 1
                ' Sums the widths of the visible columns other than PARTY, and PARTY takes the
                ' rest. Example: 80+80+120+100+90+90+80 = 640, so a 900-wide grid gives PARTY
                ' 900-640-20 = 240.
                For i = 0 To loopTo
                    If .Cols(i).Visible Then
                        If i <> _fcol.PARTY Then
                            exactwidth += .Cols(i).Width
                        End If
                    End If
                Next
                FLX.Cols(_fcol.PARTY).Width = FLX.Width - exactwidth - 20

            End With

        Catch ex As Exception
            XtraMessageBox.Show("[InitializeGrd]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    Private Function LoadProductionData() As Boolean
        Dim ret As Boolean = False
        Dim sql As String = ""
        Dim dtable As New DataTable
        Dim i As Integer = 0
        Dim inUpdate As Boolean = False

        Try

            ' LEFT OUTER JOINs keep vouchers whose item, colour or account record is missing,
            ' showing a single space or '[ACCOUNT NOT FOUND]' instead. Only rows with UPD='0' for
            ' the given danier and company are listed.
            sql = "SELECT yarnproduction.VOUCHER AS VOUCHER,yarnproduction.EDATE,yarnproduction.SHADENO,yarnproduction.CHEASE," & _
                "yarnproduction.NETWT,ifnull(itemmaster.ITEMNAME,space(1)) AS QUAL,ifnull(colormst.color,space(1)) AS COLOUR," & _
                "IFNULL(accountmaster.AcName, '[ACCOUNT NOT FOUND]') AS PARTY,yarnproduction.DANIERID,yarnproduction.PARTYID," & _
                "yarnproduction.`COLORID`,yarnproduction.`TRNASID` " & _
                "FROM yarnproduction LEFT OUTER JOIN accountmaster ON (yarnproduction.PARTYID=accountmaster.TrnasID) " & _
                "LEFT OUTER JOIN itemmaster ON (yarnproduction.DANIERID=itemmaster.TRNASID) " & _
                "LEFT OUTER JOIN colormst ON (yarnproduction.COLORID=colormst.TrnasID) " & _
                "WHERE (yarnproduction.DANIERID=@QUALITYID) and (yarnproduction.COMPANYID=@COMPANYID) and (yarnproduction.UPD='0');"
            Using adapt As New MySqlDataAdapter(sql, _CONN)
                adapt.SelectCommand.Parameters.AddWithValue("@QUALITYID", _QUALITYID)
                adapt.SelectCommand.Parameters.AddWithValue("@COMPANYID", _COMPANYID)
                ' Reuses the connection's timeout value as the command timeout.
                adapt.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                adapt.Fill(dtable)
            End Using

            With FLX

                ' inUpdate records that BeginUpdate is active, so the Catch block can call
                ' EndUpdate and leave the grid redrawing after a failure.
                .BeginUpdate()
                inUpdate = True
                ' One grid row per data row plus the header. i is incremented before each write,
                ' so the first record lands in row 1.
                .Rows.Count = dtable.Rows.Count + 1


                For Each dr As DataRow In dtable.Rows
                    i += 1

                    FLX(i, _fcol.VOUCHER) = dr.Item("VOUCHER")
                    ' The dd/MM/yyyy invariant format must match the ParseExact call in
                    ' GenerateData, or picking a row will fail.
                    FLX(i, _fcol.EDATE) = DateTime.Parse(dr.Item("EDATE")).ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture)
                    FLX(i, _fcol.QUAL) = dr.Item("QUAL")
                    FLX(i, _fcol.PARTY) = dr.Item("PARTY")
                    FLX(i, _fcol.COLOUR) = dr.Item("COLOUR")
                    FLX(i, _fcol.SHADENO) = dr.Item("SHADENO")
                    ' Val turns the value into a Double before formatting, so CHEASE shows two
                    ' decimals and NETWT three, for example 12.5 becomes "12.500".
                    FLX(i, _fcol.CHEASE) = Val(dr.Item("CHEASE")).ToString("0.00")
                    FLX(i, _fcol.NETWT) = Val(dr.Item("NETWT")).ToString("0.000")

                    FLX(i, _fcol.DANIERID) = Val(dr.Item("DANIERID"))
                    FLX(i, _fcol.PARTYID) = Val(dr.Item("PARTYID"))
                    FLX(i, _fcol.COLORID) = Val(dr.Item("COLORID"))
                    FLX(i, _fcol.TRNASID) = Val(dr.Item("TRNASID"))
                Next

                .EndUpdate()
                inUpdate = False

            End With


            LBL_MSG.Text = dtable.Rows.Count.ToString() & " item(s) found "

            If dtable.Rows.Count = 0 Then
                XtraMessageBox.Show("There is no production entry with the specified Danier.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' Exactly one row also returns False, and xShow then takes that row automatically
            ' without showing the list.
            ret = dtable.Rows.Count > 1
        Catch ex As Exception
            ret = False
            ' On failure the grid is cut back to the header only, so GenerateData's row check
            ' finds no data row.
            FLX.Rows.Count = 1
            If inUpdate Then FLX.EndUpdate()
            XtraMessageBox.Show("[LoadProductionData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dtable.Dispose()
        End Try

        Return ret

    End Function
    Private Sub xtraBillLister_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        CloseMe()
    End Sub
    ''' <summary>
    ''' Used both from FormClosing and directly by xShow when the dialog is skipped.
    ''' </summary>
    Private Sub CloseMe()
        Me.Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    Private Sub xtraBillLister_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Only a bare Escape or Enter is handled; any Control, Shift or Alt modifier makes the key
        ' be ignored here.
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.Escape Then
            _DATATABLE = Nothing
            Me.Close()
        ElseIf Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.Enter Then
            ' Enter picks the current row, as the "OK [Enter]" button does.
            BTN_SELECT.PerformClick()
        End If
    End Sub

    Private Sub BTN_CANCEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_OK.Click
        ' BTN_OK is captioned "Cancel [Esc]": like Escape, it returns Nothing.
        _DATATABLE = Nothing
        Me.Close()
    End Sub

    ''' <summary>
    ''' Reads the current row before the Try block. Reset drops all columns and rows, so each call
    ''' rebuilds the schema without duplicating columns. When the grid has no data row or the header
    ''' is current, the table is left with no columns and False is returned.
    ''' </summary>
    Private Function GenerateData() As Boolean
        Dim ret As Boolean = False
        Dim sel_row As Integer
        Dim dr As DataRow


        sel_row = FLX.Row

        Try

            _DATATABLE.Reset()
            _DATATABLE.Clear()

            If FLX.Rows.Count > 1 AndAlso sel_row > 0 Then

                With _DATATABLE
                    .Columns.Add("VOUCHER", GetType(Int32)).DefaultValue = 0
                    .Columns.Add("EDATE", GetType(DateTime))
                    .Columns.Add("QUAL", GetType(String)).DefaultValue = ""
                    .Columns.Add("PARTY", GetType(String)).DefaultValue = ""
                    .Columns.Add("COLOUR", GetType(String)).DefaultValue = ""
                    .Columns.Add("SHADENO", GetType(String)).DefaultValue = ""
                    .Columns.Add("CHEASE", GetType(Double)).DefaultValue = 0
                    .Columns.Add("NETWT", GetType(Double)).DefaultValue = 0

                    .Columns.Add("DANIERID", GetType(Int32)).DefaultValue = 0
                    .Columns.Add("PARTYID", GetType(Int32)).DefaultValue = 0
                    .Columns.Add("COLORID", GetType(Int32)).DefaultValue = 0
                    .Columns.Add("TRNASID", GetType(Int32)).DefaultValue = 0
                End With

                dr = _DATATABLE.NewRow

                dr("VOUCHER") = FLX(sel_row, _fcol.VOUCHER)
                ' Turns the grid's dd/MM/yyyy text back into a DateTime. CHEASE and NETWT are
                ' likewise stored from their formatted strings into Double columns.
                dr("EDATE") = DateTime.ParseExact(CStr(FLX(sel_row, _fcol.EDATE)), "dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture)
                dr("QUAL") = FLX(sel_row, _fcol.QUAL)
                dr("PARTY") = FLX(sel_row, _fcol.PARTY)
                dr("COLOUR") = FLX(sel_row, _fcol.COLOUR)
                dr("SHADENO") = FLX(sel_row, _fcol.SHADENO)
                dr("CHEASE") = FLX(sel_row, _fcol.CHEASE)
                dr("NETWT") = FLX(sel_row, _fcol.NETWT)

                dr("DANIERID") = FLX(sel_row, _fcol.DANIERID)
                dr("PARTYID") = FLX(sel_row, _fcol.PARTYID)
                dr("COLORID") = FLX(sel_row, _fcol.COLORID)
                dr("TRNASID") = FLX(sel_row, _fcol.TRNASID)
                _DATATABLE.Rows.Add(dr)

                ret = True
            End If
        Catch ex As Exception
            ' After an error the table may already have its columns but no row, and SelectCheque
            ' then keeps the dialog open.
            ret = False
            XtraMessageBox.Show("[GenerateData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dr = Nothing
        End Try

        Return ret

    End Function

    Private Sub BTN_SELECT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SELECT.Click
        SelectCheque()
    End Sub
    ''' <summary>
    ''' Every selection path runs through here: the select button, double-click and Enter. The form
    ''' closes only when a data row is current and GenerateData succeeds.
    ''' </summary>
    Private Sub SelectCheque()
        If FLX.Row >= 1 Then
            If GenerateData() Then
                Me.Close()
            End If
        End If
    End Sub


    Private Sub FLX_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles FLX.DoubleClick
        SelectCheque()
    End Sub

    Private Sub FLX_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FLX.KeyPress
        ' Character code 13 is the carriage return sent by Enter, which gives the grid the same
        ' pick action as the form's Enter key.
        If Asc(e.KeyChar) = 13 Then
            SelectCheque()
        End If
    End Sub
End Class
