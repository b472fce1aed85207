' A pick-list form that fills a ListView from the caller's sqlCursor when it loads and then runs a
' type-ahead search. Typed keys build a search string in Label1, which LVFind matches against the
' list. Enter or Escape disposes the form, and Escape also sets nRetValue to zero.
Imports System.Windows.Forms

Imports System.Data.SqlClient

Imports System.Collections.ArrayList
Public Class FrmSearchGrid
  ''' <summary>
  ''' Load reads this cursor, so the caller must assign it before showing the form.
  ''' </summary>
  Public oCursor As sqlCursor
  Public oCursor1 As sqlCursor
  Public cFields As String
  Public lListView As Boolean = False
  Public nColIndex As Integer
  Public nRetValue As Integer
  Public nPrevRec As Integer
  Public nOrder As Integer
  Public nOrgOrder As Integer
  Public xWidth As Integer
  Public xHeight As Integer
  Public cDefValue As String
  Public xHidecol As New ArrayList
  Public xCaption As String

  Public aCol As New ArrayList()
  Private Sub FrmSearchGrid_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    LoadDetail()
  End Sub
  Public Sub LoadDetail()
    Dim oObj As New SqlDataAdapter
    Dim oCol As New DataColumn
    Dim Lob As New ListViewData

    ListView1.Clear()
    ListView1.View = View.Details
    Lob.FillListView(ListView1, oCursor)
    ListView1.HoverSelection = True
    ListView1.Focus()
    If Not Class1.Empty(cDefValue, "C") Then
    End If
  End Sub

  Private Sub ListView1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ListView1.KeyPress
    Dim lButtons As Boolean = False
    If Asc(e.KeyChar) = 13 Then
      e.Handled = False
      Me.Dispose()
      Exit Sub
    End If
    If Asc(e.KeyChar) = 27 Then
      nRetValue = 0
      Me.Dispose()
      Exit Sub
    End If
    ' Backspace drops the last search character. The characters '-', '[' and ']' are refused with
    ' a message, and any other key is uppercased and appended.
    If Asc(e.KeyChar) = 8 Then
      If Len(Label1.Text) > 0 Then
        Label1.Text = UCase(Microsoft.VisualBasic.Left(Label1.Text, Len(Label1.Text) - 1))
      End If
    Else
      If e.KeyChar = "-" Or e.KeyChar = "[" Or e.KeyChar = "]" Then
        Class1.MsgBox("'" & e.KeyChar & "' Is Reserved Keyword Do Not Use It", MessageBoxButtons.OK, "GARRETRA", MessageBoxIcon.Asterisk)
      Else
        Label1.Text = UCase(LTrim(Label1.Text))
        Label1.Text += UCase(e.KeyChar)
      End If
    End If
    Dim oFind As MIVOTOR.LVFind.LVFindItem
    oFind = New LVFind.LVFindItem
    ' The search runs again after every key, including backspace, and passes nOrder through.
    oFind.LVFnd(ListView1, Label1.Text, nOrder, 8)
  End Sub
End Class
