' Lets the user pick a parent menu and one of its entries from menumaster, then prints a From–To
' range through a template chosen in a print dialog. The constructor opens one MySQL connection
' that every query shares, then fills cmbType, which in turn fills cmbModule. Changing cmbType
' refills cmbModule, and picking a module stores its trnasid in cmbModule.Tag for the print-time
' menutype lookup. Printing reads the matching settings rows, asks for copies and format, and
' renders one report per copy. The connection is disposed when the form closes.
Imports MySql.Data.MySqlClient
Imports PrintSample
Imports RaldaDor

Public Class frmPrintCall

    ''' <summary>
    ''' Sent as the companyId parameter and later converted with CInt, so it must hold numeric text
    ''' or printing fails in the CInt call.
    ''' </summary>
    Private _CompanyID As String = ""
    Private _DatabaseName As String = ""
    Private Conn As New MySqlConnection
    Private Services As RaldaDor.Services.Fetch
    Public Sub New(ByRef CompanyID As String, ByRef DataBaseName As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _CompanyID = CompanyID
        _DatabaseName = DataBaseName
        Services = New RaldaDor.Services.Fetch(DataBaseName)
        Conn = New MySqlConnection(Services.GetConnectionString)
        ' The connection opened here stays open for the form's whole life and is disposed only in
        ' FormClosed.
        Conn.Open()
        InsertType()

    End Sub
    Private Sub InsertType()
        Dim sqlstr As String = " select distinct Parantmenu from menumaster where parantmenu <> '' order by Parantmenu;"
        Dim dt As New DataTable
        Try

            dt = Services.ExecuteQuery(sqlstr, Conn).Tables(0)

            If dt.Rows.Count > 0 Then
                cmbType.Items.Clear()
                For k As Integer = 0 To dt.Rows.Count - 1
                    cmbType.Items.Add(dt.Rows(k).Item("ParantMenu"))
                Next
                ' InsertModule filters on cmbType.Text, so this text must be set before calling it
                ' to load the modules of the first parent.
                cmbType.Text = dt.Rows(0).Item("ParantMenu")

                InsertModule()
            Else
                MessageBox.Show("No Data found in Module", "GARRETRA Message", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
                Me.Close()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Insert Module")
        Finally

        End Try
    End Sub
    Private Sub InsertModule()
        ' The parent text is escaped before being concatenated, and entries whose MenuDesc
        ' contains OLD are left out.
        Dim sqlstr As String = " select * from menumaster where ParantMenu = '" & MySqlHelper.EscapeString(cmbType.Text) & "' and MenuDesc not like '%OLD%' order by MenuDesc;"
        Dim dt As New DataTable
        Try
            dt = Services.ExecuteQuery(sqlstr, Conn).Tables(0)
            If dt.Rows.Count > 0 Then
                cmbModule.Items.Clear()
                For k As Integer = 0 To dt.Rows.Count - 1

                    cmbModule.Items.Add(New ItemData2(CStr(dt.Rows(k).Item("MenuDesc")), CInt(dt.Rows(k).Item("trnasid"))))
                Next
                cmbModule.Text = dt.Rows(0).Item("MenuDesc")
                ' Seeding Tag with the first row's trnasid lets printing work before the user
                ' changes the selection.
                cmbModule.Tag = dt.Rows(0).Item("trnasid")

            Else
                MessageBox.Show("No Data found in Module", "GARRETRA Message", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
                Me.Close()

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Insert Module")
        Finally

        End Try


    End Sub
    Private Sub PrintCall()
        Dim UserData As New DataTable
        Dim sFlag As Boolean = False
        Dim DialogFlag As PrintDialog.dialogfrm
        Dim Copies As Integer = 0
        Dim Format As String = ""
        Dim dt As New DataTable
        Try

            Me.Cursor = Cursors.WaitCursor
            DialogFlag = New PrintDialog.dialogfrm
            UserData.Clear()

            ' Matches settings rows for this company and also those stored with companyId 0.
            Using da As New MySqlDataAdapter(" select * from settings where menu_descr = @menu_descr  and companyId  in ( @companyId, 0 ) ", Conn)
                da.SelectCommand.Parameters.AddWithValue("@menu_descr", cmbModule.Text)
                da.SelectCommand.Parameters.AddWithValue("@companyId", _CompanyID.ToString)
                da.Fill(UserData)
            End Using

            If UserData.Rows.Count > 0 Then


                DialogFlag.ShowPrintDialog(Me.MdiParent, 0, 0, UserData)
                Copies = DialogFlag.GetCopies()
                Format = DialogFlag.GetFormat()
                Me.Cursor = Cursors.Default
                ' Zero or fewer copies leaves without showing the "Template not set" message.
                If Copies <= 0 Then

                    Exit Sub
                End If
                If Format <> "" Then
                    For ctr As Integer = 1 To Copies
                        Dim oJVSlip As New PrintSamples(_DatabaseName)
                        Try
                        ' dtBetween gets one column and two rows: row 0 holds the From value, row
                        ' 1 the To value.
                        oJVSlip.dtBetween.Columns.Add()
                        oJVSlip.dtBetween.Columns(0).Caption = "SRNO"
                        oJVSlip.dtBetween.Rows.Add()
                        oJVSlip.dtBetween.Rows(0).Item(0) = txtFrom.Text
                        oJVSlip.dtBetween.Rows.Add()
                        oJVSlip.dtBetween.Rows(1).Item(0) = txtTo.Text

                        ' Format is split on "(": for "Invoice(INV1)" the parts are "Invoice" and
                        ' "INV1)", and Substring drops the last character to give "INV1", which is
                        ' passed first, with "Invoice" second. A format without "(" prints nothing
                        ' for that copy.
                        If Format.ToString.Split("(").Length > 1 Then

                            oJVSlip.ShowMe(Format.ToString.Split("(")(1).Substring(0, Format.ToString.Split("(")(1).Length - 1), Format.ToString.Split("(")(0),
                            CStr(Services.ExecuteQuery("select menutype from menumaster where trnasid = '" & cmbModule.Tag.ToString & "'").Tables(0).Rows(0)(0)), CInt(_CompanyID), 1, True)
                        End If
                        Finally
                        oJVSlip.Dispose()
                        End Try
                    Next

                Else
                    sFlag = True
                End If
            Else
                sFlag = True
            End If
            ' Set when no settings row matched or the dialog returned an empty format.
            If sFlag = True Then
                MessageBox.Show("Template not set", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "PrintCall")
        Finally
            UserData.Dispose()
            DialogFlag.Dispose()
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    Private Sub cmbModule_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbModule.SelectedIndexChanged
        ' Items were added as ItemData2 in InsertModule, so N carries the trnasid that PrintCall
        ' uses to look up menutype.
        Dim ID As ItemData2 = cmbModule.Items(cmbModule.SelectedIndex)
        cmbModule.Tag = ID.N
    End Sub

    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        Call PrintCall()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub frmPrintCall_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Conn.Dispose()
    End Sub

    Private Sub cmbType_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbType.SelectedValueChanged
        Call InsertModule()
    End Sub
End Class
