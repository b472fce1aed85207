' Code for the company master form: it deletes a company's agent receipt/payment slips and its
' journals, and it handles keyboard movement between the form's fields. Both delete functions use
' the form's shared COMPANY_ID and conn. They select the company's header IDs, then delete each
' header and its detail rows through Services.ExecuteQuery, sending one COMMIT or ROLLBACK per
' record. The Functions module holds PAN and TAN format checks and a key-to-Tab helper. The
' ItemData classes pair a display name with integer keys, and their ToString returns the name.
Imports MySql.Data.MySqlClient
Imports RaldaDor.Services
Imports GARRETRA.Common
Imports GARRETRA.Common.CommonFunctions
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolTip
Imports GARRETRA.License.LicenseManager

Partial Public Class compmstform

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Deletes every agent receipt/payment slip of COMPANY_ID one at a time, header row first and
    ''' then its detail rows by SlipID. It returns True when the company has no slips or when at
    ''' least one slip had both deletes succeed and no detail delete failed. A failed detail delete
    ''' rolls back that slip's header delete, stops the loop and returns False.
    ''' </summary>
    Private Function DeleteAGReceiptPayData() As Boolean
        ' The result starts False and becomes True only when a slip completes or the select finds
        ' no slips. If slips exist but every header delete fails, the function returns False.
        DeleteAGReceiptPayData = False
        Dim strstr As String = ""
        Dim tablerec As New DataTable

        Try
            ' Each TrnasID selected here is used both as the header key and as the SlipID of the
            ' detail rows in recdtrn_trans_ag.
            strstr = "select TrnasID from recdtrn_ag where (CompanyID=" & COMPANY_ID & ");"
            tablerec = Services.ExecuteQuery(strstr, conn).Tables(0)
            If tablerec.Rows.Count > 0 Then
                For Each rRow As DataRow In tablerec.Rows
                    strstr = "delete from recdtrn_ag where (TrnasID=" & rRow.Item("TrnasID") & ");"
                    ' If a header delete reports failure, that slip's detail rows are not touched,
                    ' no COMMIT or ROLLBACK is sent, and the loop goes on to the next slip without
                    ' changing the result.
                    If Services.ExecuteQuery(strstr, True, conn) Then
                        strstr = "delete from recdtrn_trans_ag where (SlipID=" & rRow.Item("TrnasID") & ");"
                        If Services.ExecuteQuery(strstr, True, conn) Then
                            ' Committing per slip keeps earlier slips deleted after a later
                            ' failure. Example: slips 1 and 2 complete and slip 3's detail delete
                            ' fails. Slips 1 and 2 stay committed, the ROLLBACK applies only to
                            ' work after the last COMMIT, and the function returns False.
                            Services.ExecuteQuery("COMMIT;", True, conn)
                            DeleteAGReceiptPayData = True
                        Else
                            Services.ExecuteQuery("ROLLBACK;", True, conn)
                            DeleteAGReceiptPayData = False
                            ' Slips after the failing one are left undeleted.
                            Exit For
                        End If
                    End If
                Next
            Else
                ' A company with no slips has nothing to remove, so this counts as success.
                DeleteAGReceiptPayData = True
            End If

        Catch ex As Exception
            DeleteAGReceiptPayData = False
            ' Exceptions receives the message and this function's name, and the result is False
            ' even if some slips were already committed.
            Exceptions(ex.Message, "DeleteAGReceiptPayData")
        Finally
            ' This runs on both the success path and the error path.
            tablerec.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Same pattern as DeleteAGReceiptPayData for journals: the journaltrn header row is deleted
    ''' first, then its journaltrn_trans rows by MasterTransID, with one COMMIT per journal. It
    ''' returns True if there are no journals or if any journal completed and no detail delete
    ''' failed. A failed detail delete rolls back that journal's header delete and returns False.
    ''' </summary>
    Private Function DeleteJournalData() As Boolean
        ' The result is set the same way as in DeleteAGReceiptPayData: it is False unless a
        ' journal completes or the company has no journals.
        DeleteJournalData = False

        Dim strstr As String = ""
        Dim tablerec As New DataTable

        Try

            strstr = "select TrnasID from journaltrn where (CompanyID=" & COMPANY_ID & ");"
            tablerec = Services.ExecuteQuery(strstr, conn).Tables(0)
            If tablerec.Rows.Count > 0 Then
                For Each rRow As DataRow In tablerec.Rows
                    strstr = "delete from journaltrn where (TrnasID=" & rRow.Item("TrnasID") & ");"
                    If Services.ExecuteQuery(strstr, True, conn) Then
                        ' Detail rows here are keyed by MasterTransID rather than SlipID.
                        strstr = "delete from journaltrn_trans where (MasterTransID=" & rRow.Item("TrnasID") & ");"
                        If Services.ExecuteQuery(strstr, True, conn) Then
                            ' Example: journal 1 completes and journal 2's header delete fails.
                            ' Journal 2 is skipped without a ROLLBACK, and the result stays True
                            ' from journal 1.
                            Services.ExecuteQuery("COMMIT;", True, conn)
                            DeleteJournalData = True
                        Else
                            Services.ExecuteQuery("ROLLBACK;", True, conn)
                            DeleteJournalData = False
                            Exit For
                        End If
                    End If
                Next
            Else
                DeleteJournalData = True
            End If

        Catch ex As Exception
            DeleteJournalData = False
            Exceptions(ex.Message, "DeleteJournalData")
        Finally
            tablerec.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Both date boxes share this handler. Sending HOME puts the caret at the start, so typing
    ''' begins at the first character.
    ''' </summary>
    Private Sub txt_frm_dt_Enter(sender As Object, e As System.EventArgs) Handles txt_frm_dt.Enter, txt_to_dt.Enter
        SendKeys.Send("{HOME}")
    End Sub

    Private Sub txtCoGroup_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtCoGroup.KeyPress, cmbMsmeType.KeyPress, txtMsmeNo.KeyPress, txtMsmeDate.KeyPress, TXT_CIN.KeyPress, TXT_SMS_KEY.KeyPress, TXT_SMS_USR.KeyPress, TXT_SMS_SNR_ID.KeyPress, TXT_BAK_01.KeyPress, TXT_BAK_02.KeyPress
        ' Character code 13 is Enter. Sending Tab moves focus to the next control in tab order, so
        ' Enter advances through these fields.
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtCoName_Leave(sender As Object, e As System.EventArgs) Handles txtCoName.Leave
        ' The group is copied from the name only while the group is blank, so a group the user has
        ' already typed is kept.
        If txtCoGroup.Text.Trim.Length = 0 Then
            txtCoGroup.Text = txtCoName.Text
        End If
    End Sub

    ''' <summary>
    ''' The check boxes get the same Enter-to-Tab behaviour as the text fields.
    ''' </summary>
    Private Sub CHK_STAX_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles CHK_STAX.KeyPress, CHK_ASK_ADAT.KeyPress, CHK_AUTO_PRETRN.KeyPress
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' This is the same Enter-to-Tab handling for the PIN code box, wired as its own handler.
    ''' </summary>
    Private Sub TXT_PINCD_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_PINCD.KeyPress
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

