Option Compare Text

Imports System
Imports System.Management
Imports Microsoft.Win32

Namespace Utilities

    ''' <summary>
    ''' The constructor fills the OS fields, the processor and its clock speed (MHz) and the
    ''' physical memory (MB).
    ''' </summary>
    Public Class SystemInfo

#Region "   Class Variables"

        ''' <summary>
        ''' The splash worker reads OSName, OSVersion and Processor right after construction.
        ''' </summary>
        Public OSName As String = ""
        Public OSVersion As String = ""
        Public Processor As String = ""
        Public TotalPhysicalMemory As Integer = 0
        ''' <summary>
        ''' MaxClockSpeed is in MHz and TotalPhysicalMemory in MB; CheckSystemRequirement reads
        ''' both.
        ''' </summary>
        Private MaxClockSpeed As Integer = 0
        Private OSPlatform As String = ""
        Private processorQuery As ObjectQuery
        Private searchProcessorInfo As ManagementObjectSearcher

#End Region

#Region "  Constructor "
        ''' <summary>
        ''' Initialize class varibles
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()

            ' All values are fixed here, and nothing in the class refreshes them later.
            GatherSystemRequirement()

        End Sub

#End Region


#Region "   System info gathering "
        Private Sub GatherSystemRequirement()
            Try
                ' OSPlatform holds a PlatformID name, which CheckSystemRequirement compares
                ' against "Win32NT".
                OSPlatform = My.Computer.Info.OSPlatform
                OSName = My.Computer.Info.OSFullName
                ' The version gets a leading space and "v" prepended so it can follow the OS name
                ' directly.
                OSVersion = " v" + My.Computer.Info.OSVersion
                ' TotalPhysicalMemory is in bytes, and integer division by 1048576 (1024×1024)
                ' gives whole MB: 8589934592 bytes gives 8192.
                TotalPhysicalMemory = CInt(My.Computer.Info.TotalPhysicalMemory \ 1048576UL)
                processorQuery = New ObjectQuery("SELECT Name, MaxClockSpeed FROM Win32_Processor")
                searchProcessorInfo = New ManagementObjectSearcher(processorQuery)
                ' Each returned processor overwrites the previous one, so on a multi-processor
                ' machine the last row's name and speed remain.
                For Each mo As ManagementObject In searchProcessorInfo.Get()
                    Processor = CStr(mo("Name"))
                    MaxClockSpeed = CInt(mo("MaxClockSpeed"))
                Next

            Catch ex As Exception
                ' The My.Computer.Info reads and the WMI query can fail here. OSName and
                ' OSVersion keep whatever was assigned before the failure.
                Processor = ""
                ' Zeroes make CheckSystemRequirement report LessSystemResources (0 < 1100) instead
                ' of grading partial data. If the very first read failed, OSPlatform is still
                ' empty and DifferentVersion wins first.
                MaxClockSpeed = 0
                TotalPhysicalMemory = 0
            Finally


            End Try

        End Sub

        ''' <summary>
        ''' The numeric values matter, since a failed check returns the default 0, DifferentVersion.
        ''' </summary>
        Public Enum SystemCompatibility
            DifferentVersion = 0
            LessSystemResources = 1
            AllCompatible = 2
        End Enum

        Public Function CheckSystemRequirement() As SystemCompatibility
            Try


                ' Checked before resources, so a non-NT platform reports DifferentVersion
                ' regardless of hardware.
                If OSPlatform <> PlatformID.Win32NT.ToString Then
                    Return SystemCompatibility.DifferentVersion
                End If

                ' Either limit triggers the result. For example, 1000 MHz with 4096 MB gives
                ' LessSystemResources, while 2400 MHz with 512 MB passes.
                If (MaxClockSpeed < 1100) Or (TotalPhysicalMemory < 127) Then
                    Return SystemCompatibility.LessSystemResources
                End If

                Return SystemCompatibility.AllCompatible

            Catch ex As Exception
                ' Exit Function without an assignment returns the enum's default,
                ' DifferentVersion.
                MsgBox("error # CheckSystemRequirement" + vbCrLf + ex.Message, MsgBoxStyle.Critical, "System Verification")
                Exit Function
            End Try

        End Function
