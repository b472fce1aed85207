''' <summary>
''' Program-wide state. SpScreen fills the connection and system fields at start-up, the company
''' dialog (MDI_frm_Main.ShowNewCo) fills the company fields and the sign-in page the user fields;
''' SetMenuStrip(False, "") resets gblCompanyID to 0 when no company is open.
''' </summary>
Module InitializeApp

    ' Connection to the server: service_fetch is built for "defaultsas" by SpScreen, and
    ' mysql_conn is the connection it opens and leaves open for the session.
    Public service_fetch As RaldaDor.Services.Fetch
    Public mysql_conn As MySql.Data.MySqlClient.MySqlConnection
    Public gbl_DatabaseState As Boolean = False
    Public gbl_DB_PREFIX As String = ""

    ' Open company: 0 and empty texts while no company is open.
    Public gblCompanyID As Integer = 0
    Public gblCompanyName As String = ""
    Public gblCompanyNature As String = ""
    Public gblCompanyNatureCode As Integer = 0
    Public gblACYear As String = ""

    ' Signed-in user.
    Public gblUserID As Integer = 0
    Public gblUserName As String = ""
    Public gblUserImage As String = ""
    Public gblUserLimitedAccess As Boolean = False

    ' Command-line switches (/nologin, /s).
    Public gbl_NO_LOGIN As Boolean = False
    Public GBL_SCHOOL_ENABLED As Boolean = False

    Public gblMsgBoxTitle As String = My.Application.Info.Title

    ' Filled from Utilities.SystemInfo by SpScreen.
    Public WindowsName As String = ""
    Public WindowsVersion As String = ""
    Public Processor As String = ""

End Module
