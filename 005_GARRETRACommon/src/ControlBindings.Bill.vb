' Fills DevExpress checked combo boxes, and one plain combo box, with pick lists read from MySQL
' tables over a connection the caller passes in, for batches, brands, colours, item groups,
' salesmen, sizes, designs and haste entries. Every method clears the control's items, runs one
' SELECT through a MySqlDataAdapter into a local DataTable, adds one item per returned row, then
' applies display settings. On the checked combos, SynchronizeEditValueWithCheckedItems makes
' EditValue the checked item values joined by the comma separator, so callers read the selection
' as one delimited string. Errors raised while querying or filling are caught and shown in a
' message box headed by the method name, not thrown back to the caller.
Imports MySql.Data.MySqlClient
Imports SReportEngine.Interface
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns

Partial Public Class ControlBindings : Inherits CtrlBindDispose

    ''' <summary>
    ''' Loads the distinct non-empty batch numbers from the table named by parenttable, so one
    ''' method serves any table with a batchno column. Each item's value and caption are both the
    ''' batch text.
    ''' </summary>
    Public Sub SetBatchNumberCheckedComboEdit(batchcomboedit As CheckedComboBoxEdit, mysqlconn As MySqlConnection, parenttable As String)
        Dim dt As New DataTable
        Dim cmd As String = ""
        Try
            ' The comma separator decides how checked values are joined into EditValue; checking
            ' batches B12 and B15 gives a string holding both, split by a comma.
            batchcomboedit.Properties.SeparatorChar = ","c
            ' BeginUpdate holds redrawing while the list is cleared and refilled, until EndUpdate
            ' in Finally.
            batchcomboedit.Properties.BeginUpdate()
            batchcomboedit.Properties.Items.Clear()
            ' batchno<>'' drops empty strings, and NULL batches too, because a comparison with
            ' NULL is not true. GROUP BY then leaves one sorted row per batch.
            cmd = "select batchno from " + parenttable + " where (batchno<>'') group by batchno order by batchno;"
            Using da As New MySqlDataAdapter(cmd, mysqlconn)
                da.Fill(dt)
            End Using
            For Each dr As DataRow In dt.Rows
                ' Arguments are value, caption, starting state and enabled, so every item starts
                ' unchecked and selectable.
                batchcomboedit.Properties.Items.Add(dr("batchno"), dr("batchno"), CheckState.Unchecked, True)
            Next
            ' Shared look for these pick lists: the typing area is hidden, one click opens the
            ' list, typed keys jump to matching items, 25 rows show at once, and Enter moves focus
            ' to the next control.
            batchcomboedit.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            batchcomboedit.Properties.TextEditStyle = TextEditStyles.HideTextEditor
            batchcomboedit.Properties.ShowDropDown = ShowDropDown.SingleClick
            batchcomboedit.Properties.SynchronizeEditValueWithCheckedItems = True
            batchcomboedit.Properties.IncrementalSearch = True
            batchcomboedit.Properties.DropDownRows = 25
            batchcomboedit.EnterMoveNextControl = True
        Catch ex As Exception
            ' The items added before a failure stay in the list, and the display settings above
            ' are not applied if the error came before them.
            MessageBox.Show("[SetBatchNumberCheckedComboEdit]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs on both the normal and the error path, so the BeginUpdate call is always
            ' matched.
            batchcomboedit.Properties.EndUpdate()
            If Not IsNothing(dt) Then dt.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Same steps as the batch loader, over the brand column of parenttable: distinct non-empty
    ''' brands, each used as both value and caption.
    ''' </summary>
    Public Sub SetBrandCheckedComboEdit(brandcomboedit As CheckedComboBoxEdit, mysqlconn As MySqlConnection, parenttable As String)
        Dim dt As New DataTable
        Dim cmd As String = ""
        Try
            brandcomboedit.Properties.SeparatorChar = ","c
            brandcomboedit.Properties.BeginUpdate()
            brandcomboedit.Properties.Items.Clear()
            ' As with batches, the brand<>'' test removes both empty and NULL brands before
            ' grouping.
            cmd = "select brand from " + parenttable + " where (brand<>'') group by brand order by brand;"
            Using da As New MySqlDataAdapter(cmd, mysqlconn)
                da.Fill(dt)
            End Using
            For Each dr As DataRow In dt.Rows
                brandcomboedit.Properties.Items.Add(dr("brand"), dr("brand"), CheckState.Unchecked, True)
            Next
            brandcomboedit.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            brandcomboedit.Properties.TextEditStyle = TextEditStyles.HideTextEditor
            brandcomboedit.Properties.ShowDropDown = ShowDropDown.SingleClick
            brandcomboedit.Properties.SynchronizeEditValueWithCheckedItems = True
            brandcomboedit.Properties.IncrementalSearch = True
            brandcomboedit.Properties.DropDownRows = 25
            brandcomboedit.EnterMoveNextControl = True
        Catch ex As Exception
            MessageBox.Show("[SetBrandCheckedComboEdit]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            brandcomboedit.Properties.EndUpdate()
            If Not IsNothing(dt) Then dt.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Colour items carry the colormst TRNASID as value and the colour name as caption, so
    ''' EditValue holds IDs, not names. No BeginUpdate/EndUpdate pair wraps the refill here.
    ''' </summary>
    Public Sub SetColourCheckedCmbList(pCheckedCmb As CheckedComboBoxEdit, pCONN As MySqlConnection)
        Dim Dt As New DataTable
        Dim cmd As String = ""
        Try
            pCheckedCmb.Properties.Items.Clear()
            pCheckedCmb.Properties.SeparatorChar = ","c
            ' Columns are aliased to ID and ITEM so the loop below reads them by those names; the
            ' sort uses the ITEM alias.
            cmd = "select `TRNASID` as ID,`color` as ITEM from colormst order by `ITEM`;"
            Using Da As New MySqlDataAdapter(cmd, pCONN)
                Da.Fill(Dt)
            End Using
            For Each dr As DataRow In Dt.Rows
                pCheckedCmb.Properties.Items.Add(dr("ID"), dr("ITEM"), CheckState.Unchecked, True)
            Next
            pCheckedCmb.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pCheckedCmb.Properties.TextEditStyle = TextEditStyles.HideTextEditor
            pCheckedCmb.Properties.ShowDropDown = ShowDropDown.SingleClick
            pCheckedCmb.Properties.SynchronizeEditValueWithCheckedItems = True
            pCheckedCmb.Properties.IncrementalSearch = True
            pCheckedCmb.Properties.DropDownRows = 25
            pCheckedCmb.EnterMoveNextControl = True
        Catch ex As Exception
            MessageBox.Show("[SetColourCheckedCmbList]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' Item group names from itemmaster; length(trim(...))&gt;0 removes blank and whitespace-only
    ''' names, and NULL names as well, since their length is NULL.
    ''' </summary>
    Public Sub SetItemgGroupMaster(pCheckedCmb As CheckedComboBoxEdit, pCONN As MySqlConnection)
        Dim Dt As New DataTable
        Dim cmd As String = ""
        Try
            pCheckedCmb.Properties.Items.Clear()
            pCheckedCmb.Properties.SeparatorChar = ","c
            cmd = "select distinct GPNAME from itemmaster where length(trim(GPNAME))>0 order by `GPNAME`;"
            Using Da As New MySqlDataAdapter(cmd, pCONN)
                Da.Fill(Dt)
            End Using
            For Each dr As DataRow In Dt.Rows
                ' This overload takes no caption, so the group name is both the stored value and
                ' the shown text.
                pCheckedCmb.Properties.Items.Add(dr("GPNAME"), CheckState.Unchecked, True)
            Next
            pCheckedCmb.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pCheckedCmb.Properties.TextEditStyle = TextEditStyles.HideTextEditor
            pCheckedCmb.Properties.ShowDropDown = ShowDropDown.SingleClick
            pCheckedCmb.Properties.SynchronizeEditValueWithCheckedItems = True
            pCheckedCmb.Properties.IncrementalSearch = True
            pCheckedCmb.Properties.DropDownRows = 25
            pCheckedCmb.EnterMoveNextControl = True
        Catch ex As Exception
            MessageBox.Show("[SetItemgGroupMaster]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub 'footware
    ''' <summary>
    ''' Distinct salesman names from billmaster with no blank test, so an empty or NULL salesman
    ''' stored there also becomes an item.
    ''' </summary>
    Public Sub SetBillSalesManMaster(pCheckedCmb As CheckedComboBoxEdit, pCONN As MySqlConnection)
        Dim Dt As New DataTable
        Dim cmd As String = ""
        Try
            pCheckedCmb.Properties.Items.Clear()
            pCheckedCmb.Properties.SeparatorChar = ","c
            cmd = "select distinct salesman from billmaster order by `salesman`;"
            Using Da As New MySqlDataAdapter(cmd, pCONN)
                Da.Fill(Dt)
            End Using
            For Each dr As DataRow In Dt.Rows
                ' The salesman text serves as both value and caption, so the joined EditValue is a
                ' list of names.
                pCheckedCmb.Properties.Items.Add(dr("salesman"), CheckState.Unchecked, True)
            Next
            pCheckedCmb.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pCheckedCmb.Properties.TextEditStyle = TextEditStyles.HideTextEditor
            pCheckedCmb.Properties.ShowDropDown = ShowDropDown.SingleClick
            pCheckedCmb.Properties.SynchronizeEditValueWithCheckedItems = True
            pCheckedCmb.Properties.IncrementalSearch = True
            pCheckedCmb.Properties.DropDownRows = 25
            pCheckedCmb.EnterMoveNextControl = True
        Catch ex As Exception
            MessageBox.Show("[SetBillSalesManMaster]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub 'footware
    ''' <summary>
    ''' readsubitemmaster picks the source: False lists distinct group names from itemmaster, each
    ''' name its own value; True lists subitemgrp rows with trnasid as value and gpname as caption.
    ''' </summary>
    Public Sub SetItemGroupCmbList(pCheckedCmb As CheckedComboBoxEdit, pCONN As MySqlConnection, Optional ByVal readsubitemmaster As Boolean = False)
        Dim Dt As New DataTable
        Dim cmd As String = ""
        Try
            pCheckedCmb.Properties.Items.Clear()
            pCheckedCmb.Properties.SeparatorChar = ","c
            If readsubitemmaster = False Then
                cmd = "select distinct gpname from itemmaster order by `gpname`;"
            Else
                cmd = "select trnasid,gpname from subitemgrp order by `gpname`;"
            End If
            Using Da As New MySqlDataAdapter(cmd, pCONN)
                Da.Fill(Dt)
            End Using
            For Each dr As DataRow In Dt.Rows
                ' The flag is tested again because the two queries return different columns; the
                ' False query has no trnasid column to read.
                If readsubitemmaster = False Then
                    pCheckedCmb.Properties.Items.Add(dr("gpname"), dr("gpname"), CheckState.Unchecked, True)
                Else
                    pCheckedCmb.Properties.Items.Add(dr("trnasid"), dr("gpname"), CheckState.Unchecked, True)
                End If
            Next
            pCheckedCmb.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pCheckedCmb.Properties.TextEditStyle = TextEditStyles.HideTextEditor
            pCheckedCmb.Properties.ShowDropDown = ShowDropDown.SingleClick
            pCheckedCmb.Properties.SynchronizeEditValueWithCheckedItems = True
            pCheckedCmb.Properties.IncrementalSearch = True
            pCheckedCmb.Properties.DropDownRows = 25
            pCheckedCmb.EnterMoveNextControl = True
        Catch ex As Exception
            MessageBox.Show("[SetItemGroupCmbList]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' Gives the same list as SetItemGroupCmbList with readsubitemmaster True: one item per
    ''' subitemgrp row, valued by trnasid and captioned by gpname.
    ''' </summary>
    Public Sub SetItemSubGroupCheckedCombo(pCheckedCmb As CheckedComboBoxEdit, pCONN As MySqlConnection)
        Dim Dt As New DataTable
        Dim cmd As String = ""
        Try
            pCheckedCmb.Properties.Items.Clear()
            pCheckedCmb.Properties.SeparatorChar = ","c
            cmd = "select trnasid, gpname from subitemgrp order by `gpname`;"
            Using Da As New MySqlDataAdapter(cmd, pCONN)
                Da.Fill(Dt)
            End Using
            For Each dr As DataRow In Dt.Rows
                pCheckedCmb.Properties.Items.Add(dr("trnasid"), dr("gpname"), CheckState.Unchecked, True)
            Next
            pCheckedCmb.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pCheckedCmb.Properties.TextEditStyle = TextEditStyles.HideTextEditor
            pCheckedCmb.Properties.ShowDropDown = ShowDropDown.SingleClick
            pCheckedCmb.Properties.SynchronizeEditValueWithCheckedItems = True
            pCheckedCmb.Properties.IncrementalSearch = True
            pCheckedCmb.Properties.DropDownRows = 25
            pCheckedCmb.EnterMoveNextControl = True
        Catch ex As Exception
            MessageBox.Show("[SetItemSubGroupCheckedCombo]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' Single-choice combo of subitemgrp names; only the name is stored, so the caller gets text
    ''' rather than an ID, and no separator or checked-item settings apply.
    ''' </summary>
    Public Sub SetItemSubGroupCombo(comboedit As ComboBoxEdit, pCONN As MySqlConnection)
        Dim Dt As New DataTable
        Dim cmd As String = ""
        Try
            comboedit.Properties.Items.Clear()
            cmd = "select gpname from subitemgrp order by gpname;"
            Using Da As New MySqlDataAdapter(cmd, pCONN)
                Da.Fill(Dt)
            End Using
            For Each dr As DataRow In Dt.Rows
                comboedit.Properties.Items.Add(dr("gpname"))
            Next
            comboedit.Properties.DropDownRows = 25
            comboedit.EnterMoveNextControl = True
        Catch ex As Exception
            MessageBox.Show("[SetItemSubGroupCombo]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning) 'footware
        End Try
    End Sub
    ''' <summary>
    ''' Sizes from sizemst, limited to the groups in GPID when given; GPID is a comma-separated list
    ''' of group IDs, and a blank or whitespace-only GPID loads all sizes.
    ''' </summary>
    Public Sub SetItemSizeCmbList(pCheckedCmb As CheckedComboBoxEdit, pCONN As MySqlConnection, Optional ByVal GPID As String = "")
        Dim Dt As New DataTable
        Dim cmd As String = ""
        ' Starts empty so that, without GPID, the parameter loop below adds nothing.
        Dim gpids() As String = New String() {}
        Try
            pCheckedCmb.Properties.Items.Clear()
            pCheckedCmb.Properties.SeparatorChar = ","c
            If GPID.Trim.Length > 0 Then
                gpids = GPID.Split(","c)
                Dim gpparams As New List(Of String)
                ' One numbered placeholder per listed ID keeps the values out of the SQL text; for
                ' GPID "'4', '9'" the query ends with WHERE GPID IN (@gpid0,@gpid1).
                For gpindex As Integer = 0 To gpids.Length - 1
                    gpparams.Add("@gpid" & gpindex)
                Next
                cmd = "Select TrnasID, SIZE from sizemst WHERE GPID IN (" & String.Join(",", gpparams) & ") order by `SIZE`;" 'footware
            Else
                cmd = "Select TrnasID, SIZE from sizemst order by `SIZE`;" 'footware
            End If

            Using Da As New MySqlDataAdapter(cmd, pCONN)
                For gpindex As Integer = 0 To gpids.Length - 1
                    ' Each part is trimmed of spaces, then of single quotes, so quoted and
                    ' unquoted lists both work: the example binds @gpid0 to 4 and @gpid1 to 9. An
                    ' empty part, as the middle of "4,,9", binds an empty string.
                    Da.SelectCommand.Parameters.AddWithValue("@gpid" & gpindex, gpids(gpindex).Trim.Trim("'"c))
                Next
                Da.Fill(Dt)
            End Using

            For Each dr As DataRow In Dt.Rows
                ' Value is the size's TrnasID and caption the SIZE text, so the checked EditValue
                ' lists IDs.
                pCheckedCmb.Properties.Items.Add(dr("TrnasID"), dr("SIZE"), CheckState.Unchecked, True)
            Next
            pCheckedCmb.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pCheckedCmb.Properties.TextEditStyle = TextEditStyles.HideTextEditor
            pCheckedCmb.Properties.ShowDropDown = ShowDropDown.SingleClick
            pCheckedCmb.Properties.SynchronizeEditValueWithCheckedItems = True
            pCheckedCmb.Properties.IncrementalSearch = True
            pCheckedCmb.Properties.DropDownRows = 25
            pCheckedCmb.EnterMoveNextControl = True
        Catch ex As Exception
            MessageBox.Show("[SetItemSizeCmbList]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' Default mode lists designmaster rows with trnasid as value; loadsublistdesigns True lists
    ''' designs used in item_sub_entry, grouped to one per design, with the design text itself as
    ''' value. Captions are upper-cased in both modes.
    ''' </summary>
    Public Sub SetDesignCheckedCmbList(pCheckedCmb As CheckedComboBoxEdit, pCONN As MySqlConnection, Optional ByVal loadsublistdesigns As Boolean = False)
        Dim Dt As New DataTable
        Dim cmd As String = ""
        Try
            pCheckedCmb.Properties.Items.Clear()
            pCheckedCmb.Properties.SeparatorChar = ","c
            If loadsublistdesigns = False Then
                cmd = "select trnasid as id,upper(design) as design from designmaster order by design;" 'footware
            Else
                ' Here the value is the design as stored while the caption is its upper-case form,
                ' so the two can differ in letter case.
                cmd = "select design as id,upper(design) as design from item_sub_entry group by design order by design;" 'footware
            End If

            Using Da As New MySqlDataAdapter(cmd, pCONN)
                Da.Fill(Dt)
            End Using

            For Each dr As DataRow In Dt.Rows
                ' Both queries alias their columns to id and design, so one loop serves either
                ' mode.
                pCheckedCmb.Properties.Items.Add(dr("id"), dr("design"), CheckState.Unchecked, True)
            Next
            pCheckedCmb.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pCheckedCmb.Properties.TextEditStyle = TextEditStyles.HideTextEditor
            pCheckedCmb.Properties.ShowDropDown = ShowDropDown.SingleClick
            pCheckedCmb.Properties.SynchronizeEditValueWithCheckedItems = True
            pCheckedCmb.Properties.IncrementalSearch = True
            pCheckedCmb.Properties.DropDownRows = 25
            pCheckedCmb.EnterMoveNextControl = True
        Catch ex As Exception
            MessageBox.Show("[SetDesignCheckedCmbList]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' Haste entries from hastemaster, valued by TRNASID and captioned by HasteDesc, sorted by
    ''' description.
    ''' </summary>
    Public Sub SetHateCheckedCmbList(pCheckedCmb As CheckedComboBoxEdit, pCONN As MySqlConnection)
        Dim Dt As New DataTable
        Dim cmd As String = ""
        Try
            pCheckedCmb.Properties.Items.Clear()
            pCheckedCmb.Properties.SeparatorChar = ","c
            cmd = "select `TRNASID` as ID,`HasteDesc` from hastemaster order by `HasteDesc`;"
            Using Da As New MySqlDataAdapter(cmd, pCONN)
                Da.Fill(Dt)
            End Using
            For Each dr As DataRow In Dt.Rows
                pCheckedCmb.Properties.Items.Add(dr("ID"), dr("HasteDesc"), CheckState.Unchecked, True)
            Next
            pCheckedCmb.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pCheckedCmb.Properties.TextEditStyle = TextEditStyles.HideTextEditor
            pCheckedCmb.Properties.ShowDropDown = ShowDropDown.SingleClick
            pCheckedCmb.Properties.SynchronizeEditValueWithCheckedItems = True
            pCheckedCmb.Properties.IncrementalSearch = True
            pCheckedCmb.Properties.DropDownRows = 25
            pCheckedCmb.EnterMoveNextControl = True
        Catch ex As Exception
            ' Like the other loaders after the brand one, this shows a warning icon rather than
            ' the error icon the batch and brand loaders use.
            MessageBox.Show("[SetHateCheckedCmbList]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

End Class
