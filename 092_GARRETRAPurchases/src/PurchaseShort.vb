' Sets up a purchase-entry form in two stages: the constructor opens a database connection and
' creates empty lookup tables, then ShowMeNow fills those tables, prepares the grid and first
' entry row, and displays the form. ShowMeNow relies on the connection and tables made by the
' constructor, so it must be called after construction. If control alignment reports failure, or
' an exception occurs while the form is still hidden, the form is closed instead of shown.
Imports System.Threading
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Input
Imports System.Data.OleDb

Partial Public Class PurchaseShort

    Inherits System.Windows.Forms.Form


#Region "Variable Declaration"


    'Variables used in the program

#End Region

#Region " Exceptions Handler "

    ''' <summary>
    ''' Shows the error text together with the name of the routine where it arose, so each caller
    ''' passes its own method name as the second argument.
    ''' </summary>
    Private Sub Exceptions(ByVal ErrMsg As String, ByVal ErrGeneratedIN As String)
        MessageBox.Show("An exception was encountered." & vbCrLf & _
                       "Please contact the Software Vendor to inform about this exception." & vbCrLf & _
                       "Sorry for the inconvenience." & vbCrLf & vbCrLf & _
                       "Exception Description: [ " & ErrGeneratedIN & " ]" & vbCrLf & _
                       ErrMsg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub

#End Region

#Region "Initialize the Form"

    Public Sub New(ByVal ParentFrm As Form, ByVal DataBaseName As String, ByVal CompanyID As Integer, ByVal AcYear As String, ByVal UserID As Integer)
        InitializeComponent()
        _ScreenWidth = My.Computer.Screen.Bounds.Width
        Services = New RaldaDor.Services.Fetch(DataBaseName)
        conn = New MySql.Data.MySqlClient.MySqlConnection(Services.GetConnectionString)
        ' The connection is opened inside the constructor, so a failure here throws before any of
        ' the fields below are assigned.
        conn.Open()
        _DSerial = sysmanage.DriveInformation.GetDriveSerialNumber("C"c)
        'Adding any initialization after the InitializeComponent() call.'
        _CompanyID = CompanyID
        _AcYear = AcYear
        _mnyType = 0
        dtbleDebtors = New DataTable
        dtbleCreditors = New DataTable
        dtbleCompanies = New DataTable
        dtbleTransporter = New DataTable
        dtbleBroker = New DataTable

        ' Makes the form a child window of the parent form passed in.
        MdiParent = ParentFrm
        _bckColor = System.Drawing.Color.Wheat

    End Sub

    Public Sub ShowMeNow(ByVal MenuType As Integer, ByVal pMenuACName As String, ByVal pMenuACid As Integer)
        Try

            _mnyType = MenuType

            InititalizeGrd()

            lbl_Msg.Text = " "
            lbl_KeyNavs.Text = " "

            'Align all the Controls of the Form
            Dim Opflag As Boolean = AlignCtrls()

            If Opflag = True Then


                ' The entry date defaults to today, written day first with a four-digit year.
                msktxt_EDate.Text = Format(Now.Date, "dd/MM/yyyy")

                'Load all companies

                LoadCompanies()

                'Create new view for Accounts list
                RefreshAccountList()


                LoadTransporter()

                LoadBrokers()

                pnl_acLst_Cust.BringToFront()

                'Begin Entering from the first row
                InsertNewRowAtLast(True, False)

                ShowProcess(False, "")

                ' The window title reuses the entry date just written, so it reads "New Purchase
                ' [Short] on " followed by today's date.
                Me.Text = "New Purchase [Short] on " & msktxt_EDate.Text
                Me.Show()
            Else
                frmPurchFix_FormClosed(Nothing, Nothing)
                Me.Close()
            End If
        Catch ex As Exception
            ' After an error here a form that is still hidden is cleaned up and closed.
            Exceptions(ex.Message, "ShowMeNow")
            If Not Me.Visible Then
                frmPurchFix_FormClosed(Nothing, Nothing)
                Me.Close()
            End If
        End Try

    End Sub

#End Region

End Class