End Class

Module Functions

    ''' <summary>
    ''' Returns True for the listed placeholder words or for a 10-character string with letters at
    ''' positions 1–5 and 10 and digits at positions 6–9.
    ''' </summary>
    Public Function CheckPAN(ByVal str As String) As Boolean
        Dim Count As Integer
        CheckPAN = True
        ' These exact words skip the format check and are accepted as they stand.
        If str = "PANNOTAVBL" Then
            Exit Function
        ElseIf str = "PANAPPLIED" Then
            Exit Function
        ElseIf str = "PANINVALID" Then
            Exit Function
        ElseIf str = "NOTAPPLIED" Then
            Exit Function
        ElseIf str = "APPLIEDFOR" Then
            Exit Function
        ElseIf str = "PANINVALID" Then
            Exit Function
        End If

        ' Any other value must be exactly 10 characters long, so an empty string fails here.
        If Len(str) <> 10 Then
            CheckPAN = False
            Exit Function
        End If
        ' Example: "ABCDE1234F" passes. "ABCDE12345" fails at position 10, and "abcde1234f" fails
        ' at position 1, because letters must fall in codes 65–90 (A–Z) and digits in 48–57 (0–9).
        For Count = 1 To 10
            If Count < 6 Or Count = 10 Then
                If Asc(Mid(str, Count, 1)) > 90 Or Asc(Mid(str, Count, 1)) < 65 Then
                    CheckPAN = False
                    Exit For
                End If
            Else
                If Asc(Mid(str, Count, 1)) > 57 Or Asc(Mid(str, Count, 1)) < 48 Then
                    CheckPAN = False
                    Exit For
                End If
            End If

        Next Count

    End Function

    ''' <summary>
    ''' Returns True for the listed placeholder words or for a 10-character string with letters at
    ''' positions 1–4 and 10 and digits at positions 5–9.
    ''' </summary>
    Public Function CheckTAN(ByVal str As String) As Boolean
        Dim Count As Integer
        CheckTAN = True
        If str = "TANNOTAVBL" Then
            Exit Function
        ElseIf str = "TANAPPLIED" Then
            Exit Function
        ElseIf str = "TANINVALID" Then
            Exit Function
        ElseIf str = "APPLIEDFOR" Then
            Exit Function
        ElseIf str = "NOTAPPLIED" Then
            Exit Function
        End If

        If Len(str) <> 10 Then
            CheckTAN = False
            Exit Function
        End If
        For Count = 1 To 10
            ' Example: "ABCD12345E" passes, while "ABCDE1234F" fails at position 5, which must be
            ' a digit.
            If Count < 5 Or Count = 10 Then
                If Asc(Mid(str, Count, 1)) > 90 Or Asc(Mid(str, Count, 1)) < 65 Then
                    CheckTAN = False
                    Exit For
                End If
            Else
                If Asc(Mid(str, Count, 1)) > 57 Or Asc(Mid(str, Count, 1)) < 48 Then
                    CheckTAN = False
                    Exit For
                End If
            End If
        Next Count
    End Function

    ''' <summary>
    ''' Return and Down move focus forward with Tab, and Up moves it back with Shift+Tab. Other keys
    ''' do nothing.
    ''' </summary>
    Sub KeyPressing(ByVal PressedKey As System.Windows.Forms.Keys)
        Try
            Select Case PressedKey
                Case Keys.Return, Keys.Down
                    SendKeys.Send("{TAB}")
                Case Keys.Up
                    SendKeys.Send("+{TAB}")
            End Select
        Catch ex As Exception
        End Try
    End Sub


