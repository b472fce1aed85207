Imports MySql.Data.MySqlClient

''' <summary>
''' Members of comfunc that the agency payment, commission and DD return forms (055) call: the
''' party's and company's service-tax switches, the supplier's commission rate and basis, the
''' customer type, the menu's entry-pad template and the day's payment slip.
''' </summary>
Partial Public Class comfunc

    Private Function AgencyScalar(ByVal pSql As String, ByVal pID As Object, ByVal mySqlConn As MySqlConnection) As Object
        Using cmd As New MySqlCommand(pSql, mySqlConn)
            cmd.Parameters.AddWithValue("@id", CLng(Val(Convert.ToString(pID))))
            Dim value As Object = cmd.ExecuteScalar()
            If IsNothing(value) OrElse IsDBNull(value) Then Return Nothing
            Return value
        End Using
    End Function

    ''' <summary>
    ''' True when the party's master has "commission includes GST / service tax" ticked
    ''' (accountmaster.incstax = 1): its commission base then carries the tax, which the callers
    ''' take out.
    ''' </summary>
    Public Function IsIncludePartyInServiceTax(ByVal pPartyID As Object, ByVal mySqlConn As MySqlConnection) As Boolean
        Try
            Return Val(Convert.ToString(AgencyScalar("SELECT incstax FROM accountmaster WHERE (TrnasID=@id);", pPartyID, mySqlConn))) = 1
        Catch ex As Exception
            ShowError("IsIncludePartyInServiceTax", ex)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' True when the company charges service tax (companymaster.stax = 1, the company master's
    ''' service-tax box).
    ''' </summary>
    Public Function IsServiceTaxEnabledInCompany(ByVal pCompanyID As Object, ByVal mySqlConn As MySqlConnection) As Boolean
        Try
            Return Val(Convert.ToString(AgencyScalar("SELECT stax FROM companymaster WHERE (TrnasID=@id);", pCompanyID, mySqlConn))) = 1
        Catch ex As Exception
            ShowError("IsServiceTaxEnabledInCompany", ex)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' The customer's type from its master (accountmaster.cust_type, the index of the master's
    ''' customer type box): 1 is an export customer, 0 (also for an unknown account) a local one.
    ''' </summary>
    Public Function GetCustomerType(ByVal pCustomerID As Object, ByVal mySqlConn As MySqlConnection) As Integer
        Try
            Return CInt(Val(Convert.ToString(AgencyScalar("SELECT cust_type FROM accountmaster WHERE (TrnasID=@id);", pCustomerID, mySqlConn))))
        Catch ex As Exception
            ShowError("GetCustomerType", ex)
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' What the supplier's commission is calculated on (accountmaster.ag_comm_on, the master's
    ''' "commission on" box): 0 on the gross amount, GST taken out; any other value on the payment
    ''' as it is.
    ''' </summary>
    Public Function GetAgencyCommissionOn(ByVal pSupplierID As Object, ByVal mySqlConn As MySqlConnection) As Integer
        Try
            Return CInt(Val(Convert.ToString(AgencyScalar("SELECT ag_comm_on FROM accountmaster WHERE (TrnasID=@id);", pSupplierID, mySqlConn))))
        Catch ex As Exception
            ShowError("GetAgencyCommissionOn", ex)
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' The supplier's commission rate % for a payment of the customer: the supplier's export rate
    ''' (exp_comm_rate) when the customer is an export customer (type 1), else its local rate
    ''' (percentage), as the payment form also writes them back. 0 for an unknown supplier.
    ''' </summary>
    Public Function GetAgencyCommissionPercentage(ByVal pCustomerID As Object, ByVal pSupplierID As Object, ByVal mySqlConn As MySqlConnection) As Double
        Try
            Dim column As String = If(GetCustomerType(pCustomerID, mySqlConn) = 1, "exp_comm_rate", "percentage")
            Return Val(Convert.ToString(AgencyScalar("SELECT " & column & " FROM accountmaster WHERE (TrnasID=@id);", pSupplierID, mySqlConn)))
        Catch ex As Exception
            ShowError("GetAgencyCommissionPercentage", ex)
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' The entry-pad template of the menu (menumaster.TemplateID of the menu type), 0 when the
    ''' menu has none.
    ''' </summary>
    Public Function GetEPTID(ByVal pMenuType As Integer, ByVal mySqlConn As MySqlConnection) As Integer
        Try
            Return CInt(Val(Convert.ToString(AgencyScalar("SELECT TemplateID FROM menumaster WHERE (MenuType=@id) ORDER BY TemplateID DESC LIMIT 1;", pMenuType, mySqlConn))))
        Catch ex As Exception
            ShowError("GetEPTID", ex)
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' The next agency payment slip of the day for the company: pSlip gets the day's serial (one
    ''' more than the highest recdtrn_ag.slip of the company dated pDate, 1 for the first) and the
    ''' slip number returned is "day.serial", e.g. "12.2" for the second slip of the 12th; the dot
    ''' is what marks a payment slip when a voucher is loaded again. "" on error, pSlip left as it
    ''' was.
    ''' </summary>
    Public Function GenerateAgencyPaymentSlip(ByVal pDate As Date, ByVal pCompanyID As Integer, ByVal mySqlConn As MySqlConnection, ByRef pSlip As Integer) As String
        Try
            Using cmd As New MySqlCommand("SELECT IFNULL(MAX(CAST(slip AS UNSIGNED)),0) FROM recdtrn_ag WHERE (TransDate=@dt) AND (CompanyID=@co);", mySqlConn)
                cmd.Parameters.AddWithValue("@dt", pDate.ToString("yyyy-MM-dd"))
                cmd.Parameters.AddWithValue("@co", pCompanyID)
                pSlip = CInt(cmd.ExecuteScalar()) + 1
            End Using
            Return pDate.Day.ToString & "." & pSlip.ToString
        Catch ex As Exception
            ShowError("GenerateAgencyPaymentSlip", ex)
        End Try
        Return ""
    End Function
End Class
