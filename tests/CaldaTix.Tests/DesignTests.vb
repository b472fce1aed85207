Imports Xunit

''' <summary>
''' The design master (033 DesignMasterForm, Masters > Design): the duplicate rule of
''' cmb_dno_Validating against designmaster of a scratch year database loaded from table.sql.
''' MariaDB 127.0.0.1:3310 (db.sh) and the mysql client are needed;
''' the message box is closed by a timer.
''' </summary>
<Collection("ProcedureScratchDb")>
Public Class DesignTests

    Private Const Db As String = "garretra_d33design"

    <Fact>
    Public Sub DesignNumberIsRequiredAndADuplicateCountsOnlyWithinItsCatalogueType()
        Masters074Tests.NewYearDatabase(Db)
        Try
            Masters074Tests.Exec("INSERT INTO " & Db & ".designmaster (trnasid,cattype,design) VALUES (1,'SAREE','D1');")
            Using f As New Global.Design.DesignMasterForm(Db)
                Dim dno As ComboBox = CType(Masters074Tests.Member(f, "cmb_dno"), ComboBox)
                Dim cat As ComboBox = CType(Masters074Tests.Member(f, "cmbCatType"), ComboBox)
                Dim err As ErrorProvider = CType(Masters074Tests.Member(f, "errProvdr"), ErrorProvider)
                Dim save As Button = CType(Masters074Tests.Member(f, "btn_Save"), Button)
                Dim validate = Sub() Masters074Tests.Run(f, "cmb_dno_Validating", dno, New System.ComponentModel.CancelEventArgs)

                validate()
                Assert.Equal("Design Number should be provided.", err.GetError(dno))

                ' D1 exists as a SAREE design only: as a DRESS design it is new and may be saved.
                save.Enabled = False
                cat.SelectedIndex = cat.Items.IndexOf("DRESS")
                dno.Text = "D1"
                validate()
                Assert.Equal("", err.GetError(dno))
                Assert.True(save.Enabled)

                ' As a SAREE design it is a duplicate; the "load it for edit?" prompt is closed
                ' unanswered, which refuses the number and disables Save.
                cat.SelectedIndex = cat.Items.IndexOf("SAREE")
                Using Masters074Tests.CloseDialogsSoon()
                    validate()
                End Using
                Assert.Equal("Design Number already exist.", err.GetError(dno))
                Assert.False(save.Enabled)
            End Using
        Finally
            Masters074Tests.Exec("DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub
End Class
