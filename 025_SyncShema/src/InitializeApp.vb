''' <summary>
''' Holds shared settings that startup resets and then fills from the command-line arguments.
''' </summary>
Module InitializeApp

    Public AUTO_UPDATE_MODE As Boolean = False
    Public CURRENT_DATABASE As String = ""
    Public UPDATE_ONLINE As Boolean = False
End Module