#End Region

    End Class


    ''' <summary>
    ''' Works on the default instance of the main MDI form.
    ''' </summary>
    Public Class MDIForm
        Private comnfunc As New GARRETRA.Common.comfunc

        ''' <summary>
        ''' flag True means a company is open. pParent, when not blank, is prefixed to the window
        ''' title.
        ''' </summary>
        Public Sub SetMenuStrip(ByVal flag As Boolean, ByVal pParent As String)
            With CaldaTix.MDI_frm_Main
                .mnu_Agency.Visible = False
                .TTSM_SCHOOL.Visible = False
                .PayrollToolStripMenuItem.Visible = False
                .mnuMaster.Visible = False
                .ToolStripMenuItem12.Visible = False
                .m_CoGp.Visible = False
                .mnu_Inventory.Visible = False
                .InventoryReportMenu.Visible = False
                .mstmaudt.Visible = False 'hide access right and user log union menu
                .ttmi_data.Visible = False
                .ttsm_winrepo.Visible = False
                .ttsm_sizeMaster.Visible = False
                .TSMI_WXTRA_RTL_PRFIREP.Visible = False
                ' These captions are reset on every call because the EMB branch renames them, so
                ' switching company does not leave the embroidery wording behind.
                .tsm_inv_Purchase.Text = "&Purchase"
                .inv_mill_out_TS.Text = "Mill O&utward"
                .inv_mill_in_TS.Text = "Mill I&nward"
                .TSMI_GST.Visible = False

                ' GST stays visible only in the Main work zone and for users without limited
                ' access.
                If comnfunc.GetAppWorkZone = GARRETRA.Common.Enumerations.AppWorkZone.Main Then
                    .TSMI_GST.Visible = False
                    If gblUserLimitedAccess Then
                    Else
                        .TSMI_GST.Visible = True
                    End If
                End If

                If flag Then
                    .mnuMaster.Visible = True
                    .ToolStripMenuItem12.Visible = True
                    .m_CoGp.Visible = True
                    If pParent.Trim.Length = 0 Then
                        ' With company "ABC TRADERS", the title becomes "Abc Traders  [ <year> ] -
                        ' <title>".
                        .Text = StrConv(gblCompanyName, VbStrConv.ProperCase) + "  [ " + gblACYear + " ]" + " - " + My.Application.Info.Title
                    Else
                        .Text = pParent + " | " + StrConv(gblCompanyName, VbStrConv.ProperCase) + "  [ " + gblACYear + " ]" + " - " + My.Application.Info.Title
                    End If

                    ' For example, a nature of "Retail" gives "RET". A prefix matching no case
                    ' leaves the inventory menus hidden by the reset above.
                    Select Case Mid(gblCompanyNature, 1, 3).ToUpper
                        ' Agency shows the agency and inventory menus but hides almost every
                        ' inventory entry item.
                        Case "AGE"
                            .mnu_Agency.Visible = True
                            .mnu_Inventory.Visible = True
                            .tsm_inv_Purchase.Visible = False
                            .ToolStripMenuItem15.Visible = False
                            .inv_mill_out_TS.Visible = False
                            .inv_mill_in_TS.Visible = False
                            .inv_handwork_out_TS.Visible = False
                            .tsm_inv_Transfer.Visible = False
                            .tsm_inv_cutingcrd.Visible = False
                            .LOTNumberEntryTSM.Visible = False
                            .inv_handwork_in_TS.Visible = False
                            .ttsm_carton.Visible = False
                        Case "TRA"
                            .mnu_Inventory.Visible = True
                            .InventoryReportMenu.Visible = True
                            .tsm_inv_Purchase.Visible = True
                            .ToolStripMenuItem15.Visible = True
                            .inv_mill_out_TS.Visible = True
                            .inv_mill_in_TS.Visible = True
                            .inv_handwork_out_TS.Visible = True
                            .tsm_inv_Transfer.Visible = True
                            .tsm_inv_cutingcrd.Visible = True
                            .LOTNumberEntryTSM.Visible = True
                            .inv_handwork_in_TS.Visible = True
                            .ttsm_carton.Visible = True
                        ' Only the handwork outward and inward items are shown.
                        Case "COM"
                            .mnu_Inventory.Visible = True
                            .InventoryReportMenu.Visible = False
                            .tsm_inv_Purchase.Visible = False
                            .ToolStripMenuItem15.Visible = False
                            .inv_mill_out_TS.Visible = False
                            .inv_mill_in_TS.Visible = False
                            .inv_handwork_out_TS.Visible = True
                            .tsm_inv_Transfer.Visible = False
                            .tsm_inv_cutingcrd.Visible = False
                            .LOTNumberEntryTSM.Visible = False
                            .inv_handwork_in_TS.Visible = True
                            .ttsm_carton.Visible = False
                        ' Retail adds the size master and the retail report item, with all
                        ' inventory entry items hidden.
                        Case "RET"
                            .TSMI_WXTRA_RTL_PRFIREP.Visible = True
                            .mnu_Inventory.Visible = True
                            .InventoryReportMenu.Visible = False
                            .ttsm_sizeMaster.Visible = True
                            .tsm_inv_Purchase.Visible = False
                            .ToolStripMenuItem15.Visible = False
                            .inv_mill_out_TS.Visible = False
                            .inv_mill_in_TS.Visible = False
                            .inv_handwork_out_TS.Visible = False
                            .tsm_inv_Transfer.Visible = False
                            .tsm_inv_cutingcrd.Visible = False
                            .LOTNumberEntryTSM.Visible = False
                            .inv_handwork_in_TS.Visible = False
                            .ttsm_carton.Visible = False
                        ' Same visibility as TRA, plus embroidery captions on three items.
                        Case "EMB"
                            .mnu_Inventory.Visible = True
                            .InventoryReportMenu.Visible = True
                            .tsm_inv_Purchase.Visible = True
                            .ToolStripMenuItem15.Visible = True
                            .inv_mill_out_TS.Visible = True
                            .inv_mill_in_TS.Visible = True
                            .inv_handwork_out_TS.Visible = True
                            .tsm_inv_Transfer.Visible = True
                            .tsm_inv_cutingcrd.Visible = True
                            .LOTNumberEntryTSM.Visible = True
                            .inv_handwork_in_TS.Visible = True
                            .ttsm_carton.Visible = True
                            .tsm_inv_Purchase.Text = "Embriodery Inward"
                            .inv_mill_out_TS.Text = "Embriodery Job Inward"
                            .inv_mill_in_TS.Text = "Embriodery Job Outward"
                    End Select
                    .TTSM_SCHOOL.Visible = GBL_SCHOOL_ENABLED
                    ' Payroll is looked up through the shared connection each time the menus are
                    ' set.
                    If comnfunc.IsPayrollEnabled(mysql_conn) Then
                        .PayrollToolStripMenuItem.Enabled = True
                        .PayrollToolStripMenuItem.Visible = True
                    Else
                        .PayrollToolStripMenuItem.Enabled = False
                        .PayrollToolStripMenuItem.Visible = False
                    End If
                Else
                    ' With no company open, the company ID is reset to 0 and the title is the bare
                    ' application name.
                    gblCompanyID = 0
                    .mnuMaster.Visible = False
                    .ToolStripMenuItem12.Visible = False
                    .m_CoGp.Visible = False
                    .Text = My.Application.Info.Title
                    .mnu_Inventory.Visible = False
                    .InventoryReportMenu.Visible = False
                    .TSMI_GST.Visible = False
                End If
                ' These top-level menus follow flag directly in both cases.
                .mnu_Trans.Visible = flag
                .MasterReports.Visible = flag
                .mnu_Tools.Visible = flag
                .mnuWindoList.Visible = flag
                .main_HlpSuport.Visible = flag
                .mstmaudt.Visible = flag 'hide access right and user log union menu
                .ttmi_data.Visible = flag
                .ttsm_winrepo.Visible = flag
            End With
        End Sub
    End Class

End Namespace
