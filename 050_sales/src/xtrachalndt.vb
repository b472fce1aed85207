Imports MySql.Data.MySqlClient

''' <summary>
''' Asks an agency invoice which pending challans to list: a challan date range and, optionally, the
''' sub-broker whose challans are taken. XShow returns one row: qry, the condition added to the
''' pending challan query (GetPendingVouchers), and the chosen subbroker and subbrokerid (""/0 for
''' none); Nothing when the user cancels. No part of the checkout declares it, so the invoice keeps
''' its own.
''' </summary>
Friend Class xtrachalndt
    Inherits Form

    Private ReadOnly _conn As MySqlConnection
    Private ReadOnly fromDate As New DateTimePicker With {.Format = DateTimePickerFormat.Custom, .CustomFormat = "dd/MM/yyyy", .Left = 110, .Top = 12, .Width = 120}
    Private ReadOnly toDate As New DateTimePicker With {.Format = DateTimePickerFormat.Custom, .CustomFormat = "dd/MM/yyyy", .Left = 110, .Top = 40, .Width = 120}
    Private ReadOnly brokers As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Left = 110, .Top = 68, .Width = 220}

    Public Sub New(ByVal pConn As MySqlConnection)
        _conn = pConn
        Text = "Challans to list"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(345, 135)
        Controls.Add(New Label With {.Text = "From date", .Left = 10, .Top = 15})
        Controls.Add(New Label With {.Text = "To date", .Left = 10, .Top = 43})
        Controls.Add(New Label With {.Text = "Sub-broker", .Left = 10, .Top = 71})
        Controls.AddRange({fromDate, toDate, brokers})
        Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Left = 170, .Top = 100}
        Dim cancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Left = 255, .Top = 100}
        Controls.AddRange({ok, cancel})
        AcceptButton = ok
        CancelButton = cancel
    End Sub

    ''' <summary>Shows the dialog over pParent with the brokers of company pCompanyID; see the class summary for the result.</summary>
    Public Function XShow(ByVal pParent As Form, ByVal pCompanyID As Integer) As DataTable
        Dim list As New DataTable
        Using da As New MySqlDataAdapter("select trnasid, acname from accountmaster where ac_tr_type='BRKR' and companyid=@co order by acname;", _conn)
            da.SelectCommand.Parameters.AddWithValue("@co", pCompanyID)
            da.Fill(list)
        End Using
        Dim none As DataRow = list.NewRow()
        none("trnasid") = 0 : none("acname") = ""
        list.Rows.InsertAt(none, 0)
        brokers.DisplayMember = "acname"
        brokers.ValueMember = "trnasid"
        brokers.DataSource = list
        fromDate.Value = Now.Date.AddMonths(-1)
        toDate.Value = Now.Date
        If ShowDialog(pParent) <> DialogResult.OK Then Return Nothing
        Return Result(fromDate.Value, toDate.Value, CStr(brokers.Text), CInt(Val(brokers.SelectedValue)))
    End Function

    ''' <summary>
    ''' The answer row for a date range and a sub-broker: the range as a condition on the challans'
    ''' bill date (dates written yyyy-MM-dd, so nothing typed reaches the query) and, for a
    ''' sub-broker, on their broker.
    ''' </summary>
    Friend Shared Function Result(ByVal pFrom As Date, ByVal pTo As Date, ByVal pBroker As String, ByVal pBrokerID As Integer) As DataTable
        Dim t As New DataTable
        t.Columns.Add("qry", GetType(String))
        t.Columns.Add("subbroker", GetType(String))
        t.Columns.Add("subbrokerid", GetType(Integer))
        Dim q As String = " AND (billmaster.BillDate BETWEEN '" & pFrom.ToString("yyyy-MM-dd") & "' AND '" & pTo.ToString("yyyy-MM-dd") & "')"
        If pBrokerID > 0 Then q &= " AND (billmaster.BrokerCode=" & pBrokerID.ToString & ")"
        t.Rows.Add(q, If(pBrokerID > 0, pBroker, ""), pBrokerID)
        Return t
    End Function

End Class
