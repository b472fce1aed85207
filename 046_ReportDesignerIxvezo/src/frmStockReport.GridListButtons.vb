' Lets the user narrow the stock report by grey, finish, mill, job, quality and account through
' one shared multi-select grid, GridList1. Each filter button loads its candidate rows from MySQL
' into the grid, passing along its own selection-string field. It then sets its caption label to
' All, a single name or Selective. GridListValid lays the grid over TabPage1, tags it with the
' button's text and hides Button1 and Button2. When the grid validates, the tag decides which
' field receives the new selection and reruns that button's handler; btnBack, Escape or F9 closes
' the grid.
Imports MySql.Data.MySqlClient
Imports System.ComponentModel
Imports C1.Win.C1FlexGrid

Partial Public Class frmStockReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Undoes what GridListValid shows and hides, and clears the search box so the next filter
    ''' opens with empty search text.
    ''' </summary>
    Private Sub btnBack_Click(sender As Object, e As EventArgs) Handles btnBack.Click
        GridList1.Visible = False
        GridList1.txt_search.Text = ""
        lblPostName.Visible = False
        btnBack.Visible = False
        Button1.Visible = True
        Button2.Visible = True
    End Sub

    Private Sub btnGrey_Click(sender As Object, e As EventArgs) Handles btnGrey.Click
        Dim dt1 As New DataTable
        Dim str As String = ""

        ' Candidates are type-1 accounts whose TrnasID occurs as mnuAcTransID in billmaster; the
        ' GROUP BY reduces the subquery to distinct IDs. dt1 is kept so the full list can be
        ' counted later.
        str = "select a.`TrnasID`, a.acname as Account   from accountmaster a    where a.actype = 1  and a.`TrnasID` in ( select `mnuAcTransID` from billmaster group by `mnuAcTransID`)  order by 2;"

        Using adpt As New MySqlDataAdapter(str, conn)
            adpt.Fill(dt1)
        End Using


        ' strs is set by the Validating handler before this handler reruns, so it carries the
        ' latest selection into the grid.
        GridList1.LoadCursor(dt1, "", False, 0, True, strs, "SELECTION", "sFieldText")

        ' An empty selection means no filter, shown as All.
        If strs.Trim = "" Then
            lblGrey.Text = "All"

        Else
            ' Drops two characters from each end of the selection string to leave the inner ID
            ' list for the IN clause; a 10-character string keeps indexes 2 through 7. The string
            ' must be at least four characters long here.
            Dim str1 = strs.Substring(2, strs.Length - 4)
            Dim dt As New DataTable

            str = " select a.`TrnasID`, a.acname Account  from accountmaster a    where a.trnasId in (" & str1 & ") order by 2;"

            Using adpt As New MySqlDataAdapter(str, conn)
                adpt.Fill(dt)
            End Using
            ' No comma means one ID, so the label shows that account's name from column 1; if the
            ' lookup returns no row, the label keeps its previous text.
            If strs.Split(",").Length = 1 Then
                If dt.Rows.Count > 0 Then
                    lblGrey.Text = dt.Rows(0).Item(1)
                End If
            Else
                ' Several IDs that cover as many rows as the full candidate list read as All; for
                ' example 5 of 5 gives All and 3 of 5 gives Selective.
                If dt.Rows.Count = dt1.Rows.Count Then
                    lblGrey.Text = "All"
                Else
                    lblGrey.Text = "Selective"
                End If
            End If
            dt.Dispose()
        End If

        ' Runs after the label update, so the grid opens, or stays open, with the new caption
        ' already set.
        GridListValid(sender)
    End Sub


    ''' <summary>
    ''' Same flow as btnGrey_Click, but the selection lives in strings and the caption in lblFinish.
    ''' </summary>
    Private Sub btnFinish_Click(sender As Object, e As EventArgs) Handles btnFinish.Click
        Dim dt1 As New DataTable
        Dim str As String = ""

        str = "select a.`TrnasID`, a.acname as Account   from accountmaster a    where a.actype = 1  and a.`TrnasID` in ( select `mnuAcTransID` from billmaster group by `mnuAcTransID`)  order by 2;"

        Using adpt As New MySqlDataAdapter(str, conn)
            adpt.Fill(dt1)
        End Using


        GridList1.LoadCursor(dt1, "", False, 0, True, strings, "SELECTION", "sFieldText")

        If strings.Trim = "" Then
            lblFinish.Text = "All"

        Else
            Dim str1 = strings.Substring(2, strings.Length - 4)
            Dim dt As New DataTable

            str = " select a.`TrnasID`, a.acname Account  from accountmaster a    where a.trnasId in (" & str1 & ") order by 2;"

            Using adpt As New MySqlDataAdapter(str, conn)
                adpt.Fill(dt)
            End Using
            If strings.Split(",").Length = 1 Then
                If dt.Rows.Count > 0 Then
                    lblFinish.Text = dt.Rows(0).Item(1)
                End If
            Else
                If dt.Rows.Count = dt1.Rows.Count Then
                    lblFinish.Text = "All"
                Else
                    lblFinish.Text = "Selective"
                End If
            End If
            dt.Dispose()
        End If
        GridListValid(sender)
    End Sub

    ''' <summary>
    ''' Same flow for the mill filter, using StrMill and lblMill.
    ''' </summary>
    Private Sub btnMill_Click(sender As Object, e As EventArgs) Handles btnMill.Click
        Dim dt1 As New DataTable
        Dim str As String = ""

        str = "select a.`TrnasID`, a.acname as Account   from accountmaster a    where a.actype = 1  and a.`TrnasID` in ( select `mnuAcTransID` from billmaster group by `mnuAcTransID`)  order by 2;"

        Using adpt As New MySqlDataAdapter(str, conn)
            adpt.Fill(dt1)
        End Using


        GridList1.LoadCursor(dt1, "", False, 0, True, StrMill, "SELECTION", "sFieldText")

        If StrMill.Trim = "" Then
            lblMill.Text = "All"

        Else
            Dim str1 = StrMill.Substring(2, StrMill.Length - 4)
            Dim dt As New DataTable

            str = " select a.`TrnasID`, a.acname Account  from accountmaster a    where a.trnasId in (" & str1 & ") order by 2;"

            Using adpt As New MySqlDataAdapter(str, conn)
                adpt.Fill(dt)
            End Using
            If StrMill.Split(",").Length = 1 Then
                If dt.Rows.Count > 0 Then
                    lblMill.Text = dt.Rows(0).Item(1)
                End If
            Else
                If dt.Rows.Count = dt1.Rows.Count Then
                    lblMill.Text = "All"
                Else
                    lblMill.Text = "Selective"
                End If
            End If
            dt.Dispose()
        End If
        GridListValid(sender)
    End Sub

    ''' <summary>
    ''' Same flow for the job filter, using StrJob and lblJob.
    ''' </summary>
    Private Sub btnJob_Click(sender As Object, e As EventArgs) Handles btnJob.Click
        Dim dt1 As New DataTable
        Dim str As String = ""

        str = "select a.`TrnasID`, a.acname as Account   from accountmaster a    where a.actype = 1  and a.`TrnasID` in ( select `mnuAcTransID` from billmaster group by `mnuAcTransID`)  order by 2;"

        Using adpt As New MySqlDataAdapter(str, conn)
            adpt.Fill(dt1)
        End Using


        GridList1.LoadCursor(dt1, "", False, 0, True, StrJob, "SELECTION", "sFieldText")

        If StrJob.Trim = "" Then
            lblJob.Text = "All"

        Else
            Dim str1 = StrJob.Substring(2, StrJob.Length - 4)
            Dim dt As New DataTable

            str = " select a.`TrnasID`, a.acname Account  from accountmaster a    where a.trnasId in (" & str1 & ") order by 2;"

            Using adpt As New MySqlDataAdapter(str, conn)
                adpt.Fill(dt)
            End Using
            If StrJob.Split(",").Length = 1 Then
                If dt.Rows.Count > 0 Then
                    lblJob.Text = dt.Rows(0).Item(1)
                End If
            Else
                If dt.Rows.Count = dt1.Rows.Count Then
                    lblJob.Text = "All"
                Else
                    lblJob.Text = "Selective"
                End If
            End If
            dt.Dispose()
        End If
        GridListValid(sender)
    End Sub

    ''' <summary>
    ''' sender must be a Button, because its text becomes both the grid's Tag and the caption. The
    ''' Validating handler relies on that Tag to route the selection back.
    ''' </summary>
    Private Sub GridListValid(sender As Object)
        GridList1.Visible = True
        GridList1.Tag = CType(sender, Button).Text
        ' Sizes and positions are offsets from TabPage1, so the grid covers the tab.
        GridList1.Top = TabPage1.Top - 25
        GridList1.Left = TabPage1.Left - 2
        GridList1.Width = TabPage1.Width - 2
        GridList1.Height = TabPage1.Height - 35

        ' Guards the width change for lists with fewer columns.
        If GridList1.flx.Cols.Count > 3 Then
            GridList1.flx.Cols(3).Width = 200
        End If

        btnBack.Visible = True
        btnBack.Top = TabPage1.Height - 30
        btnBack.Left = TabPage1.Width - 200

        lblPostName.Visible = True
        lblPostName.Top = TabPage1.Top - 20
        ' Centres the caption roughly; an 800-wide tab puts the label at 380.
        lblPostName.Left = (TabPage1.Width / 2) - 20
        ' vbProperCase turns a button text such as "GREY" into "Select Grey".
        lblPostName.Text = "Select " & StrConv(CType(sender, Button).Text, vbProperCase)
        lblPostName.ForeColor = Color.Chocolate
        lblPostName.BringToFront()

        ' Hides Button1 and Button2 while picking; btnBack shows them again.
        Button1.Visible = False
        Button2.Visible = False
        GridList1.txt_search.Focus()

    End Sub

    ''' <summary>
    ''' Acts only while the grid is visible, so validation after btnBack has hidden it changes
    ''' nothing.
    ''' </summary>
    Private Sub GridList1_Validating(sender As Object, e As CancelEventArgs) Handles GridList1.Validating
        If CType(sender, GridList).Visible = True Then
            ' Tag is matched against the literal texts Grey, Finish, Mill, Job and Quality, so
            ' renaming those buttons would break routing; Account is compared with btnAccount.Text
            ' instead.
            If GridList1.Tag = "Grey" Then
                strs = MIVOTOR.Class1.ArrayToStrList(CType(sender, GridList).GetValue())
                ' The button is passed explicitly rather than Nothing because GridListValid casts
                ' sender to Button and reads its Text.
                btnGrey_Click(btnGrey, Nothing)
            ElseIf GridList1.Tag = "Finish" Then
                strings = MIVOTOR.Class1.ArrayToStrList(CType(sender, GridList).GetValue())
                btnFinish_Click(btnFinish, Nothing)
            ElseIf GridList1.Tag = "Mill" Then
                StrMill = MIVOTOR.Class1.ArrayToStrList(CType(sender, GridList).GetValue())
                btnMill_Click(btnMill, Nothing)
            ElseIf GridList1.Tag = "Job" Then
                StrJob = MIVOTOR.Class1.ArrayToStrList(CType(sender, GridList).GetValue())
                btnJob_Click(btnJob, Nothing)
            ElseIf GridList1.Tag = "Quality" Then
                StrQty = MIVOTOR.Class1.ArrayToStrList(CType(sender, GridList).GetValue())
                btnQuality_Click(btnQuality, Nothing)
            ElseIf GridList1.Tag = btnAccount.Text Then
                StrAcc = MIVOTOR.Class1.ArrayToStrList(CType(sender, GridList).GetValue())
                btnAccount_Click(btnAccount, Nothing)
            End If
        End If
    End Sub

    Private Sub frmStockReport_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Select Case e.KeyCode
            ' Both keys act as the Back button and close the picker.
            Case Keys.Escape, Keys.F9
                btnBack.PerformClick()
        End Select
    End Sub


    Private Sub btnQuality_Click(sender As Object, e As EventArgs) Handles btnQuality.Click
        Dim dt1 As New DataTable
        Dim str As String = ""
        ' Quality lists items, not accounts, with names cut to 20 characters, so the
        ' single-selection label shows the shortened name.
        str = " select a.`TrnasID`, substr(a.ItemName,1,20) ItemName, a.gpname  from Itemmaster a    order by 2;"
        Using adpt As New MySqlDataAdapter(str, conn)
            adpt.Fill(dt1)
        End Using
        GridList1.LoadCursor(dt1, "", False, 0, True, StrQty, "SELECTION", "sFieldText")

        If StrQty.Trim = "" Then
            lblQuality.Text = "All"

        Else
            Dim str1 = StrQty.Substring(2, StrQty.Length - 4)
            Dim dt As New DataTable
            str = " select a.`TrnasID`, substr(a.ItemName,1,20) ItemName, a.gpname  from Itemmaster a    where a.trnasId in (" & str1 & ") order by 2;"
            Using adpt As New MySqlDataAdapter(str, conn)
                adpt.Fill(dt)
            End Using
            If StrQty.Split(",").Length = 1 Then
                If dt.Rows.Count > 0 Then
                    lblQuality.Text = dt.Rows(0).Item(1)
                End If
            Else
                If dt.Rows.Count = dt1.Rows.Count Then
                    lblQuality.Text = "All"
                Else
                    lblQuality.Text = "Selective"
                End If
            End If
            dt.Dispose()
        End If
        GridListValid(sender)


    End Sub

    Private Sub btnAccount_Click(sender As Object, e As EventArgs) Handles btnAccount.Click
        Dim dt1 As New DataTable
        Dim str As String = ""

        ' Unlike the other account filters, this list is not limited to accounts used in
        ' billmaster, so All is measured against every type-1 account.
        str = "select a.`TrnasID`, a.acname as Account   from accountmaster a    where a.actype = 1  order by 2;"

        Using adpt As New MySqlDataAdapter(str, conn)
            adpt.Fill(dt1)
        End Using

        GridList1.LoadCursor(dt1, "", False, 0, True, StrAcc, "SELECTION", "sFieldText")

        If StrAcc.Trim = "" Then
            lblAccount.Text = "All"

        Else
            Dim str1 = StrAcc.Substring(2, StrAcc.Length - 4)
            Dim dt As New DataTable

            str = " select a.`TrnasID`, a.acname Account  from accountmaster a    where a.trnasId in (" & str1 & ") order by 2;"

            Using adpt As New MySqlDataAdapter(str, conn)
                adpt.Fill(dt)
            End Using
            If StrAcc.Split(",").Length = 1 Then
                If dt.Rows.Count > 0 Then
                    lblAccount.Text = dt.Rows(0).Item(1)
                End If
            Else
                If dt.Rows.Count = dt1.Rows.Count Then
                    lblAccount.Text = "All"
                Else
                    lblAccount.Text = "Selective"
                End If
            End If
            dt.Dispose()
        End If

        GridListValid(sender)
    End Sub
End Class
