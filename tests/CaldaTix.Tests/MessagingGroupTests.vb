' Drives the SMS queue form against a throwaway database. WithQueue swaps the settings file's
' database prefix and rebuilds the queue and account tables with the caller's rows. It then opens
' the form as an MDI child and hands the form and its grid to a check. Afterwards it restores the
' prefix and drops the database, even if the check throws. Tests call the form's private handlers
' directly in place of user actions, and timers close or answer the message boxes those handlers
' raise.
Imports System.Reflection
Imports GARRETRA.Core
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid
Imports Xunit

''' <summary>
''' The SMS queue form of 012 (GARRETRA.Messaging.SendSmsForm) against a scratch
''' prefix+defaultsas database on MariaDB 127.0.0.1:3310: the settings file gets the prefix
''' "aosms_" for the test, so the form's queue and account tables are the scratch ones.
''' </summary>
<Collection("ServerSettingsFile")>
Public Class MessagingGroupTests

    Private Const ServerText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none"
    ''' <summary>
    ''' Must equal the prefix WithQueue writes plus the "defaultsas" name given to the form, or the
    ''' form reads tables other than the ones built and checked here.
    ''' </summary>
    Private Const Db As String = "aosms_defaultsas"

    Private Shared Sub Exec(ByVal sql As String)
        Using conn As New MySqlConnection(ServerText)
            conn.Open()
            Using cmd As New MySqlCommand(sql, conn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Convert.ToString turns a DBNull or Nothing result into "", so an empty result compares as an
    ''' empty string.
    ''' </summary>
    Private Shared Function Scalar(ByVal sql As String) As String
        Using conn As New MySqlConnection(ServerText)
            conn.Open()
            Using cmd As New MySqlCommand(sql, conn)
                Return Convert.ToString(cmd.ExecuteScalar())
            End Using
        End Using
    End Function

    ''' <summary>
    ''' A WinForms Timer ticks through the message loop that a modal dialog keeps pumping, so it
    ''' fires while the handler under test waits on a message box. Each tick records the caption of
    ''' every modal form and closes it, and the caller disposes the timer to stop it.
    ''' </summary>
    Private Shared Function CloseDialogsSoon(ByVal captions As List(Of String)) As Timer
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               ' ToList takes a snapshot, since closing a form removes it from
                               ' Application.OpenForms during the loop.
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If f.Modal Then
                                       captions.Add(f.Text)
                                       f.Close()
                                   End If
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    ''' <summary>Opens the queue form on a scratch queue (prefix aosms_) and runs the check.</summary>
    Private Shared Sub WithQueue(ByVal rows As String, ByVal check As Action(Of GARRETRA.Messaging.SendSmsForm, C1FlexGrid))
        Using cfg As New serverconfiguration
            Dim oldPrefix As String = cfg(serverconfiguration.xmlTag.server_dbprefix)
            Try
                cfg.ReplaceElementValue(serverconfiguration.xmlTag.server_dbprefix, "aosms_")
                ' Dropping first clears leftovers of an aborted run. Account 7 has an empty mobile
                ' and account 8 a ten-digit one; the caller's rows fill eight queue columns,
                ' leaving both timestamps null.
                Exec("DROP DATABASE IF EXISTS " & Db & "; CREATE DATABASE " & Db & ";" &
                     "CREATE TABLE " & Db & ".smssend (trnasid INT PRIMARY KEY, acid INT, acname VARCHAR(150), coid INT, mobile VARCHAR(150)," &
                     " msg VARCHAR(150), mstat VARCHAR(150), trtype VARCHAR(150), fstamp DATETIME NULL, tstamp VARCHAR(150) NULL);" &
                     "CREATE TABLE " & Db & ".accountmaster (TrnasID INT PRIMARY KEY, mobile VARCHAR(40));" &
                     "INSERT INTO " & Db & ".accountmaster VALUES (7,''),(8,'9800000008');" &
                     "INSERT INTO " & Db & ".smssend (trnasid,acid,acname,coid,mobile,msg,mstat,trtype) VALUES " & rows & ";")
                Using parent As New Form With {.IsMdiContainer = True}
                    parent.Show()
                    Dim f As New GARRETRA.Messaging.SendSmsForm("defaultsas")
                    f.ShowMeNow(parent, 1)
                    Dim grid As C1FlexGrid = CType(f.GetType.GetProperty("ItemGrid", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(f), C1FlexGrid)
                    check(f, grid)
                    f.Close()
                End Using
            Finally
                ' The prefix is restored before the drop, so a failing drop cannot leave the
                ' settings file on the scratch prefix.
                cfg.ReplaceElementValue(serverconfiguration.xmlTag.server_dbprefix, oldPrefix)
                Exec("DROP DATABASE IF EXISTS " & Db)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ShowMeNow_ListsOnlyUnsentSms_TicksNumbersOfOneTo13Characters()
        ' Ids 2 and 4 are 'US' SMS rows, id 3 is 'SD', id 5 is an EMAIL row and id 6 is a 'US' SMS
        ' row with a fourteen-digit number.
        WithQueue("(4,7,'ASHA',1,'','due 4','US','SMS'),(2,8,'BINA',1,'9800000008','due 2','US','SMS')," &
                  "(3,8,'BINA',1,'9800000008','sent','SD','SMS'),(5,8,'BINA',1,'9800000008','mail','US','EMAIL')," &
                  "(6,8,'BINA',1,'98000000080000','long','US','SMS')",
                  Sub(f, grid)
                      Assert.True(f.Visible)
                      Assert.Equal(4, grid.Rows.Count)
                      ' Column 6 holds the queue id; rows come sorted by it, although id 4 was
                      ' inserted before id 2.
                      Assert.Equal({"2", "4", "6"}, {grid.GetDataDisplay(1, 6), grid.GetDataDisplay(2, 6), grid.GetDataDisplay(3, 6)})
                      Assert.Equal("001", grid.GetDataDisplay(1, 0))
                      ' Ten digits ticks the row; an empty mobile (id 4) and fourteen digits (id
                      ' 6) leave it unticked.
                      Assert.Equal(CheckEnum.Checked, grid.GetCellCheck(1, 1))
                      Assert.Equal(CheckEnum.Unchecked, grid.GetCellCheck(2, 1))
                      Assert.Equal(CheckEnum.Unchecked, grid.GetCellCheck(3, 1))
                  End Sub)
    End Sub

    <Fact>
    Public Sub MobileEdit_SavesNumberToAccountAndQueue_CopiesItToRowsOfThatAccount_TurnsDownLongNumber()
        WithQueue("(1,7,'ASHA',1,'','due 1','US','SMS'),(2,8,'BINA',1,'9800000008','due 2','US','SMS'),(3,7,'ASHA',1,'','due 3','US','SMS')",
                  Sub(f, grid)
                      ' Invoking the private handler directly means the cell value set below needs
                      ' no editor.
                      Dim afterEdit As MethodInfo = f.GetType.GetMethod("flx_AfterEdit", BindingFlags.Instance Or BindingFlags.NonPublic)
                      grid(1, 5) = "9811122233"
                      afterEdit.Invoke(f, {grid, New RowColEventArgs(1, 5)})
                      Assert.Equal("9811122233", Scalar("SELECT mobile FROM " & Db & ".accountmaster WHERE TrnasID=7"))
                      ' Both queue rows of account 7 get the number, not only the edited one.
                      Assert.Equal("9811122233,9811122233", Scalar("SELECT GROUP_CONCAT(mobile ORDER BY trnasid) FROM " & Db & ".smssend WHERE acid=7"))
                      ' Grid row 3, the other row of account 7, takes the number and its tick;
                      ' account 8's row keeps its own.
                      Assert.Equal("9811122233", grid.GetDataDisplay(3, 5))
                      Assert.Equal(CheckEnum.Checked, grid.GetCellCheck(3, 1))
                      Assert.Equal("9800000008", grid.GetDataDisplay(2, 5))

                      ' A fourteen-digit number must raise one message box, clear the cell, untick
                      ' the row and leave account 8's stored number unchanged.
                      Dim captions As New List(Of String)
                      Using CloseDialogsSoon(captions)
                          grid(2, 5) = "98000000089999"
                          afterEdit.Invoke(f, {grid, New RowColEventArgs(2, 5)})
                      End Using
                      Assert.Single(captions)
                      Assert.Equal("", grid.GetDataDisplay(2, 5))
                      Assert.Equal(CheckEnum.Unchecked, grid.GetCellCheck(2, 1))
                      Assert.Equal("9800000008", Scalar("SELECT mobile FROM " & Db & ".accountmaster WHERE TrnasID=8"))
                  End Sub)
    End Sub

    <Fact>
    Public Sub Refresh_AfterTheQueueWasSentElsewhere_EmptiesTheGrid()
        WithQueue("(2,8,'BINA',1,'9800000008','due 2','US','SMS')",
                  Sub(f, grid)
                      Assert.Equal(2, grid.Rows.Count)
                      ' This marks the row sent behind the form's back; the refresh must re-read
                      ' the table, leaving only the header row.
                      Exec("UPDATE " & Db & ".smssend SET mstat='SD';")
                      f.GetType.GetMethod("btn_refresh_Click", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, {Nothing, EventArgs.Empty})
                      Assert.Equal(1, grid.Rows.Count)
                  End Sub)
    End Sub

    <Fact>
    Public Sub Reject_RemovesOnlyTheRowsTickedForRejection_NotTheHighlightedOne()
        WithQueue("(1,8,'BINA',1,'9800000008','due 1','US','SMS'),(2,8,'BINA',1,'9800000008','due 2','US','SMS')",
                  Sub(f, grid)
                      ' The user moves the cursor to row 1 and ticks Reject on row 2 only.
                      grid.Row = 2
                      ' Moving to row 2 and back leaves row 1 highlighted, while only row 2 is
                      ' ticked in column 2, the Reject column.
                      grid.Row = 1
                      grid.SetCellCheck(2, 2, CheckEnum.Checked)
                      ' Setting DialogResult on a modal form closes it with that answer, so any
                      ' confirmation is answered Yes.
                      Dim yes As New Timer With {.Interval = 200}
                      AddHandler yes.Tick, Sub()
                                               For Each d As Form In Application.OpenForms.Cast(Of Form).ToList()
                                                   If d.Modal Then d.DialogResult = DialogResult.Yes
                                               Next
                                           End Sub
                      yes.Start()
                      Try
                          f.GetType.GetMethod("btn_reject_Click", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, {Nothing, EventArgs.Empty})
                      Finally
                          yes.Dispose()
                      End Try
                      ' Only id 2 turns 'SD'; id 1, the highlighted row, stays 'US'.
                      Assert.Equal("US,SD", Scalar("SELECT GROUP_CONCAT(mstat ORDER BY trnasid) FROM " & Db & ".smssend"))
                      Assert.Equal(2, grid.Rows.Count)
                      Assert.Equal("1", grid.GetDataDisplay(1, 6))
                  End Sub)
    End Sub

End Class
