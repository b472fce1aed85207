' Runs a data-entry window for a daily post register. Each grid row records a courier dispatch
' (courier name and number) against a customer account, with cheque, bank, supplier and remark
' details. The rows for the chosen entry date are loaded from and saved back to the postreg table
' over one MySQL connection opened in the constructor. A configuration setting picks one of two
' modes: with tag selection on, the user types an account number in the TAG column, the customer
' is filled from accountmaster, and only the tag and courier cells stay editable; with it off,
' customer and supplier are picked through a lister window and the columns are keyed in turn.
' xShow must run after construction to lay out both grids, fill the courier and bank drop-downs
' and add the first row. A second grid keeps a running count of rows per courier, kept in step
' through the courier key stored in each entry row's UserData.
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Common.Enumerations
Imports GARRETRA.Listers
Imports MySql.Data.MySqlClient

Public Class xtraPostRegister
  ''' <summary>
  ''' Query helper bound to the database name given to the constructor; every read and write goes
  ''' through it on _CONN, and LoadPostata treats it being Nothing as a sign that CloseMe has
  ''' already run.
  ''' </summary>
  Private _Services As RaldaDor.Services.Fetch
  ''' <summary>
  ''' Reads the tag-selection setting; SetCtrls, BeforeEdit and SaveData each ask it again rather
  ''' than keeping a cached value.
  ''' </summary>
  Private _Config As Core.ConfigReader
  ''' <summary>
  ''' Single connection opened in the constructor and shared by every query, the config reads and
  ''' the lister windows. SaveData opens its transaction with plain SQL on it, so every statement
  ''' sent on this connection until the commit or rollback is part of that transaction.
  ''' </summary>
  Private _CONN As MySql.Data.MySqlClient.MySqlConnection

  ''' <summary>
  ''' Grid column index for each logical field of FLX_ENTRY. All members stay zero until SetCtrls
  ''' assigns them, and the highest, remark = 21, must stay below FLX_ENTRY's Cols.Count of 22.
  ''' </summary>
  Private Structure flxCol
    Public srno As Integer
    Public tags As Integer
    Public courierno As Integer
    Public courier As Integer
    Public cust As Integer
    Public custid As Integer
    Public custcity As Integer
    Public chqamt As Integer
    Public chqno As Integer
    Public chqdt As Integer
    Public bank As Integer

    Public supplier As Integer
    Public supplierid As Integer

    Public bno As Integer
    Public vhno As Integer
    Public vhdt As Integer

    Public paysupname As Integer
    Public paybno As Integer
    Public payrem As Integer
    Public paybookno As Integer
    Public payvhid As Integer
    Public remark As Integer
  End Structure
  Private _flxCol As flxCol

  ''' <summary>
  ''' Column indices for the per-courier summary grid FLX_SUMM, assigned 0 to 2 in SetCtrls.
  ''' </summary>
  Private Structure flxColSumm
    Public srno As Integer
    Public courier As Integer
    Public count As Integer
  End Structure
  Private _flxColSumm As flxColSumm

  ''' <summary>
  ''' Opens the connection at once; if opening fails, the error is shown and CloseMe disposes the
  ''' form before the constructor returns.
  ''' </summary>
  Public Sub New(ByVal databasename As String)
    ' This call is required by the Windows Form Designer.
    InitializeComponent()

    _Config = New Core.ConfigReader
    ' Add any initialization after the InitializeComponent() call.
    _Services = New RaldaDor.Services.Fetch(databasename)
    ' The connection string comes from the Fetch service built for databasename on the line above,
    ' so these two lines must stay in this order.
    _CONN = New MySql.Data.MySqlClient.MySqlConnection(_Services.GetConnectionString)
    Try
      _CONN.Open()

    Catch ex As Exception
      DevExpress.XtraEditors.XtraMessageBox.Show("[Connection Open]" & vbCrLf & ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
      CloseMe()
    End Try
  End Sub

  ''' <summary>
  ''' Binds the form to the MDI parent, and shows it only if SetCtrls lays out the grids without
  ''' error; otherwise the form is disposed without being shown.
  ''' </summary>
  Public Sub xShow(ByVal parant As System.Windows.Forms.Form)
    Me.MdiParent = parant
    Me.Text = "Post Register [Agency]"

    If SetCtrls() Then
      Me.Show()
      ' Runs after Show so that FLX_ENTRY.Width holds its displayed size when the supplier column
      ' is stretched to fill the rest.
      SetColumnWidth()


      ' Adds the first blank entry row, then gives focus to the date box so the user picks the day
      ' first; leaving that box loads the day's saved rows.
      InsertNewRow()
      TXT_DT.Select() : TXT_DT.Focus()
    Else
      CloseMe()
    End If
  End Sub

  ''' <summary>
  ''' Releases the form: clears the helper references, disposes the form and closes the connection.
  ''' It is reached from a failed open in the constructor, from a failed setup in xShow and from
  ''' FormClosing; the Finally closes the connection even if disposal throws.
  ''' </summary>
  Private Sub CloseMe()
    Try
      _Config = Nothing
      _Services = Nothing

      Dispose(True)
      GC.SuppressFinalize(Me)
    Catch ex As Exception
    Finally
      ' State is a ConnectionState flag value and Closed is 0, so any non-zero state, such as Open
      ' (1), reads as True and triggers Close.
      If Not IsNothing(_CONN) Then If _CONN.State Then _CONN.Close()
    End Try
  End Sub

  Private Sub xtraLRRegister_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    CloseMe()
  End Sub

  ''' <summary>
  ''' F9 closes, Ctrl+S saves and Ctrl+Delete deletes the whole day; each fires only with exactly
  ''' that modifier combination held.
  ''' </summary>
  Private Sub xtraLRRegister_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F9 Then BTN_CLOSE.PerformClick()
    If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.S Then BTN_SAVE.PerformClick()
    If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Delete Then BTN_DELETE_ALL.PerformClick()
  End Sub

  ''' <summary>
  ''' Lays out both grids, fills the courier and bank drop-downs and applies the shared grid
  ''' styling. Returns True only when all of it completes; xShow closes the form otherwise.
  ''' </summary>
  Private Function SetCtrls() As Boolean
    SetCtrls = False
    Try
      ' Seeds the cheque-date editor with today in dd/MM/yyyy, the same format the grid's
      ' cheque-date cells use.
      TXT_CHQ_DT.Text = Now.Date.ToString("dd/MM/yyyy")

      ' Delete All stays off until TXT_DT_Leave finds saved rows for the chosen date.
      BTN_DELETE_ALL.Enabled = False

      TXT_DT.Value = Now.ToShortDateString

      With _flxColSumm
        .srno = 0
        .courier = 1
        .count = 2
      End With

      ' The summary is read-only for the user; its data rows are only added and removed by
      ' AddCourierCount and RemoveCourierCount.
      With FLX_SUMM
        .AllowEditing = False
        .Rows.Count = 1
        .Rows.Fixed = 1
        .Cols.Count = 3
        .Cols.Fixed = 1
        .Cols(_flxColSumm.srno).Caption = "SrNo"
        .Cols(_flxColSumm.courier).Caption = "Courier"
        .Cols(_flxColSumm.count).Caption = "Count"

        .Cols(_flxColSumm.courier).StyleNew.TextAlign = TextAlignEnum.LeftCenter
        .Cols(_flxCol.srno).Width = 40
        .Cols(_flxColSumm.courier).Width = 278
        .Cols(_flxColSumm.count).Width = 90
      End With

      ' These indices fix the entry grid's column order. They are assigned before FLX_ENTRY is
      ' configured because every Cols(...) call below depends on them.
      With _flxCol
        .srno = 0
        .tags = 1
        .courierno = 2
        .courier = 3
        .cust = 4
        .custid = 5
        .custcity = 6

        .chqamt = 7
        .chqno = 8
        .chqdt = 9
        .bank = 10

        .supplier = 11
        .supplierid = 12

        .bno = 13
        .paybookno = 14
        .vhno = 15
        .vhdt = 16
        .paysupname = 17
        .paybno = 18
        .payrem = 19
        .payvhid = 20

        .remark = 21
      End With
      ' One fixed header row and one fixed SrNo column, so data rows start at index 1; that is why
      ' loops over entries run from 1 to Rows.Count - 1.
      With FLX_ENTRY
        .Rows.Count = 1
        .Rows.Fixed = 1
        .Cols.Count = 22
        .Cols.Fixed = 1
        .Cols(_flxCol.srno).Caption = "SRNO"

        .Cols(_flxCol.tags).Caption = "TAG"
        .Cols(_flxCol.tags).StyleNew.TextAlign = TextAlignEnum.LeftCenter

        .Cols(_flxCol.courierno).Caption = "COURIER NO."
        .Cols(_flxCol.courierno).StyleNew.TextAlign = TextAlignEnum.LeftCenter

        .Cols(_flxCol.courier).Caption = "COURIER"

        .Cols(_flxCol.cust).Caption = "CUSTOMER"
        .Cols(_flxCol.custid).Caption = "custid"
        .Cols(_flxCol.custcity).Caption = "CITY"

        .Cols(_flxCol.chqamt).Caption = "CHQ. AMT."
        .Cols(_flxCol.chqno).Caption = "CHQ. NO."
        .Cols(_flxCol.chqdt).Caption = "CHQ. DT."
        .Cols(_flxCol.bank).Caption = "BANK"

        .Cols(_flxCol.supplier).Caption = "SUPPLIER"
        .Cols(_flxCol.supplierid).Caption = "suppid"

        .Cols(_flxCol.bno).Caption = "BIL NO."
        .Cols(_flxCol.vhno).Caption = "VH.NO."
        .Cols(_flxCol.vhdt).Caption = "VH. DT."
        .Cols(_flxCol.paysupname).Caption = "PAYMENT PAID TO"
        .Cols(_flxCol.paybno).Caption = "BIL NO."
        .Cols(_flxCol.payrem).Caption = "REMARK"
        .Cols(_flxCol.paybookno).Caption = "PAY.BOOK.PG NO."
        .Cols(_flxCol.payvhid).Caption = "PAY_ID"

        .Cols(_flxCol.remark).Caption = "REMARKS"

        .Cols(_flxCol.srno).Width = 50
        .Cols(_flxCol.tags).Width = 100
        .Cols(_flxCol.courierno).Width = 100
        .Cols(_flxCol.courier).Width = 110

        .Cols(_flxCol.cust).Width = 150
        ' The id columns hold the accountmaster TrnasID of the chosen customer or supplier; they
        ' stay hidden but drive validation, editing and saving.
        .Cols(_flxCol.custid).Visible = False
        .Cols(_flxCol.custcity).Width = 100

        .Cols(_flxCol.chqamt).Width = 100
        .Cols(_flxCol.chqno).Width = 100
        .Cols(_flxCol.chqdt).Width = 90
        .Cols(_flxCol.bank).Width = 100

        .Cols(_flxCol.supplier).Width = 150
        .Cols(_flxCol.supplierid).Visible = False

        .Cols(_flxCol.bno).Width = 80
        .Cols(_flxCol.vhno).Width = 90
        .Cols(_flxCol.vhdt).Width = 90
        .Cols(_flxCol.paysupname).Width = 200
        .Cols(_flxCol.paybno).Width = 90
        .Cols(_flxCol.payrem).Width = 110
        .Cols(_flxCol.paybookno).Width = 150
        .Cols(_flxCol.payvhid).Width = 50

        .Cols(_flxCol.remark).Width = 200

        ' The payment detail columns stay hidden while PAY_ID stays visible, and SetColumnWidth
        ' counts only visible columns.
        .Cols(_flxCol.vhno).Visible = False
        .Cols(_flxCol.vhdt).Visible = False
        .Cols(_flxCol.paybno).Visible = False
        .Cols(_flxCol.paysupname).Visible = False
        .Cols(_flxCol.payrem).Visible = False
        .Cols(_flxCol.paybookno).Visible = False
        .Cols(_flxCol.payvhid).Visible = True

        ' Typed as Double with two decimals, so the amount column both shows and sorts as a
        ' number.
        .Cols(_flxCol.chqamt).DataType = GetType(Double)
        .Cols(_flxCol.chqamt).Format = "0.00"

        .Cols(_flxCol.payvhid).DataType = GetType(Integer)
        .Cols(_flxCol.payvhid).Format = "0"

        ' Cheque dates are edited through the TXT_CHQ_DT control instead of the grid's own text
        ' editor.
        .Cols(_flxCol.chqdt).Editor = TXT_CHQ_DT
        ' The TAG column is shown only when CHECK_TAG_SELECTION_POSTTAB reads 1 (0 is the default
        ' given). Much of the form later branches on this column's visibility, while BeforeEdit
        ' and SaveData re-read the setting itself.
        .Cols(_flxCol.tags).Visible = If(_Config.GetTagValue(ConfigTags.CHECK_TAG_SELECTION_POSTTAB, _CONN, 0) = 1, True, False)

      End With
      ' The drop-downs are filled only now, after the courier and bank columns exist with their
      ' final indices.
      LoadExistedCouriers()
      LoadExistedBanks()

      _Services.SetFlexGridAppearance(Me, Nothing, 0, TextAlignEnum.CenterCenter, False)

      SetCtrls = True
    Catch ex As Exception
      SetCtrls = False
      DevExpress.XtraEditors.XtraMessageBox.Show("[SetCtrls]" & vbCrLf & ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
    End Try
  End Function

  ''' <summary>
  ''' Gives the supplier column whatever width is left after every other visible column, minus a
  ''' 20-pixel margin.
  ''' </summary>
  Private Sub SetColumnWidth()
    Dim iWidth As Integer = 0
    Try
      With FLX_ENTRY
        For i As Integer = 0 To .Cols.Count - 1
          If .Cols(i).Visible = True Then
            If i <> _flxCol.supplier Then iWidth = iWidth + .Cols(i).Width
          End If
        Next

        ' With the tag column hidden, the other visible columns sum to 1230, so a 1400-wide grid
        ' gives the supplier column 1400 - 1230 - 20 = 150; a narrower grid shrinks it below that.
        .Cols(_flxCol.supplier).Width = .Width - iWidth - 20
      End With
    Catch ex As Exception
      DevExpress.XtraEditors.XtraMessageBox.Show("[SetColumnWidth]" & vbCrLf & ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
    End Try
  End Sub

  Private Sub BTN_CLOSE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_CLOSE.Click
    Me.Close()
  End Sub

#Region "Form Related Functions"

  ''' <summary>
  ''' Adds an entry row. The first data row gets today's cheque date and a zero amount. A later row
  ''' is added only when ValidateEntry accepts the current row, and it inherits cheque date, bank,
  ''' bill number, customer and supplier from the row above, so repeated entries for one party need
  ''' only courier details.
  ''' </summary>
  Private Sub InsertNewRow()
    Try
      With FLX_ENTRY
        ' Only the header row exists, so there is nothing to validate or copy from.
        If .Rows.Count <= 1 Then
          .Row = .Rows.Add.Index
          ' The cursor starts on TAG in tag mode and otherwise on COURIER NO., which in manual
          ' mode is the only column BeforeEdit opens on a blank row.
          If .Cols(_flxCol.tags).Visible = True Then .Col = _flxCol.tags Else .Col = _flxCol.courierno

          .Item(.Row, _flxCol.chqdt) = Now.Date.ToString("dd/MM/yyyy")
          .Item(.Row, _flxCol.chqamt) = "0.00"
          SetGrdSrNo()

          .Select() : .Focus()
        Else
          ' A rejected row leaves the grid unchanged; ValidateEntry has already moved the cursor
          ' to the offending cell.
          If ValidateEntry(.Row) = True Then
            .Row = .Rows.Add.Index: If .Cols(_flxCol.tags).Visible = True Then .Col = _flxCol.tags Else .Col = _flxCol.courierno
            ' After the add, .Row points at the new last row, so .Row - 1 is the row that was last
            ' before the add, which need not be the row just validated.
            .Item(.Row, _flxCol.chqdt) = .Item(.Row - 1, _flxCol.chqdt)
            ' Keeps the cheque-date editor in step with the copied value, so opening it on the new
            ' row shows the same date.
            TXT_CHQ_DT.Text = .Item(.Row - 1, _flxCol.chqdt)
            .Item(.Row, _flxCol.chqamt) = "0.00"

            .Item(.Row, _flxCol.bank) = .Item(.Row - 1, _flxCol.bank)
            .Item(.Row, _flxCol.bno) = .Item(.Row - 1, _flxCol.bno)

            .Item(.Row, _flxCol.cust) = .Item(.Row - 1, _flxCol.cust)
            .Item(.Row, _flxCol.custid) = .Item(.Row - 1, _flxCol.custid)
            .Item(.Row, _flxCol.custcity) = .Item(.Row - 1, _flxCol.custcity)

            .Item(.Row, _flxCol.supplier) = .Item(.Row - 1, _flxCol.supplier)
            .Item(.Row, _flxCol.supplierid) = .Item(.Row - 1, _flxCol.supplierid)

            SetGrdSrNo()

            .Select() : .Focus()
          End If
        End If
      End With
    Catch ex As Exception
      DevExpress.XtraEditors.XtraMessageBox.Show("[InsertNewRow]" & vbCrLf & ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
    End Try
  End Sub

  ''' <summary>
  ''' Checks a row's fields in a fixed order, and the first condition that holds decides the result:
  ''' a failing check shows a message, moves the cursor to the offending cell and returns False.
  ''' With the TAG column visible, a zero supplier id, an unreadable cheque date or a non-positive
  ''' amount passes the row instead, and an unreadable date is replaced by today. Row 0 or less, the
  ''' header, always passes.
  ''' </summary>
  Public Function ValidateEntry(ByVal iRow As Integer) As Boolean
    ValidateEntry = False
    Try
      If iRow > 0 Then
        With FLX_ENTRY
          ' Val reads the leading number of the text, so a tag of "12A" counts as 12 and a blank
          ' or non-numeric tag as 0.
          If Val(.GetDataDisplay(iRow, _flxCol.tags)) = 0 Then
            If .Cols(_flxCol.tags).Visible = True Then
              DevExpress.XtraEditors.XtraMessageBox.Show("Tag not valid", My.Application.Info.Title & " - Validate", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
              .Row = iRow : .Col = _flxCol.tags

              .Focus()
            Else
              ValidateEntry = True
            End If
          ElseIf Val(.GetDataDisplay(iRow, _flxCol.custid)) = 0 Then
            DevExpress.XtraEditors.XtraMessageBox.Show("Customer not valid", My.Application.Info.Title & " - Validate", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
            .Row = iRow : .Col = _flxCol.cust
            .Focus()
          ElseIf Val(.GetDataDisplay(iRow, _flxCol.supplierid)) = 0 Then
            If .Cols(_flxCol.tags).Visible = False Then
              DevExpress.XtraEditors.XtraMessageBox.Show("Supplier not valid", My.Application.Info.Title & " - Validate", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
              .Row = iRow : .Col = _flxCol.supplier
              .Focus()
            Else
              ValidateEntry = True
            End If
          ElseIf Not IsDate(.GetDataDisplay(iRow, _flxCol.chqdt)) Then
            If .Cols(_flxCol.tags).Visible = False Then
              DevExpress.XtraEditors.XtraMessageBox.Show("Cheque date not valid", My.Application.Info.Title & " - Validate", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
              .Row = iRow : .Col = _flxCol.chqdt
              .Item(.Row, _flxCol.chqdt) = Now.Date.ToString("dd/MM/yyyy")
              .Focus()
            Else
              .Item(.Row, _flxCol.chqdt) = Now.Date.ToString("dd/MM/yyyy")
              ValidateEntry = True

            End If
          ElseIf Val(.GetDataDisplay(iRow, _flxCol.chqamt)) <= 0 Then
            If .Cols(_flxCol.tags).Visible = False Then
              DevExpress.XtraEditors.XtraMessageBox.Show("Cheque amount not valid", My.Application.Info.Title & " - Validate", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
              .Row = iRow : .Col = _flxCol.chqamt
              .Focus()
            Else
              ValidateEntry = True
            End If
          ElseIf .GetDataDisplay(iRow, _flxCol.courier).Trim.Length = 0 Then
            DevExpress.XtraEditors.XtraMessageBox.Show("Courier not valid", My.Application.Info.Title & " - Validate", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
            .Row = iRow : .Col = _flxCol.courier
            .Focus()
          ElseIf .GetDataDisplay(iRow, _flxCol.courierno).Trim.Length = 0 Then
            DevExpress.XtraEditors.XtraMessageBox.Show("Courier Number not valid", My.Application.Info.Title & " - Validate", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
            .Row = iRow : .Col = _flxCol.courierno
            .Focus()
          Else
            ValidateEntry = True
          End If
        End With
      Else
        ValidateEntry = True
      End If
    Catch ex As Exception
      ' An exception leaves the result False, so the row counts as invalid.
      DevExpress.XtraEditors.XtraMessageBox.Show("[ValidateEntry]" & vbCrLf & ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
    End Try
  End Function

  ''' <summary>
  ''' Looks for another row whose TAG text matches iRow's, ignoring case and surrounding spaces.
  ''' Each match asks the user: No stops the scan and returns True so the caller skips loading,
  ''' while Yes moves on to the next match, so a tag already used twice can prompt twice.
  ''' </summary>
  Private Function IsTagExisted(ByVal iRow As Integer) As Boolean
    IsTagExisted = False
    Try
      With FLX_ENTRY
        For i As Integer = 1 To .Rows.Count - 1
          If i <> iRow Then
            If .GetDataDisplay(i, _flxCol.tags).Trim.ToUpper = .GetDataDisplay(iRow, _flxCol.tags).Trim.ToUpper Then
              If DevExpress.XtraEditors.XtraMessageBox.Show("Post tag already selected. Do you want to add it again?", My.Application.Info.Title, Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Question, Windows.Forms.MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                IsTagExisted = True
                Exit For
              End If
            End If
          End If
        Next
      End With
    Catch ex As Exception
      DevExpress.XtraEditors.XtraMessageBox.Show("[IsTagExisted]" & vbCrLf & ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
    End Try
  End Function

  ''' <summary>
  ''' Moves the cursor after a cell edit, with separate paths for tag mode (TAG column visible) and
  ''' manual mode.
  ''' </summary>
  Private Sub FLX_ENTRY_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX_ENTRY.AfterEdit
    With FLX_ENTRY
      If .Cols(_flxCol.tags).Visible = True Then
        Select Case e.Col
          Case _flxCol.tags
            ' A new tag, or a duplicate the user accepts, fills the customer from accountmaster
            ' and moves on to COURIER NO.; a refused duplicate leaves the row as it was.
            If Not IsTagExisted(e.Row) Then
              If LoadLRData(e.Row) = True Then
                .Col = _flxCol.courierno
                .Focus()
              End If
            End If
          ' The previous courier key kept in the row's UserData is taken off the summary before
          ' the new value is counted, so changing a row from courier A to B turns A's count of 2
          ' into 1 and adds B with 1.
          Case _flxCol.courier
            .Col = _flxCol.courierno
            If Not IsNothing(.Rows(e.Row).UserData) Then RemoveCourierCount(.Rows(e.Row).UserData.ToString)
            AddCourierCount(e.Row)
          ' A valid row moves the cursor down to the next existing row, or appends a new row when
          ' this is the last one.
          Case _flxCol.courierno
            If ValidateEntry(e.Row) = True Then
              If e.Row <> .Rows.Count - 1 Then
                .Row = e.Row + 1
                .Col = _flxCol.courierno
                ' On the next row the cursor ends on COURIER NO. when that row already has a
                ' supplier id above zero, and on TAG otherwise.
                If Val(.GetDataDisplay(e.Row + 1, _flxCol.supplierid)) > 0 Then .Col = _flxCol.courierno Else .Col = _flxCol.tags
                .Focus()
              Else
                InsertNewRow()
              End If
            End If
        End Select
      Else
        ' In manual mode each edit advances to the next field to key in. Customer and supplier are
        ' filled by the lister in FLX_ENTRY_KeyPress, so their edits move nothing here.
        Select Case e.Col
          Case _flxCol.courierno
            If ValidateEntry(e.Row) = True Then .Col = e.Col + 1
          Case _flxCol.cust, _flxCol.supplier

          ' With the fixed indices, +1 goes from courier to customer, city to cheque amount, bank
          ' to supplier and PAY_ID to remarks.
          Case _flxCol.courier, _flxCol.custcity, _flxCol.chqamt, _flxCol.chqno, _flxCol.chqdt, _flxCol.bank, _flxCol.payvhid
            .Col = e.Col + 1
          ' Jumps over the hidden payment columns straight to REMARKS.
          Case _flxCol.bno
            .Col = _flxCol.remark
          ' Finishing the last row appends a new one, which validates this row first through
          ' InsertNewRow.
          Case _flxCol.paybookno, _flxCol.remark
            If e.Row <> .Rows.Count - 1 Then
              .Row = e.Row + 1
              .Col = _flxCol.courierno
            Else
              InsertNewRow()
            End If
        End Select
      End If
    End With
  End Sub

  ''' <summary>
  ''' Decides which cells may be edited. In tag mode (the setting is read again here) TAG is always
  ''' open, the courier cells open only once the row has a customer id, and everything else is
  ''' locked. In manual mode COURIER NO. is always open and every other column stays locked until it
  ''' is filled, so each row starts with its courier number.
  ''' </summary>
  Private Sub FLX_ENTRY_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX_ENTRY.BeforeEdit
    If _Config.GetTagValue(ConfigTags.CHECK_TAG_SELECTION_POSTTAB, _CONN, 0) = 1 Then
      If e.Col = _flxCol.tags Then
      Else
        Select Case e.Col
          Case _flxCol.courier, _flxCol.courierno
            If Val(FLX_ENTRY.GetDataDisplay(e.Row, _flxCol.custid)) > 0 Then
              e.Cancel = False
            Else
              e.Cancel = True
            End If
          Case Else
            e.Cancel = True
        End Select
      End If
    Else
      If e.Col <> _flxCol.courierno Then
        If FLX_ENTRY.GetDataDisplay(e.Row, _flxCol.courierno).Trim.Length = 0 Then e.Cancel = True
      End If
    End If
  End Sub

  ''' <summary>
  ''' Renumbers every data row with three digits (row 7 becomes "007"); called after any add or
  ''' removal so the numbers stay contiguous.
  ''' </summary>
  Private Sub SetGrdSrNo()
    Try
      With FLX_ENTRY
        For i As Integer = 1 To .Rows.Count - 1
          .Item(i, _flxCol.srno) = (i).ToString("000")
        Next
      End With
    Catch ex As Exception
      DevExpress.XtraEditors.XtraMessageBox.Show("[SetGrdSrNo]" & vbCrLf & ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
    End Try
  End Sub


  ''' <summary>
  ''' Treats the row's TAG value as an accountmaster TrnasID and copies that account's name, city
  ''' and courier into the row, clearing the supplier. Returns True only when the account is found.
  ''' The id is spliced into the SQL as the Integer that Val produces from the cell text.
  ''' </summary>
  Private Function LoadLRData(ByVal iRow As Integer) As Boolean
    LoadLRData = False

    Dim iTnsID As Integer = Val(FLX_ENTRY.GetDataDisplay(iRow, _flxCol.tags))
    Dim strSQL As String = ""
    Dim dTBleLR As New DataTable()
    Try
      If iTnsID > 0 Then
        Me.Cursor = Cursors.WaitCursor

        strSQL = "SELECT accountmaster.TrnasID AS PARTYID,accountmaster.AcName AS PARTY,accountmaster.CityName AS CITY,upper(accountmaster.courier) as courier " &
                 "FROM accountmaster " &
                 "WHERE (accountmaster.TrnasID =" & iTnsID & ");"

        dTBleLR = _Services.ExecuteQuery(strSQL, _CONN).Tables(0)
        If dTBleLR.Rows.Count > 0 Then
          With FLX_ENTRY
            .Item(iRow, _flxCol.custid) = Val(dTBleLR.Rows(0).Item("PARTYID"))
            .Item(iRow, _flxCol.cust) = dTBleLR.Rows(0).Item("PARTY")
            .Item(iRow, _flxCol.custcity) = dTBleLR.Rows(0).Item("CITY")
            .Item(iRow, _flxCol.custcity) = dTBleLR.Rows(0).Item("CITY")
            .Item(iRow, _flxCol.supplier) = ""
            .Item(iRow, _flxCol.supplierid) = 0

            ' A courier already on the row is kept; the account's courier, upper-cased by the
            ' query, fills only a blank cell.
            If .GetDataDisplay(iRow, _flxCol.courier).Trim.Length = 0 Then
              .Item(iRow, _flxCol.courier) = dTBleLR.Rows(0).Item("courier")
            End If
          End With
          LoadLRData = True
        Else
          DevExpress.XtraEditors.XtraMessageBox.Show("Party Group not found!", My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)
        End If
      Else
        ' A tag reading as zero gets no lookup, and the supplier id is reset to 0 here as well.
        DevExpress.XtraEditors.XtraMessageBox.Show("Tag not valid", My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        FLX_ENTRY.Item(iRow, _flxCol.supplierid) = 0
      End If
    Catch ex As Exception
      LoadLRData = False
      DevExpress.XtraEditors.XtraMessageBox.Show("[LoadLRData]" & vbCrLf & ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
    Finally
      dTBleLR.Dispose()
      Me.Cursor = Cursors.Default
    End Try
  End Function

  ''' <summary>
  ''' Shift+Delete removes the current data row after confirmation and renumbers the rest. Insert
  ''' adds a row only when the grid has no data rows; later rows come through InsertNewRow's
  ''' validated path.
  ''' </summary>
  Private Sub FLX_ENTRY_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FLX_ENTRY.KeyDown
    If e.Control = False And e.Shift = True And e.Alt = False And e.KeyCode = Keys.Delete Then
      If FLX_ENTRY.Row >= 1 Then
        If DevExpress.XtraEditors.XtraMessageBox.Show("Are you sure you want to delete this Post Data row?", My.Application.Info.Title & " - Confirm Delete Row", Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Question, Windows.Forms.MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
          FLX_ENTRY.Rows.Remove(FLX_ENTRY.Row)
          SetGrdSrNo()
        End If
      End If
    ElseIf e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Insert Then
      If FLX_ENTRY.Rows.Count - 1 = 0 Then InsertNewRow()
    End If
  End Sub

  ''' <summary>
  ''' Builds the COURIER drop-down from each distinct courier already saved in postreg, upper-cased,
  ''' so couriers a and b give "|A|B|". C1FlexGrid treats a ComboList that starts with "|" as an
  ''' editable combo, so a courier not yet in the list can still be typed. The list is emptied first
  ''' so a failed query leaves no stale entries.
  ''' </summary>
  Private Sub LoadExistedCouriers()
    Dim strSQL As String = ""
    Dim dTbleData As New DataTable()
    Dim strCourierList As String = "|"

    Try
      FLX_ENTRY.Cols(_flxCol.courier).StyleNew.ComboList = ""
      strSQL = "select courier from postreg group by courier order by courier;"
      dTbleData = _Services.ExecuteQuery(strSQL, _CONN).Tables(0)
      For Each row As DataRow In dTbleData.Rows
        strCourierList = strCourierList & row("courier").ToString.ToUpper & "|"
      Next

      FLX_ENTRY.Cols(_flxCol.courier).StyleNew.ComboList = strCourierList
    Catch ex As Exception
      DevExpress.XtraEditors.XtraMessageBox.Show("[LoadExistedCouriers]" + vbCrLf + ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
    Finally
      dTbleData.Dispose()
    End Try
  End Sub

  ''' <summary>
  ''' Builds the BANK drop-down the same way from bankmst, upper-cased and editable because of the
  ''' leading "|".
  ''' </summary>
  Private Sub LoadExistedBanks()
    Dim strSQL As String = ""
    Dim dTbleData As New DataTable()
    Dim strBankList As String = "|"

    Try
      FLX_ENTRY.Cols(_flxCol.bank).StyleNew.ComboList = ""
      strSQL = "select bank from bankmst order by bank;"
      dTbleData = _Services.ExecuteQuery(strSQL, _CONN).Tables(0)
      For Each row As DataRow In dTbleData.Rows
        strBankList = strBankList & row("bank").ToString.ToUpper & "|"
      Next

      FLX_ENTRY.Cols(_flxCol.bank).StyleNew.ComboList = strBankList
    Catch ex As Exception
      DevExpress.XtraEditors.XtraMessageBox.Show("[LoadExistedBanks]" + vbCrLf + ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
    Finally
      dTbleData.Dispose()
    End Try
  End Sub

  ''' <summary>
  ''' Deletes every postreg row for the entry date, then inserts each qualifying grid row as a new
  ''' record. The delete and the inserts run in one transaction committed at the end, so a failure
  ''' partway rolls the day back to its saved rows.
  ''' </summary>
  Private Function SaveData() As Boolean
    SaveData = False
    Dim strSQL As String = ""
    Dim strSQLCMN As String = ""
    Dim strValues As String = ""
    Dim lID As Long = 0
    Dim bFailed As Boolean = False


    Try
      Me.Cursor = Cursors.WaitCursor

      ' edate is written as yyyy/MM/dd from DateTime.Parse of the date box text, the same key
      ' LoadPostata and Delete All use, so all three address the same day.
      strSQL = "start transaction; delete from postreg where (edate='" & DateTime.Parse(TXT_DT.Text).ToString("yyyy/MM/dd") & "');"
      If _Services.ExecuteQuery(strSQL, True, _CONN) Then
        With FLX_ENTRY
          For i As Integer = 1 To .Rows.Count - 1
            ' The setting is re-read for each row. Manual mode saves only rows with an amount
            ' above 0 and a customer id; tag mode saves any row whose TAG is not blank, whatever
            ' its amount.
            If _Config.GetTagValue(ConfigTags.CHECK_TAG_SELECTION_POSTTAB, _CONN, 0) = 0 Then
              If Val(.GetDataDisplay(i, _flxCol.chqamt)) > 0 And Val(.GetDataDisplay(i, _flxCol.custid)) > 0 Then
                ' A fresh id is fetched before each insert, on _CONN and so inside the open
                ' transaction.
                lID = _Services.GetMaxNo("postreg", "TrnasID", "", _CONN)
                strSQLCMN = "insert into `postreg` (TrnasID,edate,partyid,courier,courierno,tags,chqamt,chqno,chqdt,bank,supplierid,bno,paybookno,payid,remark) "
                ' Text fields go through MySqlHelper.EscapeString and numeric fields through Val,
                ' so a blank amount is stored as 0. The cheque date is parsed from its cell text
                ' and written as yyyy/MM/dd.
                strValues = " values (" & lID & ",'" & DateTime.Parse(TXT_DT.Text).ToString("yyyy/MM/dd") & "'," & Val(.GetDataDisplay(i, _flxCol.custid)) & ",'" &
                                    MySqlHelper.EscapeString(.GetDataDisplay(i, _flxCol.courier).Trim.ToUpper) & "','" & MySqlHelper.EscapeString(.GetDataDisplay(i, _flxCol.courierno).Trim.ToUpper) & "','" &
                                    MySqlHelper.EscapeString(.GetDataDisplay(i, _flxCol.tags)) & "','" & Val(.GetDataDisplay(i, _flxCol.chqamt)) & "','" & MySqlHelper.EscapeString(.GetDataDisplay(i, _flxCol.chqno)) & "','" &
                                    DateTime.Parse(.GetDataDisplay(i, _flxCol.chqdt)).ToString("yyyy/MM/dd") & "','" & MySqlHelper.EscapeString(.GetDataDisplay(i, _flxCol.bank)) & "'," &
                                    Val(.GetDataDisplay(i, _flxCol.supplierid)) & ",'" & MySqlHelper.EscapeString(.GetDataDisplay(i, _flxCol.bno)) & "','" &
                                   MySqlHelper.EscapeString(.GetDataDisplay(i, _flxCol.paybookno)) & "'," & Val(.GetDataDisplay(i, _flxCol.payvhid)) & ",'" & MySqlHelper.EscapeString(.GetDataDisplay(i, _flxCol.remark).ToUpper.Trim) & "');"
                strSQL = strSQLCMN & strValues
                If Not _Services.ExecuteQuery(strSQL, True, _CONN) Then
                  SaveData = False
                  bFailed = True
                  Exit For
                Else
                  ' The result becomes True only after a successful insert. When no row qualifies,
                  ' the delete is still committed, yet the function returns False and no success
                  ' prompt follows.
                  SaveData = True
                End If
              End If
            ElseIf .GetDataDisplay(i, _flxCol.tags).Trim.Length > 0 Then
              lID = _Services.GetMaxNo("postreg", "TrnasID", "", _CONN)
              strSQLCMN = "insert into `postreg` (TrnasID,edate,partyid,courier,courierno,tags,chqamt,chqno,chqdt,bank,supplierid,bno,paybookno,payid,remark) "
              strValues = " values (" & lID & ",'" & DateTime.Parse(TXT_DT.Text).ToString("yyyy/MM/dd") & "'," & Val(.GetDataDisplay(i, _flxCol.custid)) & ",'" &
                                  MySqlHelper.EscapeString(.GetDataDisplay(i, _flxCol.courier).Trim.ToUpper) & "','" & MySqlHelper.EscapeString(.GetDataDisplay(i, _flxCol.courierno).Trim.ToUpper) & "','" &
                                  MySqlHelper.EscapeString(.GetDataDisplay(i, _flxCol.tags)) & "','" & Val(.GetDataDisplay(i, _flxCol.chqamt)) & "','" & MySqlHelper.EscapeString(.GetDataDisplay(i, _flxCol.chqno)) & "','" &
                                  DateTime.Parse(.GetDataDisplay(i, _flxCol.chqdt)).ToString("yyyy/MM/dd") & "','" & MySqlHelper.EscapeString(.GetDataDisplay(i, _flxCol.bank)) & "'," &
                                  Val(.GetDataDisplay(i, _flxCol.supplierid)) & ",'" & MySqlHelper.EscapeString(.GetDataDisplay(i, _flxCol.bno)) & "','" &
                                 MySqlHelper.EscapeString(.GetDataDisplay(i, _flxCol.paybookno)) & "'," & Val(.GetDataDisplay(i, _flxCol.payvhid)) & ",'" & MySqlHelper.EscapeString(.GetDataDisplay(i, _flxCol.remark).ToUpper.Trim) & "');"
              strSQL = strSQLCMN & strValues
              If Not _Services.ExecuteQuery(strSQL, True, _CONN) Then
                SaveData = False
                bFailed = True
                Exit For
              Else
                SaveData = True
              End If
            End If

            ' Lets the window repaint and process pending messages while a long save runs.
            Application.DoEvents()
          Next
        End With
        ' Commits after a clean loop and rolls back after a failed insert; a failing commit or
        ' rollback also makes the result False.
        If Not _Services.ExecuteQuery(If(bFailed, "rollback;", "commit;"), True, _CONN) Then SaveData = False
      Else
        ' The opening delete failed, so nothing is inserted and the transaction is undone.
        _Services.ExecuteQuery("rollback;", True, _CONN)
      End If
    Catch ex As Exception
      SaveData = False
      ' The rollback sits in its own Try so a second error cannot replace the original message
      ' shown next.
      Try
        _Services.ExecuteQuery("rollback;", True, _CONN)
      Catch
      End Try
      DevExpress.XtraEditors.XtraMessageBox.Show("[SaveData]" & vbCrLf & ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
    Finally
      Me.Cursor = Cursors.Default
    End Try
  End Function

  ''' <summary>
  ''' Buttons are disabled during the save and re-enabled afterwards whatever the outcome. After a
  ''' successful save, Yes advances the date by one day and clears the grid for the next day's
  ''' entries; No closes the form.
  ''' </summary>
  Private Sub BTN_SAVE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SAVE.Click
    BTN_SAVE.Enabled = False : BTN_DELETE_ALL.Enabled = False : BTN_CLOSE.Enabled = False
    Me.Refresh()
    If SaveData() = True Then
      If DevExpress.XtraEditors.XtraMessageBox.Show("Post entries have been saved successfully." & vbCrLf & "Do you have more entries?", My.Application.Info.Title, Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Question, Windows.Forms.MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
        ' DateAdd carries over month and year ends, so the next day is always a valid date.
        TXT_DT.Value = DateAdd(DateInterval.Day, 1, DateTime.Parse(TXT_DT.Text))
        FLX_ENTRY.Rows.Count = 1
        InsertNewRow()
      Else
        Me.Close()
      End If
    End If

    ' Delete All is re-enabled here even when the day had no saved rows before.
    BTN_SAVE.Enabled = True : BTN_DELETE_ALL.Enabled = True : BTN_CLOSE.Enabled = True
    Me.Refresh()
  End Sub

  ''' <summary>
  ''' Fills FLX_ENTRY with the saved rows for the date in TXT_DT, joining customer and supplier
  ''' names from accountmaster as "name [code]", and rebuilds the courier summary from scratch.
  ''' Returns True only when the date has rows; with none, the entry grid is left as it was and the
  ''' caller clears it.
  ''' </summary>
  Private Function LoadPostata() As Boolean
    LoadPostata = False

    Dim strSQL As String = ""
    Dim dTbleData As New DataTable()
    Dim strEDate As String = DateTime.Parse(TXT_DT.Text).ToString("yyyy/MM/dd")
    Dim iCount As Integer = 0
    Try
      ' _Services is Nothing after CloseMe has run, and the function then returns False without
      ' touching either grid.
      If IsNothing(_Services) Then Exit Function
      FLX_SUMM.Rows.Count = 1

      strSQL = "SELECT CONCAT(CUST.AcName,' [' ,CUST.accode,']') AS CUSTMR,CUST.CityName AS CUST_CITY, CONCAT(SUPP.AcName,' [' ,SUPP.accode,']') AS SUPP, postreg.* FROM postreg LEFT JOIN accountmaster CUST ON (postreg.partyid = CUST.TrnasID) LEFT JOIN accountmaster SUPP ON (postreg.supplierid = SUPP.TrnasID) WHERE (postreg.edate = '" & strEDate & "') order by postreg.`TrnasID`;"
      dTbleData = _Services.ExecuteQuery(strSQL, _CONN).Tables(0)
      If dTbleData.Rows.Count > 0 Then

        With FLX_ENTRY
          ' One grid row per record, plus the fixed header row.
          .Rows.Count = dTbleData.Rows.Count + 1
          .BeginUpdate()
          For Each row As DataRow In dTbleData.Rows
            iCount = iCount + 1
            ' TAG receives the saved party id, the same accountmaster TrnasID that LoadLRData
            ' looks up from a typed tag.
            .Item(iCount, _flxCol.tags) = row("partyid")
            .Item(iCount, _flxCol.supplierid) = row("supplierid")
            .Item(iCount, _flxCol.srno) = iCount.ToString("000")
            .Item(iCount, _flxCol.cust) = row("CUSTMR")
            .Item(iCount, _flxCol.custcity) = row("CUST_CITY")
            .Item(iCount, _flxCol.supplier) = row("SUPP")
            .Item(iCount, _flxCol.courier) = row("courier")
            .Item(iCount, _flxCol.courierno) = row("courierno")
            .Item(iCount, _flxCol.chqamt) = (Val(row("chqamt"))).ToString("0.00")
            .Item(iCount, _flxCol.chqno) = row("chqno")
            ' Stored yyyy/MM/dd dates are shown back in the grid's dd/MM/yyyy format.
            .Item(iCount, _flxCol.chqdt) = DateTime.Parse(row("chqdt")).ToString("dd/MM/yyyy")
            .Item(iCount, _flxCol.bank) = row("bank")
            .Item(iCount, _flxCol.bno) = row("bno")
            .Item(iCount, _flxCol.paybookno) = row("paybookno")
            .Item(iCount, _flxCol.payvhid) = row("payid")
            .Item(iCount, _flxCol.custid) = row("partyid")
            .Item(iCount, _flxCol.supplierid) = row("supplierid")
            .Item(iCount, _flxCol.remark) = row("remark")
            ' Each loaded row is counted into the summary, which also stores its courier in
            ' UserData for later changes.
            AddCourierCount(iCount)
          Next
          .EndUpdate()
        End With
        ' The drop-downs are rebuilt so they reflect the current postreg and bankmst contents.
        LoadExistedCouriers()
        LoadExistedBanks()

        LoadPostata = True

      End If
    Catch ex As Exception
      LoadPostata = False
      DevExpress.XtraEditors.XtraMessageBox.Show("[LoadPostata]" & vbCrLf & ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
    Finally
      dTbleData.Dispose()
    End Try
  End Function

  ''' <summary>
  ''' Enter (character 13) moves to the grid, adding a first row only when the grid has none.
  ''' </summary>
  Private Sub TXT_DT_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_DT.KeyPress
    If Asc(e.KeyChar) = 13 Then
      If FLX_ENTRY.Rows.Count = 1 Then InsertNewRow()
      FLX_ENTRY.Select() : FLX_ENTRY.Focus()
    End If
  End Sub

  ''' <summary>
  ''' Leaving the date box always reloads that day. Saved rows enable Delete All, and InsertNewRow
  ''' then tries to append a row after validating the current one; an empty day resets the grid to a
  ''' single blank row.
  ''' </summary>
  Private Sub TXT_DT_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_DT.Leave
    If LoadPostata() = True Then
      BTN_DELETE_ALL.Enabled = True
      InsertNewRow()
    Else
      BTN_DELETE_ALL.Enabled = False
      FLX_ENTRY.Rows.Count = 1
      InsertNewRow()
    End If
  End Sub

  Private Sub BTN_DELETE_ALL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_DELETE_ALL.Click
    If DevExpress.XtraEditors.XtraMessageBox.Show("Are you sure you want to delete the entries made on " & TXT_DT.Text & "?", My.Application.Info.Title & " - Confirm Delete", Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Question, Windows.Forms.MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
      ' Removes every postreg row for the shown date and sends commit in the same statement batch
      ' on the shared connection.
      Dim strSQL As String = "delete from postreg where (edate='" & DateTime.Parse(TXT_DT.Text).ToString("yyyy/MM/dd") & "'); commit;"
      If _Services.ExecuteQuery(strSQL, True, _CONN) Then
        DevExpress.XtraEditors.XtraMessageBox.Show("Entries have been deleted successfully.", My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
        ' On success the grid is reset to one blank row and focus returns to the date box.
        FLX_ENTRY.Rows.Count = 1
        InsertNewRow()
        TXT_DT.Select() : TXT_DT.Focus()
      End If
    End If
  End Sub

  ''' <summary>
  ''' Counts row iRow's courier in FLX_SUMM. FindRow searches from row 1 for a whole,
  ''' case-insensitive match in the courier column and returns -1 when absent; a new summary row
  ''' then starts at 1 with a two-digit SrNo. The upper-cased key is stored in the entry row's
  ''' UserData so RemoveCourierCount can later take back exactly this count.
  ''' </summary>
  Private Sub AddCourierCount(ByVal iRow As Integer)
    Dim mRow As Integer = 0
    Dim strKey As String = FLX_ENTRY.GetDataDisplay(iRow, _flxCol.courier).ToUpper

    Try
      With FLX_SUMM
        .BeginUpdate()
        mRow = .FindRow(strKey, 1, _flxColSumm.courier, False, True, False)
        If mRow > 0 Then
          .Item(mRow, _flxColSumm.count) = Val(.GetDataDisplay(mRow, _flxColSumm.count)) + 1
        Else
          mRow = .Rows.Add.Index
          .Item(mRow, _flxColSumm.srno) = mRow.ToString("00")
          .Item(mRow, _flxColSumm.courier) = strKey
          .Item(mRow, _flxColSumm.count) = 1
        End If
      End With
      FLX_ENTRY.Rows(iRow).UserData = strKey
    Catch ex As Exception
      DevExpress.XtraEditors.XtraMessageBox.Show("[AddCourierCount]" & vbCrLf & ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
    Finally
      ' EndUpdate in the Finally pairs with BeginUpdate, so the summary grid resumes painting even
      ' after an error.
      FLX_SUMM.EndUpdate()
    End Try

  End Sub

  ''' <summary>
  ''' Takes one count away from courier strKey. A count of 1 removes its summary row and renumbers
  ''' the rest, so removing row 2 of three leaves rows numbered 01 and 02. A key that is not found
  ''' leaves the summary unchanged.
  ''' </summary>
  Private Sub RemoveCourierCount(ByVal strKey As String)
    Dim mRow As Integer = 0
    Try
      With FLX_SUMM
        mRow = .FindRow(strKey, 1, _flxColSumm.courier, False, True, False)
        If mRow > 0 Then
          If Val(.GetDataDisplay(mRow, _flxColSumm.count)) > 1 Then
            .Item(mRow, _flxColSumm.count) = Val(.GetDataDisplay(mRow, _flxColSumm.count)) - 1
          Else
            .Rows.Remove(mRow)
            For i As Integer = 1 To .Rows.Count - 1
              .Item(i, _flxColSumm.srno) = i.ToString("00")
            Next
          End If
        End If
      End With
    Catch ex As Exception
      DevExpress.XtraEditors.XtraMessageBox.Show("[RemoveCourierCount]" & vbCrLf & ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
    End Try
  End Sub

  ''' <summary>
  ''' Manual mode only. In the CUSTOMER or SUPPLIER cell, a letter opens the account lister
  ''' pre-filled with that letter, and Space or Enter opens it with the cell's current text. The key
  ''' is marked handled so the grid does not process it further. A selection fills the row through
  ''' SetData and jumps to CHQ. AMT. for customers or BIL NO. for suppliers.
  ''' </summary>
  Private Sub FLX_ENTRY_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FLX_ENTRY.KeyPress
    Try
      With FLX_ENTRY
        If .Cols(_flxCol.tags).Visible = True Then Exit Sub
        Select Case .Col
          Case _flxCol.cust
            Using _lstrLister As New xtraLister(_CONN, False)
            ' The key is upper-cased first, so codes 65 to 90 match both lower- and upper-case
            ' letters.
            Select Case Asc(e.KeyChar.ToString.ToUpper)

              Case 65 To 90
                e.Handled = True
                Dim dTBleData As DataTable = _lstrLister.xShow(Me.MdiParent, e.KeyChar, ACCOUNTTYPES.CUSTOMER, 0, 1, True, 0)
                ' A Nothing result leaves the row and the cursor unchanged.
                If Not IsNothing(dTBleData) Then
                  Call SetData(.Row, dTBleData, True)
                  .Col = _flxCol.chqamt
                End If

                _lstrLister.Dispose()
              Case 32, 13
                e.Handled = True
                Dim dTBleData As DataTable = _lstrLister.xShow(Me.MdiParent, FLX_ENTRY.GetDataDisplay(.Row, .Col), ACCOUNTTYPES.CUSTOMER, 0, 1, True, 0)
                If Not IsNothing(dTBleData) Then
                  Call SetData(.Row, dTBleData, True)
                  .Col = _flxCol.chqamt
                End If

                _lstrLister.Dispose()
            End Select
            End Using
          Case _flxCol.supplier
            Using _lstrLister As New xtraLister(_CONN, False)
            Select Case Asc(e.KeyChar.ToString.ToUpper)

              Case 65 To 90
                e.Handled = True
                Dim dTBleData As DataTable = _lstrLister.xShow(Me.MdiParent, e.KeyChar, ACCOUNTTYPES.SUPPLIER, 0, 1, True, 0)
                If Not IsNothing(dTBleData) Then
                  Call SetData(.Row, dTBleData, False)
                  .Col = _flxCol.bno
                End If
                _lstrLister.Dispose()
              Case 32, 13
                e.Handled = True
                Dim dTBleData As DataTable = _lstrLister.xShow(Me.MdiParent, FLX_ENTRY.GetDataDisplay(.Row, .Col), ACCOUNTTYPES.SUPPLIER, 0, 1, True, 0)
                If Not IsNothing(dTBleData) Then
                  Call SetData(.Row, dTBleData, False)
                  .Col = _flxCol.bno
                End If
                _lstrLister.Dispose()
            End Select
            End Using
          Case Else
        End Select
      End With
    Catch ex As Exception
      DevExpress.XtraEditors.XtraMessageBox.Show("[Activate Lister]" & vbCrLf & ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
    End Try
  End Sub

  ''' <summary>
  ''' Copies the first row of the lister's result into entry row mrow: customer name, id and city,
  ''' or supplier name and id only. The table must carry PARTY and P_ID columns, plus PGRP_CITY for
  ''' customers.
  ''' </summary>
  Private Sub SetData(ByVal mrow As Integer, ByVal dTBle As DataTable, ByVal customerdata As Boolean)
    Try
      With FLX_ENTRY
        If customerdata = True Then
          .Item(mrow, _flxCol.cust) = dTBle.Rows(0).Item("PARTY")
          .Item(mrow, _flxCol.custid) = dTBle.Rows(0).Item("P_ID")
          .Item(mrow, _flxCol.custcity) = dTBle.Rows(0).Item("PGRP_CITY")
        Else
          .Item(mrow, _flxCol.supplier) = dTBle.Rows(0).Item("PARTY")
          .Item(mrow, _flxCol.supplierid) = dTBle.Rows(0).Item("P_ID")
        End If
      End With
    Catch ex As Exception
      DevExpress.XtraEditors.XtraMessageBox.Show("[SetData]" & vbCrLf & ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
    End Try
  End Sub

  ''' <summary>
  ''' SendKeys puts the caret at the start of the cheque-date text each time the editor gains focus.
  ''' </summary>
  Private Sub TXT_CHQ_DT_GotFocus(sender As Object, e As EventArgs) Handles TXT_CHQ_DT.GotFocus
    SendKeys.Send("{HOME}")
  End Sub

#End Region
End Class
