Imports System.Reflection
Imports System.Runtime.Serialization
Imports System.Windows.Forms
Imports MySql.Data.MySqlClient
Imports Xunit

''' <summary>
''' The handwork inward form (066 hndwinwardform): its challan-number rule and its voucher-number
''' check against a scratch year database loaded from table.sql. The form is taken without its
''' constructor (which opens the configured server), and only the controls and fields a rule reads
''' are set. Needs MariaDB on 127.0.0.1:3310 and the mysql client.
''' </summary>
Public Class HandworkInwardTests

    Private Const ScratchDb As String = "garretra_hndwintest"
    Private Const ServerText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;"
    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public

    Private Shared Function NewForm() As GARRETRA.Inventories.hndwinwardform
        Dim f As GARRETRA.Inventories.hndwinwardform = CType(FormatterServices.GetUninitializedObject(GetType(GARRETRA.Inventories.hndwinwardform)), GARRETRA.Inventories.hndwinwardform)
        SetMember(f, "txt_bill", New TextBox)
        SetMember(f, "txt_VucherNo", New TextBox)
        SetMember(f, "ErrProvdr", New ErrorProvider)
        Return f
    End Function

    Private Shared Sub SetMember(ByVal o As Object, ByVal name As String, ByVal value As Object)
        Dim p As PropertyInfo = o.GetType.GetProperty(name, Flags)
        If p IsNot Nothing Then p.SetValue(o, value) Else o.GetType.GetField(name, Flags).SetValue(o, value)
    End Sub

    Private Shared Function GetMember(ByVal o As Object, ByVal name As String) As Object
        Return o.GetType.GetProperty(name, Flags).GetValue(o)
    End Function

    Private Shared Function Invoke(ByVal o As Object, ByVal name As String, ParamArray args() As Object) As Object
        Return o.GetType.GetMethod(name, Flags).Invoke(o, args)
    End Function

    Private Shared Function DatabaseFile(ByVal name As String) As String
        Dim dir As New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While dir IsNot Nothing
            Dim f As String = IO.Path.Combine(dir.FullName, "105_CaldaTix", "src", "Database", name)
            If IO.File.Exists(f) Then Return f
            dir = dir.Parent
        End While
        Throw New IO.FileNotFoundException(name)
    End Function

    Private Shared Function NewYearDatabase() As MySqlConnection
        Using c As New MySqlConnection(ServerText)
            c.Open()
            Using cmd As New MySqlCommand("DROP DATABASE IF EXISTS " & ScratchDb & "; CREATE DATABASE " & ScratchDb & ";", c)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Dim psi As New ProcessStartInfo("mysql", "-h127.0.0.1 -P3310 -uroot " & ScratchDb)
        psi.UseShellExecute = False
        psi.RedirectStandardInput = True
        psi.RedirectStandardError = True
        Using p As Process = Process.Start(psi)
            p.StandardInput.Write(IO.File.ReadAllText(DatabaseFile("table.sql")))
            p.StandardInput.Close()
            Dim err As String = p.StandardError.ReadToEnd()
            p.WaitForExit()
            Assert.True(p.ExitCode = 0, "table.sql does not load: " & err)
        End Using
        Dim conn As New MySqlConnection(ServerText & "database=" & ScratchDb)
        conn.Open()
        Return conn
    End Function

    <Fact>
    Public Sub ChallanNumberKeepsOnlyItsDigits()
        Dim f = NewForm()
        CType(GetMember(f, "txt_bill"), TextBox).Text = " CH-12A5 "
        Assert.Equal(125, CInt(Invoke(f, "GetNumeralBillNo")))
        CType(GetMember(f, "txt_bill"), TextBox).Text = "CH"
        Assert.Equal(0, CInt(Invoke(f, "GetNumeralBillNo")))
    End Sub

    <Fact>
    Public Sub VoucherNumberIsCheckedAgainstTheYearDatabase()
        Using conn As MySqlConnection = NewYearDatabase()
            Try
                Using cmd As New MySqlCommand("INSERT INTO billmaster (TrnasID, VoucherNo, CoID, MenuType, Bill) VALUES (7, '5', 1, 30, 'H5')", conn)
                    cmd.ExecuteNonQuery()
                End Using
                Dim f = NewForm()
                SetMember(f, "CONN", conn)
                SetMember(f, "Services", New RaldaDor.Services.Fetch("127.0.0.1", "root", "", ScratchDb, 3310))
                SetMember(f, "COMPANY_ID", 1)
                SetMember(f, "MENU_TYPE", 30)
                Dim vh As TextBox = CType(GetMember(f, "txt_VucherNo"), TextBox)
                Dim bill As TextBox = CType(GetMember(f, "txt_bill"), TextBox)
                Dim errs As ErrorProvider = CType(GetMember(f, "ErrProvdr"), ErrorProvider)

                vh.Text = "" : Invoke(f, "txt_VucherNo_Validating", Nothing, Nothing)
                Assert.StartsWith("Invalid Voucher Number.", errs.GetError(vh))
                vh.Text = "0" : Invoke(f, "txt_VucherNo_Validating", Nothing, Nothing)
                Assert.Contains("Greater than Zero", errs.GetError(vh))
                ' Voucher 5 is bill 7 itself while bill 7 is on the form: no clash, error cleared.
                vh.Text = "5" : bill.Tag = 7 : Invoke(f, "txt_VucherNo_Validating", Nothing, Nothing)
                Assert.Equal("", errs.GetError(vh))
                ' Another company's numbering does not clash either.
                SetMember(f, "COMPANY_ID", 2) : bill.Tag = 0 : Invoke(f, "txt_VucherNo_Validating", Nothing, Nothing)
                Assert.Equal("", errs.GetError(vh))
            Finally
                Using cmd As New MySqlCommand("DROP DATABASE IF EXISTS " & ScratchDb, conn)
                    cmd.ExecuteNonQuery()
                End Using
            End Try
        End Using
    End Sub
End Class