End Module

''' <summary>
''' Holds a name, an integer ID and an optional description. ToString returns the name, so list
''' controls that show items through ToString display it.
''' </summary>
Public Class ItemData1

    Private sName As String = ""
    Private iID As Integer = 0
    Private iDesc As String = ""

    Sub New()
    End Sub

    Sub New(ByVal Name As String, ByVal ID As Integer, Optional ByVal Description As String = "")
        sName = Name
        iID = ID
        iDesc = Description
    End Sub

    Public Property Name() As String
        Get
            Return sName
        End Get
        Set(ByVal value As String)
            sName = value
        End Set
    End Property

    Public Property ItemDataID() As Integer
        Get
            Return iID
        End Get
        Set(ByVal value As Integer)
            iID = value
        End Set
    End Property

    Public Property ItemDataDesc() As String
        Get
            Return iDesc
        End Get
        Set(ByVal value As String)
            iDesc = value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Return sName
    End Function

End Class

''' <summary>
''' Pairs a name with one integer. ToString returns the name.
''' </summary>
Public Class ItemData2

    Private s2Name As String = ""
    Private i2ID As Integer = 0

    Sub New()
    End Sub

    Sub New(ByVal Name As String, ByVal ID As Integer)
        s2Name = Name
        i2ID = ID
    End Sub

    Public Property Name() As String
        Get
            Return s2Name
        End Get
        Set(ByVal value As String)
            s2Name = value
        End Set
    End Property

    ''' <summary>
    ''' a gets and sets the integer that the constructor receives as ID.
    ''' </summary>
    Public Property a() As Integer
        Get
            Return i2ID
        End Get
        Set(ByVal value As Integer)
            i2ID = value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Return s2Name
    End Function

End Class

''' <summary>
''' Pairs a name with one integer. ToString returns the name.
''' </summary>
Public Class ItemData3

    Private s3Name As String = ""
    Private i3ID As Integer = 0

    Sub New()
    End Sub

    Sub New(ByVal Name As String, ByVal ID As Integer)
        s3Name = Name
        i3ID = ID
    End Sub

    Public Property Name() As String
        Get
            Return s3Name
        End Get
        Set(ByVal value As String)
            s3Name = value
        End Set
    End Property

    ''' <summary>
    ''' Ky gets and sets the integer that the constructor receives as ID.
    ''' </summary>
    Public Property Ky() As Integer
        Get
            Return i3ID
        End Get
        Set(ByVal value As Integer)
            i3ID = value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Return s3Name
    End Function

End Class

''' <summary>
''' Holds a name, an ID and two extra integers, all set together by the four-argument constructor.
''' ToString returns the name.
''' </summary>
Public Class ItemData4
    Private sName As String = ""
    Private iID As Integer = 0
    Private ExtraItem1 As Integer = 0
    Private ExtraItem2 As Integer = 0

    Sub New()
    End Sub


    Sub New(ByVal Name As String, ByVal ID As Integer, ByVal ExtraItm1 As Integer, ByVal ExtraItm2 As Integer)
        sName = Name
        iID = ID
        ExtraItem1 = ExtraItm1
        ExtraItem2 = ExtraItm2
    End Sub

    Public Property Name() As String
        Get
            Return sName
        End Get
        Set(ByVal value As String)
            sName = value
        End Set
    End Property

    Public Property ItemDataID() As Integer
        Get
            Return iID
        End Get
        Set(ByVal value As Integer)
            iID = value
        End Set
    End Property

    Public Property ItemDataExtra1() As Integer
        Get
            Return ExtraItem1
        End Get
        Set(ByVal value As Integer)
            ExtraItem1 = value
        End Set
    End Property

    Public Property ItemDataExtra2() As Integer
        Get
            Return ExtraItem2
        End Get
        Set(ByVal value As Integer)
            ExtraItem2 = value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Return sName
    End Function

End Class
