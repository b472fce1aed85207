' Drives the size window's private methods by reflection against a scratch year database, to check
' how a typed size is cut, upper-cased, tied to its group and refused as a duplicate. Each test
' creates its own database, then closes the window's connection, disposes the window and drops the
' database in Finally.
Imports DevExpress.XtraEditors
Imports Xunit

''' <summary>
''' Size master (030 frmsize) on a scratch year database: a new size is stored cut to five
''' upper-case characters under the chosen group; picking it from the list opens it for editing, and
''' saving then updates that row.
''' </summary>
Public Class SizeMasterTests

    <Fact>
    Public Sub NewSizeIsCutAndGrouped_PickingItOpensItForEditAndSaveUpdatesIt()
        Const db As String = "misc_size_test"
        NewYearDatabase(db)
        Exec(db, "INSERT INTO subitemgrp (trnasid, subgpname, gpname) VALUES (5, 'SHIRTS', 'SHIRTS');")
        Dim f As New GARRETRA.Retail.frmsize(db)
        Try
            Run(f, "LoadGroupName")
            Dim grp As ComboBoxEdit = CType(Member(f, "cmbGrpName"), ComboBoxEdit)
            ' Picking the first group puts its trnasid, 5, into the combo's Tag, and that is the
            ' gpid the save stores.
            grp.SelectedIndex = 0
            Assert.Equal(5, CInt(grp.Tag))

            Dim size As ComboBoxEdit = CType(Member(f, "cmbSize"), ComboBoxEdit)
            ' Tag 0 marks a new size, so SaveMaster(0) inserts. The leading space counts toward
            ' the five characters, so " xlarge" is cut to " xlar" and stored as XLAR.
            size.Tag = 0
            size.Text = " xlarge"
            CType(Member(f, "txtADD1"), TextEdit).Text = "2"
            Assert.True(CBool(Run(f, "SaveMaster", 0)))
            Dim r As DataTable = Rows(db, "SELECT * FROM sizemst")
            Assert.Equal(1, r.Rows.Count)
            Assert.Equal("XLAR", r.Rows(0)("size"))
            Assert.Equal(5, CInt(r.Rows(0)("gpid")))

            Run(f, "SetSizeCombobox")
            ' Picking the stored size loads its row: the Tag becomes its trnasid, the close button
            ' turns to Cancel and add1 shows its stored value.
            size.SelectedIndex = 0
            Assert.Equal(CInt(r.Rows(0)("trnasid")), CInt(size.Tag))
            Assert.Equal("Cancel [F9]", CType(Member(f, "btnClose"), SimpleButton).Text)
            Assert.Equal("2", CType(Member(f, "txtADD1"), TextEdit).Text)

            CType(Member(f, "txtADD1"), TextEdit).Text = "9"
            ' Saving with the row's trnasid updates that row in place, so the table still holds
            ' one row.
            Assert.True(CBool(Run(f, "SaveMaster", CInt(size.Tag))))
            r = Rows(db, "SELECT * FROM sizemst")
            Assert.Equal(1, r.Rows.Count)
            Assert.Equal("9", r.Rows(0)("add1").ToString)
        Finally
            ' The window's connection is closed by hand before the window is disposed, so none of
            ' its sessions stays on the database dropped next.
            CType(Member(f, "_CONN"), MySql.Data.MySqlClient.MySqlConnection).Close()
            f.Dispose()
            Exec("", "DROP DATABASE IF EXISTS " & db)
        End Try
    End Sub

    ''' <summary>A size that is stored as its first five letters is a duplicate of the stored one.</summary>
    <Fact>
    Public Sub ASizeThatCutsToAStoredSizeIsADuplicate()
        Const db As String = "misc_size_dup_test"
        NewYearDatabase(db)
        Exec(db, "INSERT INTO sizemst (trnasid, size, gpid) VALUES (1, 'XLARG', 5);")
        Dim f As New GARRETRA.Retail.frmsize(db)
        ' Any modal box opened during validation is closed by this timer every 200 ms, so the call
        ' can return on the test thread.
        Dim closer As New Timer With {.Interval = 200}
        AddHandler closer.Tick, Sub()
                                    For Each d As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        If d.Modal Then d.Close()
                                    Next
                                End Sub
        closer.Start()
        Try
            CType(Member(f, "cmbGrpName"), ComboBoxEdit).Tag = 5
            Dim size As ComboBoxEdit = CType(Member(f, "cmbSize"), ComboBoxEdit)
            size.Tag = 0
            size.Text = "xlarge"
            ' "xlarge" cuts to XLARG, the size already stored under group 5, so validation fails.
            Assert.False(CBool(Run(f, "validateEntries")))
        Finally
            closer.Dispose()
            CType(Member(f, "_CONN"), MySql.Data.MySqlClient.MySqlConnection).Close()
            f.Dispose()
            Exec("", "DROP DATABASE IF EXISTS " & db)
        End Try
    End Sub

End Class
