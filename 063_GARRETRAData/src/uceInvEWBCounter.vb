' Shows and raises the maximum hit count for either the e-way bill or the e-invoice counter,
' chosen by a radio group. Loading reads the current maximum and its date from
' defaultsas.webservices into text boxes. Saving adds the typed extension to that maximum, writes
' it back with today's date, then reloads. The connection must be assigned, and the shared helper
' created through instance, before the control loads.
Imports DevExpress.XtraEditors
Imports GARRETRA.Common.comfunc
Imports MySql.Data.MySqlClient

Public Class uceInvEWBCounter
    Inherits DevExpress.XtraEditors.XtraUserControl

    Private Shared _instance As uceInvEWBCounter
    Private Shared Comn As GARRETRA.Common.comfunc
    Private _MysqlConn As MySqlConnection


    ''' <summary>
    ''' Every query in the control uses this connection, so it has to be set before the Load event
    ''' fires.
    ''' </summary>
    Public WriteOnly Property MySqlConnection() As MySqlConnection
        Set(ByVal value As MySqlConnection)
            _MysqlConn = value
        End Set
    End Property
    ''' <summary>
    ''' The first read creates one docked control and the shared helper Comn; assigning through the
    ''' setter does not create Comn.
    ''' </summary>
    Public Shared Property instance() As uceInvEWBCounter
        Get
            If _instance Is Nothing Then
                _instance = New uceInvEWBCounter()
                _instance.Dock = DockStyle.Fill
                Comn = New GARRETRA.Common.comfunc
            End If
            Return _instance
        End Get
        Set(ByVal value As uceInvEWBCounter)
            _instance = value
        End Set
    End Property


    Private Sub ucEWBCounter_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        BtnSaveData.Enabled = False
        LoadExistedData()
        Txt_ExtendTo.SelectAll()
        Txt_ExtendTo.Focus()

    End Sub
   
    Private Sub LoadExistedData()
        Dim qrystr As String = ""
        Dim Dt As New DataTable
        Try
            ' Both queries alias their columns to max_value and ext_date, so the reading code
            ' below serves either counter.
            Select Case RadioGrp_Counters.SelectedIndex
                Case 0 'EWB
                    qrystr = "select eway_hit_max as max_value,eway_ex_dt as ext_date from defaultsas.webservices;"
                Case 1 'E-Invoice
                    qrystr = "select einv_hit_max as max_value,einv_ex_dt as ext_date from defaultsas.webservices;"
            End Select


            Dt = Comn.GetData(qrystr, _MysqlConn, False)
            ' Only the first row is read. With no row, one is inserted with eway_hit_max 0, and
            ' the text boxes keep their earlier values.
            If Dt.Rows.Count > 0 Then
                Txt_TotalCount.Text = Dt.Rows(0)("max_value").ToString() : Txt_Date.Text = Dt.Rows(0)("ext_date").ToString()
            Else
                qrystr = "insert into defaultsas.webservices (eway_hit_max) values (0); commit;"
                Comn.ExecuteQry(qrystr, _MysqlConn)
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[LoadExistedData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(Dt) Then Dt.Dispose()
        End Try
    End Sub
    
    Private Function SaveData() As Boolean
        Dim ret As Boolean = False
        Dim qrystr As String = ""
        Dim newhits As Integer = 0
        Try
            ' Val reads the leading number of each box, or 0 for non-numeric text, so a total of
            ' 100 plus an extension of 50 stores 150.
            newhits = Val(Txt_TotalCount.Text) + Val(Txt_ExtendTo.Text)
            Select Case RadioGrp_Counters.SelectedIndex
                Case 0 'EWB
                    ' The stored date is the day of the save, written as dd/MM/yyyy text.
                    qrystr = "update defaultsas.webservices set eway_ex_dt='" & Now.Date.ToString("dd/MM/yyyy") & "',eway_hit_max=" & newhits & "; commit;"
                Case 1 'E-Invoice
                    qrystr = "update defaultsas.webservices set einv_ex_dt='" & Now.Date.ToString("dd/MM/yyyy") & "',einv_hit_max=" & newhits & "; commit;"
            End Select

            ret = Comn.ExecuteQry(qrystr, _MysqlConn)

        Catch ex As Exception
            ret = False
            XtraMessageBox.Show("[SaveData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return ret
    End Function

    Private Sub BtnSaveData_Click(sender As Object, e As EventArgs) Handles BtnSaveData.Click
        If SaveData() Then
            XtraMessageBox.Show("Extended successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            LoadExistedData()
            ' Setting the extension back to 0 disables Save again through EditValueChanged.
            Txt_ExtendTo.EditValue = 0
        End If
    End Sub

    Private Sub Txt_ExtendTo_EditValueChanged(sender As Object, e As EventArgs) Handles Txt_ExtendTo.EditValueChanged
        BtnSaveData.Enabled = (Txt_ExtendTo.EditValue <> 0)
    End Sub

    Private Sub RadioGrp_Counters_SelectedIndexChanged(sender As Object, e As EventArgs) Handles RadioGrp_Counters.SelectedIndexChanged
        LoadExistedData()
    End Sub
End Class
