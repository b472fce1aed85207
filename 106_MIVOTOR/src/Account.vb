Namespace Global.Account

    ''' <summary>Receipt voucher codes of the open company, made afresh when a company is opened.</summary>
    Public Class ReceiptCode
    End Class

    ''' <summary>
    ''' Account masters that the entry forms open when a typed account or account group is not
    ''' found: a small dialog shows the name (and group), and OK stores the new row with a new id.
    ''' </summary>
    Public Class AccountBase

        Public Shared oRecCode As ReceiptCode

        ''' <summary>Asks for the values of the captions; returns Nothing when cancelled.</summary>
        Private Shared Function AskValues(ByVal cTitle As String, ByVal aCaptions() As String, ByVal aValues() As String) As String()
            Using oForm As New Form
                oForm.Text = cTitle
                oForm.FormBorderStyle = FormBorderStyle.FixedDialog
                oForm.StartPosition = FormStartPosition.CenterScreen
                oForm.MinimizeBox = False
                oForm.MaximizeBox = False
                oForm.ClientSize = New Size(420, 40 + aCaptions.Length * 28)
                Dim aBoxes As New List(Of MIVOTOR.SLGET)
                For i As Integer = 0 To aCaptions.Length - 1
                    Dim oLabel As New Label With {.Text = aCaptions(i)}
                    oLabel.SetBounds(10, 12 + i * 28, 100, 20)
                    Dim oBox As New MIVOTOR.SLGET
                    oBox.SetBounds(115, 10 + i * 28, 290, 20)
                    oBox.Text = aValues(i)
                    oForm.Controls.Add(oLabel)
                    oForm.Controls.Add(oBox)
                    aBoxes.Add(oBox)
                Next
                Dim oOk As New Button With {.Text = "&OK", .DialogResult = DialogResult.OK}
                Dim oCancel As New Button With {.Text = "&Cancel", .DialogResult = DialogResult.Cancel}
                oOk.SetBounds(250, 10 + aCaptions.Length * 28, 75, 23)
                oCancel.SetBounds(330, 10 + aCaptions.Length * 28, 75, 23)
                oForm.Controls.Add(oOk)
                oForm.Controls.Add(oCancel)
                oForm.AcceptButton = oOk
                oForm.CancelButton = oCancel
                If oForm.ShowDialog() <> DialogResult.OK Then Return Nothing
                Return aBoxes.Select(Function(b) MIVOTOR.Class1.Alltrim(b.Text)).ToArray
            End Using
        End Function

        ''' <summary>Adds an account (FASMAST) named cName in program group cGroup, after the user confirms.</summary>
        Public Shared Sub ShowAccMst(ByVal cName As String, Optional ByVal cGroup As String = "")
            Dim aValues As String() = AskValues("Account Master", New String() {"Account Name", "Group"}, New String() {MIVOTOR.Class1.Alltrim(cName), MIVOTOR.Class1.Alltrim(cGroup)})
            If aValues Is Nothing OrElse aValues(0) = "" Then Exit Sub
            MIVOTOR.Class1.ExecuteParams(MIVOTOR.Class1.odDatabase, " Insert Into FASMAST ( Account_Id, Name, Program_Grp ) Values ( @p0, @p1, @p2 ) ",
                                         MIVOTOR.Class1.GetnewId(), aValues(0), aValues(1))
        End Sub

        ''' <summary>Adds an account group (AccGrpMst) named cName, after the user confirms.</summary>
        Public Shared Sub ShowAccGrpmst(ByVal cName As String)
            Dim aValues As String() = AskValues("Account Group Master", New String() {"Group Name"}, New String() {MIVOTOR.Class1.Alltrim(cName)})
            If aValues Is Nothing OrElse aValues(0) = "" Then Exit Sub
            MIVOTOR.Class1.ExecuteParams(MIVOTOR.Class1.odDatabase, " Insert Into AccGrpMst ( AccgrpId, GrpName ) Values ( @p0, @p1 ) ",
                                         MIVOTOR.Class1.GetnewId(), aValues(0))
        End Sub
    End Class

End Namespace

''' <summary>
''' Posts one journal line (JOURNAL) for an entry: the values are set first, then AddToJournal
''' stores them with the module code cCode and the entry id nPoint, by which DelJournalPoint
''' removes them again.
''' </summary>
Public Class AccJournal
    Public nBillNo As Integer
    Public cBillChr As String = ""
    Public dDate As Date
    Public nDocNo As Integer
    Public cDocChr As String = ""
    Public nDrAc As Integer
    Public nCrAc As Integer
    Public nAmount As Double
    Public cCode As String = ""
    Public nPoint As Integer

    Public Sub AddToJournal()
        Class1.ExecuteParams(Class1.odDatabase, " Insert Into JOURNAL ( Voucher, VoucherChr, Date, DRAC, CRAC, Amount, Code, Point, DocNo, DocChr ) Values ( @p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9 ) ",
                             nBillNo, cBillChr, If(dDate = Date.MinValue, CObj(DBNull.Value), dDate), nDrAc, nCrAc, nAmount, cCode, nPoint, nDocNo, cDocChr)
    End Sub

    Public Sub DelJournalPoint(ByVal cModCode As String, ByVal nEntryPoint As Integer)
        Class1.ExecuteParams(Class1.odDatabase, " Delete From JOURNAL Where Code = @p0 And Point = @p1 ", cModCode, nEntryPoint)
    End Sub
End Class
