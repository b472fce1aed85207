' Declares the private state of the ReceiptAdvFrm partial class: column descriptors, account-year
' and menu settings, Boolean flags, datasets and a MySQL connection, with no logic of its own.
Imports System.Drawing.Color
Imports C1.Win.C1FlexGrid
Imports System.Data.SqlClient
Imports GARRETRA.Listers
Imports System.Drawing
Imports System.Windows.Forms
Imports GARRETRA.Common
Imports MySql.Data.MySqlClient
Imports GARRETRA.Users.Manager
Imports GARRETRA.Options
Imports GARRETRA.Messaging.Core


Partial Public Class ReceiptAdvFrm

    Private BillListCol As BillListCols
    Private flxEcols As entryCols
    Private _bckColor As System.Drawing.Color
    Private _AcYear As String
    Private OtherInfoCol As OtherInfoCols
    Private IntPercentage As Double

    Private _ParentFrm As System.Windows.Forms.Form
    ''' <summary>
    ''' Like every Boolean flag declared here, this starts as False because no initializer is given.
    ''' </summary>
    Private _BillListLoaded As Boolean
    Private _DatabaseName As String
    Private _CompanyID As Int32
    Private _AcFromDateYear As String
    Private VoucherNotFound As Boolean
    Private EditMode As Boolean
    Private _AcToDateYear As String
    Private _UserID As Integer
    Private _mnuType As Integer
    Private _mnuAcTransID As Integer
    Private _mnuName As String
    Private EntryTypeID As Integer
    Private _mnuAcName As String
    Private _DSerial As String
    Private _RoundOffBills As Boolean
    Private _ScreenWidth As Integer
    ''' <summary>
    ''' With no initializer, this holds DateTime.MinValue until it is assigned.
    ''' </summary>
    Private _SelectedDate As DateTime
    ''' <summary>
    ''' Both DataSet fields start as Nothing and hold no tables until assigned.
    ''' </summary>
    Private _DSt_EntryTypes As DataSet
    Private _DSt_Bills_OtherInfo As DataSet
    Private RecPayAmount_Applied_in_first_bill As Boolean
    Private FirstRun_for_textChange_AccountList As Boolean
    Private Services As RaldaDor.Services.Fetch
    Private comnFunc As comfunc
    ''' <summary>
    ''' Starts as Nothing, so it must be assigned before any of its members are called.
    ''' </summary>
    Private conn As MySqlConnection
    Private TABLE_NARATIONS As DataTable

End Class
