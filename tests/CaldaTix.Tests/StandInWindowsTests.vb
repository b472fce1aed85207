' Drives report and form windows on screen and checks what a user would see: enabled preview
' buttons, a CSV written through the export dialog, layout positions and painted captions. Each
' test goes through InYear, which switches the thread to en-GB, shows an MDI parent and restores
' the culture afterwards, and each window opens against the database name taken from the
' ReportLayoutsDb fixture. AllControls walks control trees both for SaveAsSoon and for finding
' tool strip items. SaveAsSoon answers the export's save dialog from a timer while PerformClick
' blocks. CaptionPixels draws a control to a bitmap and counts the pixels unlike its face, so a
' caption is judged by what is drawn rather than by its Text.
Imports System.Drawing
Imports System.Globalization
Imports System.Threading
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPrinting
Imports Xunit

''' <summary>
''' Jobs that rest on the DevExpress stand-ins' windows, in the year of ReportLayoutsDb: the report
''' preview's own print and export buttons, the bars above a report window's layout, and buttons
''' that show their captions and keep the fonts they are given.
''' </summary>
<Collection("ReportLayouts")>
Public Class StandInWindowsTests
    Implements IClassFixture(Of ReportLayoutsDb)

    ''' <summary>
    ''' Database name every window in these tests is constructed with.
    ''' </summary>
    Private ReadOnly _Name As String

    Public Sub New(ByVal fixture As ReportLayoutsDb)
        _Name = fixture.Db.Name
    End Sub

    ''' <summary>Runs the check in en-GB under an MDI parent, closing message boxes as they come unless the check answers its own dialogs.</summary>
    Private Shared Sub InYear(ByVal check As Action(Of Form), Optional ByVal closeBoxes As Boolean = True)
        ' Kept so the Finally can put the thread back in its old culture even when a check throws.
        Dim oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        ' en-GB gives day-first dates, which the CSV's expected lines are written in.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
        Try
            ' With closeBoxes off, an idle Timer that is never started stands in, so the Using
            ' still has a timer to dispose and no dialog is closed behind the check's back.
            Using parent As New Form With {.IsMdiContainer = True}, boxes As System.Windows.Forms.Timer = If(closeBoxes, ReportYearDb.CloseDialogsSoon(), New System.Windows.Forms.Timer())
                parent.Show()
                check(parent)
            End Using
        Finally
            Thread.CurrentThread.CurrentCulture = oldCulture
        End Try
    End Sub

    ''' <summary>
    ''' Depth-first and pre-order: each control comes before its own children, and c itself is not
    ''' yielded.
    ''' </summary>
    Private Shared Iterator Function AllControls(ByVal c As System.Windows.Forms.Control) As IEnumerable(Of System.Windows.Forms.Control)
        For Each x As System.Windows.Forms.Control In c.Controls
            Yield x
            For Each y As System.Windows.Forms.Control In AllControls(x)
                Yield y
            Next
        Next
    End Function

    ''' <summary>Answers the next save dialog as a user would: picks the file type at typeIndex and types the path.</summary>
    Private Shared Function SaveAsSoon(ByVal path As String, ByVal typeIndex As Integer) As System.Windows.Forms.Timer
        ' Polls every 100 ms; a WinForms timer ticks on the UI thread, so it still fires inside
        ' the modal loop the save dialog runs.
        Dim t As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   ' The ampersand is stripped so that a caption written as &Save
                                   ' also matches.
                                   Dim save As Button = AllControls(f).OfType(Of Button).FirstOrDefault(Function(b) b.Text.Replace("&", "") = "Save")
                                   If Not f.Modal OrElse save Is Nothing Then Continue For
                                   ' Stopped before filling in, so no later tick acts on the same
                                   ' dialog again while Save is processed.
                                   t.Stop()
                                   ' An exact type check leaves out ComboBox subclasses; the first
                                   ' drop-down list gets the file type and the first editable box
                                   ' gets the path.
                                   Dim boxes As List(Of ComboBox) = AllControls(f).OfType(Of ComboBox).Where(Function(c) c.GetType() Is GetType(ComboBox)).ToList()
                                   boxes.First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDownList).SelectedIndex = typeIndex
                                   boxes.First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = path
                                   save.PerformClick()
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    ''' <summary>Pixels inside the button's border that stand out from its face: its caption.</summary>
    Private Shared Function CaptionPixels(ByVal b As System.Windows.Forms.Control) As Integer
        Using bmp As New Bitmap(b.Width, b.Height)
            b.DrawToBitmap(bmp, b.ClientRectangle)
            ' The face colour is sampled 4 pixels in from the corner, inside the border.
            Dim face As Color = bmp.GetPixel(4, 4)
            Dim n As Integer = 0
            ' Skips a 4-pixel margin on every side; on a 75 by 23 button x runs 4 to 70 and y runs
            ' 4 to 18.
            For x As Integer = 4 To bmp.Width - 5
                For y As Integer = 4 To bmp.Height - 5
                    Dim c As Color = bmp.GetPixel(x, y)
                    ' The R, G and B differences are summed: face (240,240,240) against a black
                    ' pixel gives 720, above 90, so that pixel counts.
                    If Math.Abs(CInt(c.R) - face.R) + Math.Abs(CInt(c.G) - face.G) + Math.Abs(CInt(c.B) - face.B) > 90 Then n += 1
                Next
            Next
            Return n
        End Using
    End Function

    ''' <summary>Enters a button as the user's Tab does, through the window's own Enter handler.</summary>
    Private Shared Sub EnterButton(ByVal f As Form, ByVal handler As String, ByVal b As Button)
        ' Finds the non-public instance handler by name on the form's runtime type and calls it
        ' with the button as sender.
        f.GetType().GetMethod(handler, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f, {b, EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub LedgerWithTransactions_PreviewsExportDocument_WritesTheLedgerToTheCsvChosen()
        InYear(Sub(parent)
                   Dim w As New GARRETRA.Printing.xtraLdgrTrans(_Name)
                   w.xShow(parent, 1, 1, "-3", "", "")
                   ' Comma-separated account ids checked in the account list before the preview
                   ' runs.
                   CType(ReportYearDb.Member(w, "CMB_ACCOUNT"), CheckedComboBoxEdit).SetEditValue("7,8")
                   Dim bars As Preview.PrintBarManager = CType(ReportYearDb.Member(ReportYearDb.Member(w, "SASPREVIEW"), "prntBarManger"), Preview.PrintBarManager)
                   Dim export As DevExpress.XtraBars.BarItem = bars.GetBarItemByCommand(PrintingSystemCommand.ExportFile)
                   ' Export stays disabled until a document has been previewed.
                   Assert.False(export.Enabled)
                   CType(ReportYearDb.Member(w, "BTN_PREVIEW"), SimpleButton).PerformClick()
                   ' The preview's print and export buttons work once the pages show.
                   Assert.True(bars.GetBarItemByCommand(PrintingSystemCommand.Print).Enabled)
                   Assert.True(export.Enabled)
                   ' The preview's bar wraps its buttons onto further lines (MultiLine), so Export Document is on it, not in an overflow menu.
                   Application.DoEvents()
                   Dim onBar As ToolStripItem = AllControls(CType(ReportYearDb.Member(ReportYearDb.Member(w, "SASPREVIEW"), "barDockControlTop"), System.Windows.Forms.Control)).OfType(Of ToolStrip).
                       SelectMany(Function(t) t.Items.Cast(Of ToolStripItem)).First(Function(i) i.Text = "Export Document...")
                   Assert.Equal(ToolStripItemPlacement.Main, onBar.Placement)
                   ' Any old file is deleted first, so a stale export cannot satisfy the reads
                   ' below.
                   Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "stubs_ledger_export.csv")
                   If IO.File.Exists(file) Then IO.File.Delete(file)
                   ' File-type index 3 is the entry these checks read back as CSV; the timer is
                   ' disposed once the blocking click returns.
                   Using SaveAsSoon(file, 3)
                       export.PerformClick()
                   End Using
                   ' The window is closed before the file is read, and the file is deleted right
                   ' after reading.
                   w.Close()
                   Dim lines As String() = IO.File.ReadAllLines(file)
                   IO.File.Delete(file)
                   ' The report header (company, title, period) stands above the column captions.
                   Assert.Equal({"SIGMA TRADERS", "LEDGER WITH TRANSACTIONS", "01/04/2026 to 31/03/2027", "TRDATE,VOUCHERNO,PARTICULAR,REMARKS,DRAMT,CRAMT,BALANCE", "ALPHA FABRICS"}, lines.Take(5).ToArray())
                   Assert.Contains("01/08/2026,1,BETA MILLS,,500.00,0.00,1000.00", lines)
                   Assert.Contains("TOTAL,,,,5500.00,6500.00,", lines)
               End Sub, closeBoxes:=False)
    End Sub

    <Fact>
    Public Sub RegisterOfAccounts_ItsFilterAndPreviewButtonStandBelowThePreviewBars()
        InYear(Sub(parent)
                   Dim w As New GARRETRA.Printing.xtraRegister(_Name)
                   w.xShow(parent, 1, -1, "", "", 1)
                   Dim bars As System.Windows.Forms.Control = CType(ReportYearDb.Member(w, "barDockControlTop"), System.Windows.Forms.Control)
                   Dim layout As System.Windows.Forms.Control = CType(ReportYearDb.Member(w, "layoutMainCtrl"), System.Windows.Forms.Control)
                   Assert.True(bars.Controls.Count > 0 AndAlso bars.Height > 0)
                   ' The layout must start at or below the bottom of the top bar dock, so the bars
                   ' cannot cover it.
                   Assert.True(layout.Top >= bars.Bottom, "layout at " & layout.Top & " under bars ending at " & bars.Bottom)
                   Dim preview As SimpleButton = CType(ReportYearDb.Member(w, "btnPreview"), SimpleButton)
                   Assert.True(preview.Visible AndAlso preview.Top >= 0)
                   w.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub WriteOff_ButtonsShowTheirCaptions()
        InYear(Sub(parent)
                   Using f As New GARRETRA.Miscellaneous.xtrafrmWOff(_Name)
                       f.xShow(parent, 1, "T")
                       Application.DoEvents()
                       For Each name As String In {"BTN_LOAD", "BTN_APPLY", "BTN_CLOSE"}
                           Dim b As SimpleButton = CType(ReportYearDb.Member(f, name), SimpleButton)
                           ' Ink is counted on the button's first child control, and more than 20
                           ' distinct pixels counts as a visible caption.
                           Assert.True(CaptionPixels(b.Controls(0)) > 20, name & " shows no caption")
                       Next
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub CompanyGroupAndSaleDesignPad_FocusedButtonsPaintInTheFontTheyAreGiven()
        InYear(Sub(parent)
                   Using f As New CompanyGpBasic.CompnyGpBasic()
                       f.Show()
                       Dim save As Button = CType(ReportYearDb.Member(f, "btn_Addnew"), Button)
                       ' EnterButton passes save as the sender, so the bold check sees what the
                       ' Enter handler did to that button.
                       EnterButton(f, "btn_Addnew_Enter", save)
                       Assert.True(save.Font.Bold)
                       Assert.True(CaptionPixels(save) > 0)
                   End Using
                   Using f As New SaleDesignIxvezoBasics.SaleDesgnIxvezoBasicFrm(Nothing, _Name, 1, "2026-2027", 1, 0)
                       f.Show()
                       Dim save As Button = CType(ReportYearDb.Member(f, "btn_Save"), Button)
                       ' The Enter handler named for the close button is handed btn_Save as its
                       ' sender.
                       EnterButton(f, "btn_Close_Enter", save)
                       Assert.True(save.Font.Bold)
                       Assert.True(CaptionPixels(save) > 0)
                   End Using
               End Sub)
    End Sub
End Class
