Imports Xunit

''' <summary>
''' Menu entries of the main window whose forms read their designer resources (Tools > Options,
''' Export and Import Settings): each form is built as its menu handler
''' builds it, against defaultsas on MariaDB 127.0.0.1:3310 (db.sh). Without the form's resource
''' set the designer throws MissingManifestResourceException and the entry opens nothing.
''' </summary>
Public Class MenuEntriesTests

    <Fact>
    Public Sub OptionsAndSettingsFormsBuildFromTheirResources()
        Using f As New GARRETRA.Options.appoptfrm("defaultsas")
            Assert.NotEmpty(f.Controls)
        End Using
        Using f As New GARRETRA.Options.expimpfrm("defaultsas")
            Assert.NotEmpty(f.Controls)
        End Using
    End Sub

End Class
