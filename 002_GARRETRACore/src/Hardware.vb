' Reads machine identifiers through WMI: the processor ID from Win32_Processor and the baseboard
' serial from Win32_BaseBoard. Each function keeps the value from the last object enumerated. On
' any exception it shows a message box and returns a fixed fallback string.
Imports Microsoft.Win32
Imports System.Management
Imports System.Windows.Forms

Public Module Hardware

#Region "Public Methods"

    ''' <summary>
    ''' Return Processor's Id.
    ''' </summary>
    Public Function GetProcessorID() As String
        Dim pId As String = String.Empty
        Try
            Dim query As New SelectQuery("Win32_processor")
            Dim search As New ManagementObjectSearcher(query)
            For Each info As ManagementObject In search.Get()
                ' With several processors the last one's ID wins; a missing property makes
                ' ToString throw, which leads to "PID".
                pId = info("processorId").ToString()
            Next
        Catch ex As Exception
            MessageBox.Show("Binery index failed. It should be 64bit indexed base Value.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            pId = "PID"
        End Try
        Return pId
    End Function

    Public Function GetMotherBoardID() As String
        ' Starting at "MID" means an empty result set also returns "MID", whereas GetProcessorID
        ' returns an empty string in that case.
        Dim mId As String = "MID"
        Try
            Dim query As New SelectQuery("Win32_BaseBoard")
            Dim search As New ManagementObjectSearcher(query)
            For Each info As ManagementObject In search.Get()
                mId = info("SerialNumber").ToString()
            Next
        Catch ex As Exception
            mId = "MID"
            MessageBox.Show("Binery index failed. It should be 64bit indexed base Value.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
        Return mId
    End Function
#End Region

End Module
