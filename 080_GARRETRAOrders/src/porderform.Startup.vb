' Sets up an order-entry form: the constructor copies the caller's context into form fields, sets
' default flags and totals, creates helper objects and opens a MySQL connection, closing the form
' if that fails. ShowMeNow attaches the form to its MDI parent, records the menu context, then
' runs CommonSettings, InitializeObj and RefreshData in that order. The form is shown only if all
' three return True. CommonSettings resets controls, sets whether the main account box is editable
' from an option, and builds the number format from the company's decimal count.
Imports MySql.Data.MySqlClient
Imports RaldaDor
Imports sysmanage
Imports System.Threading

Partial Public Class porderform
    Inherits Form

    ''' <summary>
    ''' Shared error reporter: shows a modal box titled with the application title, where
    ''' ErrGeneratedIN labels the failing step and ErrMsg carries the exception text.
    ''' </summary>
    Private Sub Exceptions(ByVal ErrMsg As String, ByVal ErrGeneratedIN As String)
        MessageBox.Show("An exception was encountered." & vbNewLine & _
                        "Please contact the Software Vendor to inform about this exception." & vbNewLine & _
                        "Sorry for the inconvenience." & vbNewLine & vbNewLine & _
                        "Exception Description: [ " & ErrGeneratedIN & " ]" & vbNewLine & _
                        ErrMsg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

#Region "[ Main Form Constants ]"

#End Region

#Region "[ Main Form Variables ]"

    'Dispatch Details Show When Selected Location is Different

    'TDS Percenatge if Bill Party Availbale in Specific Section 194Q in ind accounts

    'AddLess Option

    'Round off option for net amount

#End Region

    Public Sub New(ByVal parentform As Form, ByVal databasename As String, ByVal CompanyID As Integer, ByVal AcYear As String, ByVal UserID As Integer, ByVal EPTID As Integer, ByVal REFERENCE_ACCOUNT As Integer)

        InitializeComponent()

        PARENT_FRM = parentform
        REF_ACCOUNT = REFERENCE_ACCOUNT
        DATABSAE_NAME = databasename
        REF_AC_NAME = ""
        COMPANY_ID = CompanyID
        USER_ID = UserID
        EPT_ID = EPTID
        AC_YEAR = AcYear
        MENU_TYPE = 0
        LOADING = False
        EDITMODE = False
        _PACKING_PERC = 0
        DATA_GET_TABLE = ""
        MENU_NAME = ""
        MENU_AC_NAME = ""
        ' Two-decimal default until CommonSettings rebuilds it from the company's decimal count.
        COMPANY_DESIMALS_FORMAT = "0.00"
        BILL_MOVE_SELECTED_ACTION = ""
        SCREEN_WIDTH = My.Computer.Screen.Bounds.Width
        GENERATEDBILL = ""
        PARTY_TDS_PERC = 0
        DISPATCH_DETAILS_SHOW = False
        REPEAT_PARTY_ACCOUNT = False
        ROUNDOFF_NET_AMT = True
        TRANSACTION_DETAILS_SHOW = True
        AUTO_CASTING = False
        ADDLESS_ENABLE = True
        NET_AMOUNT = 0
        ACTUAL_NET_AMOUNT = 0
        EDIT_MODE = False
        DTBLE_ADDLESS = New DataTable
        _BCKCOLOR = Color.LightSkyBlue
        _DSERIAL = DriveInformation.GetDriveSerialNumber("C"c)
        garretraComon = New GARRETRA.Common.comfunc
        dataSave = New GARRETRA.Common.DataSaver
        VALIDATOR = New GARRETRA.Validators.verify
        EvaluatEv = New ExpressionEv.ComputeExpressions
        Services = New RaldaDor.Services.Fetch(DATABSAE_NAME)

        ' CONN opened here is reused by CommonSettings and GetAccountName later; on failure the
        ' error is shown and CloseMe is called, and the constructor still returns normally.
        Try
            CONN = New MySqlConnection(Services.GetConnectionString)
            CONN.Open()
            APP_OPTIONS = New GARRETRA.Options.GetOption(COMPANY_ID, AC_YEAR, CONN, "defaultsas")
        Catch ex As Exception
            Exceptions(ex.Message, "Connection couldn't be opened")
            CloseMe()
        End Try

    End Sub

    Public Sub ShowMeNow(ByVal MenuName As String, ByVal MenuAcID As Integer, ByVal MenuType As Integer, ByVal MenuAcName As String)

        'set the parent form
        Me.MdiParent = PARENT_FRM

        Me.MENU_TYPE = MenuType
        Me.MENU_NAME = MenuName
        Me.MENU_AC_NAME = MenuAcName

        txt_MainAc.Text = MENU_AC_NAME
        txt_MainAc.Tag = MenuAcID

        ' Each step runs only if the previous one returned True; the first False calls CloseMe and
        ' MyBase.Show is never reached.
        If CommonSettings() = True Then
            If InitializeObj() = True Then
                If RefreshData() = True Then
                    AutoGenerations()

                    ' The constructor sets REPEAT_PARTY_ACCOUNT to False, so this runs only if an
                    ' earlier step turned it on.
                    If REPEAT_PARTY_ACCOUNT = True Then
                        Me.SetLastBillParty()
                    End If

                    REF_AC_NAME = Services.GetAccountName(REF_ACCOUNT, CONN, True)


                    gp_vhlister.Text = "Pending Voucher Lister of " & REF_AC_NAME

                    ' The grids are arranged only after the form has been shown.
                    MyBase.Show()
                    ArrangeGrids()
                Else
                    CloseMe()
                End If
            Else
                CloseMe()
            End If
        Else
            CloseMe()
        End If

    End Sub

    Private Function CommonSettings() As Boolean
        Dim ProcedureRes As Boolean = False
        Try

            gp_vhlister.Visible = False

            ' A separate option reader is created and disposed by Using, independent of
            ' APP_OPTIONS.
            Using useroption As New GARRETRA.Options.GetOption(Me.COMPANY_ID, Me.AC_YEAR, Me.CONN, "defaultsas")
                'Main Account Name Lock/Free Based on the Option Value
                If useroption.TR_PROD_MNU_EDIT = "1" Then
                    txt_MainAc.ReadOnly = False
                    txt_MainAc.TabStop = True
                Else
                    txt_MainAc.ReadOnly = True
                    txt_MainAc.TabStop = False
                End If
            End Using

            pnl_ItemList.Visible = False
            ShowItemLister(False)

            btn_copybill.Visible = False

            lbl_process.Text = ""
            pic_proc.Visible = False

            ' Both date boxes default to today, written as dd/MM/yyyy text.
            txtmsk_Date.Text = Now.Date.ToString("dd/MM/yyyy")
            txtmsk_chDate.Text = Now.Date.ToString("dd/MM/yyyy")

            ' Example: 3 decimals gives Space(3), three spaces turned to zeros, so the format is
            ' "0.000"; 0 decimals gives "0.".
            COMPANY_DESIMALS_FORMAT = "0." & Replace(Space(Services.GetCoDesimalsUsed(COMPANY_ID, CONN)), " ", "0")

            ProcedureRes = True

        Catch ex As Exception
            ' Any exception makes this return False, which leads ShowMeNow to close the form.
            ProcedureRes = False
            Exceptions(ex.Message, "CommonSettings")
        End Try
        Return ProcedureRes
    End Function


End Class
