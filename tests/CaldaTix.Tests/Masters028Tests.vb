Imports Xunit
Imports M = CaldaTix.Tests.Masters074Tests

''' <summary>
''' The colour master (028 GARRETRA.Masters.frmcolormst): a colour saved through the form's own
''' Save button into a scratch year database loaded from table.sql, picked from the list, reloaded
''' and changed; and a second colour under a name already used is refused. MariaDB 127.0.0.1:3310
''' (db.sh) and the mysql client are needed; message boxes are closed by a timer.
''' </summary>
<Collection("ProcedureScratchDb")>
Public Class Masters028Tests

    Private Const Db As String = "garretra_m28colour"

    <Fact>
    Public Sub ColourIsSavedReloadedChangedAndNotDuplicated()
        M.NewYearDatabase(Db)
        Try
            Using M.CloseDialogsSoon()
                Using f As New GARRETRA.Masters.frmcolormst(Db)
                    f.XShow(Nothing)
                    Dim colour As DevExpress.XtraEditors.ComboBoxEdit = CType(M.Member(f, "cmbColour"), DevExpress.XtraEditors.ComboBoxEdit)
                    Dim rate As DevExpress.XtraEditors.TextEdit = CType(M.Member(f, "txtColorRate"), DevExpress.XtraEditors.TextEdit)
                    colour.Text = "NAVY BLUE"
                    rate.Text = "12.5"
                    M.Run(f, "btnSave_Click", Nothing, EventArgs.Empty)
                    Dim rows As DataTable = M.Table("select trnasid,color,rate from colormst", Db)
                    Assert.Equal(1, rows.Rows.Count)
                    Assert.Equal("NAVY BLUE", rows.Rows(0)("color").ToString)
                    Assert.Equal(12.5D, CDec(rows.Rows(0)("rate")))
                    ' After a save the entry is cleared for a new colour.
                    Assert.Equal(0, CInt(Val(colour.Tag)))
                    Dim id As Integer = CInt(rows.Rows(0)("trnasid"))

                    ' Picked from the list and loaded with Enter: the row's rate comes back and a
                    ' save updates that row.
                    f.SetColourCombobox()
                    colour.SelectedIndex = 0
                    Assert.Equal(id, CInt(colour.Tag))
                    M.Run(f, "LoadColor")
                    Assert.Equal(12.5, Val(rate.Text))
                    rate.Text = "15"
                    M.Run(f, "btnSave_Click", Nothing, EventArgs.Empty)
                    rows = M.Table("select trnasid,rate from colormst", Db)
                    Assert.Equal(1, rows.Rows.Count)
                    Assert.Equal(id, CInt(rows.Rows(0)("trnasid")))
                    Assert.Equal(15D, CDec(rows.Rows(0)("rate")))

                    ' A new colour under the same name is refused; nothing is written.
                    colour.Text = "NAVY BLUE"
                    rate.Text = "20"
                    Assert.False(CBool(M.Run(f, "validateEntries")))
                    M.Run(f, "btnSave_Click", Nothing, EventArgs.Empty)
                    Assert.Equal(1, M.Table("select * from colormst", Db).Rows.Count)
                End Using
            End Using
        Finally
            M.Exec("DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

    <Fact>
    Public Sub ColourPickedFromTheListThenRetypedIsSavedAsANewColour()
        M.NewYearDatabase(Db)
        Try
            M.Exec("INSERT INTO " & Db & ".colormst (trnasid,color,colorno,rate) VALUES (1,'RED',' ',5);")
            Using M.CloseDialogsSoon()
                Using f As New GARRETRA.Masters.frmcolormst(Db)
                    f.XShow(Nothing)
                    Dim colour As DevExpress.XtraEditors.ComboBoxEdit = CType(M.Member(f, "cmbColour"), DevExpress.XtraEditors.ComboBoxEdit)
                    ' Picked, not loaded with Enter, then a new name typed over it.
                    colour.SelectedIndex = 0
                    colour.Text = "GREEN"
                    M.Run(f, "btnSave_Click", Nothing, EventArgs.Empty)
                    Assert.Equal({"GREEN", "RED"}, M.Table("select color from colormst order by color", Db).Rows.Cast(Of DataRow).Select(Function(r) r("color").ToString).ToArray())
                End Using
            End Using
        Finally
            M.Exec("DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub
End Class
