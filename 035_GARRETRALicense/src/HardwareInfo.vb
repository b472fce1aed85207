' Reads hardware identifiers through WMI. Each function runs a SelectQuery over one WMI class and
' returns one property of the result as text. On any failure it shows a warning box titled with
' the application name and returns an empty string instead of raising.
Imports System.Management
Imports DevExpress.XtraEditors
Public Class HardwareInfo

    'Function to retrieve the ProcessorID
    Public Function GetProcessorId() As String
        Dim strProcessorId As String = String.Empty
        Dim query As SelectQuery
        Dim search As ManagementObjectSearcher
        Dim info As ManagementObject
        Try
            query = New SelectQuery("Win32_processor")
            search = New ManagementObjectSearcher(query)
            ' Each returned instance overwrites the variable, so with two processor objects the
            ' second one's value wins. With none, the empty default is returned.
            For Each info In search.Get()
                strProcessorId = info("processorId").ToString()
            Next
        Catch ex As Exception
            ' A null property makes ToString throw as well, so every WMI problem ends here with
            ' "".
            strProcessorId = ""
            XtraMessageBox.Show("[Processor]" & vbNewLine & ex.Message, My.Application.Info.Title & " - WMI", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            query = Nothing
            search = Nothing
        End Try
        Return strProcessorId
    End Function
    'Function to retreive Motherboard ID
    Public Function GetMotherBoardID() As String
        Dim strMotherboardId As String = String.Empty
        Dim query As SelectQuery
        Dim search As ManagementObjectSearcher
        Dim info As ManagementObject
        Try
            query = New SelectQuery("Win32_BaseBoard")
            search = New ManagementObjectSearcher(query)
            ' This uses the same last-instance-wins loop as the processor query, applied to the
            ' board serial number.
            For Each info In search.Get()
                strMotherboardId = info("SerialNumber").ToString()
            Next
        Catch ex As Exception
            strMotherboardId = ""
            XtraMessageBox.Show("[BaseBoard]" & vbNewLine & ex.Message, My.Application.Info.Title & " - WMI", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            query = Nothing
            search = Nothing
        End Try
        Return strMotherboardId
    End Function
End Class
