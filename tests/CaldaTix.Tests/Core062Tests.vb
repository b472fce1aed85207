' Two configuration forms are driven through their private controls and handlers. In the retail
' form, the sale device combo turns the tare check on and off. In the agency form, btnOK_Click
' must stop at validation when detailed purchase is checked but no entry pad template is chosen.
' Both forms open a _CONN connection, so each test closes it in Finally before disposing the form.
Imports DevExpress.XtraEditors
Imports Xunit

''' <summary>
''' The configuration windows of 062 (GARRETRA.Core on defaultsas, MariaDB 127.0.0.1:3310): the
''' retail sale device decides whether pack tare can be on, and the agency configuration refuses to
''' save detailed purchase without an entry pad template.
''' </summary>
Public Class Core062Tests

    <Fact>
    Public Sub PackTareIsOnlyOfferedForTheWeighingDevice()
        Dim f As New GARRETRA.Core.xtraRetailConfig
        Try
            Dim dev As ComboBoxEdit = CType(Member(f, "CMB_DEV_SALE"), ComboBoxEdit)
            Dim tare As CheckEdit = CType(Member(f, "CHK_TARE"), CheckEdit)
            ' Index 2 enables the tare check and index 1 disables it. The check is ticked before
            ' the switch back so the test also proves that disabling clears the tick.
            dev.SelectedIndex = 2
            Assert.True(tare.Enabled)
            tare.Checked = True
            dev.SelectedIndex = 1
            Assert.False(tare.Enabled)
            Assert.False(tare.Checked)
        Finally
            CType(Member(f, "_CONN"), MySql.Data.MySqlClient.MySqlConnection).Close()
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub DetailedPurchaseWithoutAnEntryPadIsRefusedBeforeAnythingIsSaved()
        Dim captions As New List(Of String)
        ' Every 200 ms the timer walks the open forms. For each modal box it records the first
        ' control text starting with Invalid and closes the box, so the message raised inside
        ' btnOK_Click cannot block the test thread.
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each fm As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If fm.Modal Then
                                       captions.Add(fm.Controls.Cast(Of Control).Select(Function(c) c.Text).FirstOrDefault(Function(s) s.StartsWith("Invalid")))
                                       fm.Close()
                                   End If
                               Next
                           End Sub
        Dim f As New GARRETRA.Core.xtraAgConfig("defaultsas")
        Try
            CType(Member(f, "CHK_DET_PUCH"), CheckEdit).Checked = True
            ' A Tag of 0 leaves the entry pad combo with no template, which is the case the OK
            ' handler must refuse while CHK_DET_PUCH is ticked.
            CType(Member(f, "CMB_EPT"), ComboBoxEdit).Tag = 0
            t.Start()
            Run(f, "btnOK_Click", f, EventArgs.Empty)
            ' Exactly one Invalid box and a form that is not disposed show that the handler
            ' returned at validation instead of saving and closing.
            Assert.Equal(1, captions.Count)
            Assert.False(f.IsDisposed)
        Finally
            t.Dispose()
            CType(Member(f, "_CONN"), MySql.Data.MySqlClient.MySqlConnection).Close()
            f.Dispose()
        End Try
    End Sub

End Class
