' Maintains product master rows: it lists itemmaster records in the FLX grid, edits and adds them
' inline, saves each row with its image, deletes rows that nothing references, and writes selected
' rows into the barcodes table for label printing. xShow runs SetCtrl, which loads options and
' column indexes and fills the combo lists; typing in TXT_SERACH then runs LoadProducts to rebuild
' the grid. FLX_AfterEdit drives cell-to-cell movement, duplicate checks and code generation, and
' saves each edited row when CHK_EDIT is on. The connection opened in the constructor, the _fols
' column indexes and the hidden grid columns (TRNASID, ITEM_TEMP, DUPLICATE, IMGPATH, CDNUM) are
' the state shared by every method. SetCtrl must succeed before any grid access, because it
' assigns both _fols and _APPOPTION.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common.Enumerations
Imports DevExpress.XtraEditors
Imports GARRETRA.Common

Public Class xtraItemShort
    ''' <summary>
    ''' One connection serves every query, save and delete on this form. It is opened in the
    ''' constructor and closed only in CloseMe.
    ''' </summary>
    Dim _CONN As MySqlConnection
    ''' <summary>
    ''' Built from the database name. It supplies the connection string and runs the update and
    ''' delete statements and the reference checks used before a delete.
    ''' </summary>
    Dim _Services As RaldaDor.Services.Fetch
    Dim _COMN As New comfunc
    Dim _DATASAVE As New DataSaver
    ''' <summary>
    ''' Set by xShow before SetCtrl runs, and stays zero until then. It is passed to the option
    ''' lookup, the product lister and the barcode printer.
    ''' </summary>
    Dim _COMPANYID As Integer = 0
    ''' <summary>
    ''' Folder where saved product images are copied as &lt;trnasid&gt;&lt;extension&gt;. The hidden
    ''' IMGPATH grid column holds full paths built on it.
    ''' </summary>
    Dim _IMGPATH As String = My.Application.Info.DirectoryPath & "\images\designs"
    ''' <summary>
    ''' Folder scanned for barcode report layouts to fill CMB_LAYOUT. SetCtrl skips the scan when
    ''' the folder does not exist.
    ''' </summary>
    Dim _REP_PATH As String = My.Application.Info.DirectoryPath & "\Reports\ItmCdBarCd"
    'To handle images
    Dim _mousedown As Boolean
    ''' <summary>
    ''' Offset inside PNL_IMAGE where a drag began. MouseMove subtracts it so the panel keeps the
    ''' same point under the cursor.
    ''' </summary>
    Dim _mousepos As Point
    Dim _NEWBMP As Bitmap 'New Bitmap used for resized pic
    Dim _OLDBMP As Bitmap 'PicBox pic which Loaded when program launched
    ''' <summary>
    ''' Created anew for every barcode print in BTN_BARCD_Click.
    ''' </summary>
    Dim _Printer As GARRETRA.Printer.Printer
    ''' <summary>
    ''' Loaded in SetCtrl. When CO_ITMGRP_LISTER is "1", products are unique by name plus group
    ''' rather than name plus design, GPNAME edits trigger the duplicate check, and the saved name
    ''' omits the design.
    ''' </summary>
    Dim _APPOPTION As GARRETRA.Options.GetOption
    ''' <summary>
    ''' Academic year string passed to the option lookup together with the company id.
    ''' </summary>
    Dim _ACYEAR As String = ""

    ''' <summary>
    ''' Holds the FLX column index for each field. The numbers come from SetCtrl, not from the
    ''' declaration order here: GSTSLB is declared after RL_03 but is column 7.
    ''' </summary>
    Private Structure fcol
        Public TRNASID As Integer
        Public SEL As Integer
        Public NLBL As Integer
        Public ITEMNAME As Integer
        Public DESG As Integer
        Public GPNAME As Integer
        Public HSNCODE As Integer
        Public ITCODE As Integer
        Public ITEMRATE As Integer
        Public ITEMSALERATE As Integer
        Public CUT As Integer
        Public PER As Integer
        Public PACK As Integer
        Public RL_01 As Integer
        Public RL_02 As Integer
        Public RL_03 As Integer
        Public GSTSLB As Integer
        Public IMAGE As Integer
        Public ITEM_TEMP As Integer
        Public CDNUM As Integer
        Public DUPLICATE As Integer
        Public IMGPATH As Integer
        Public subgrpcode As Integer
        Public gstrate As Integer
    End Structure
    ''' <summary>
    ''' Every field is zero until SetCtrl assigns the indexes, so any grid access before that would
    ''' hit column 0.
    ''' </summary>
    Dim _fols As fcol


    ''' <summary>
    ''' The form cannot work without the database. If opening fails, an error is shown and Close is
    ''' requested from inside the constructor.
    ''' </summary>
    Public Sub New(ByVal databasename As String)
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call.
        _Services = New RaldaDor.Services.Fetch(databasename)
        ' The connection string comes from the Fetch service built for the given database name.
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        Try
            _CONN.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
        End Try
    End Sub


    ''' <summary>
    ''' Runs from FormClosing. It drops the helper references, disposes the base form and suppresses
    ''' finalization; exceptions there are swallowed. The Finally block closes the shared connection
    ''' even if disposal throws.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _NEWBMP = Nothing
            _OLDBMP = Nothing
            _Services = Nothing
            _COMN = Nothing
            _DATASAVE = Nothing
            _Printer = Nothing
            _APPOPTION = Nothing
            MyBase.Dispose()
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            If Not IsNothing(_CONN) Then
                If _CONN.State <> ConnectionState.Closed Then
                    _CONN.Close()
                End If
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Returns True only if every setup step completes; xShow closes the form otherwise. The order
    ''' matters: options first, because IsProductExist and AfterEdit read _APPOPTION, then the _fols
    ''' indexes, then the grid columns that use them. The combo lists need the open connection.
    ''' </summary>
    Private Function SetCtrl() As Boolean
        SetCtrl = False
        Dim gridColor As Color
        Try
            _APPOPTION = New GARRETRA.Options.GetOption(_COMPANYID, _ACYEAR, _CONN, "defaultsas")
            ' Tab headers are hidden, so pages change only in code: page 0 holds the grid and page
            ' 1 the barcode preview (SASPREV).
            TC_MAIN.ShowHeaderFocus = DevExpress.Utils.DefaultBoolean.False
            TC_MAIN.ShowTabHeader = DevExpress.Utils.DefaultBoolean.False
            TC_MAIN.SelectedTabPageIndex = 0
            ' The image preview panel starts hidden and appears only when the cursor enters the
            ' IMAGE column.
            ShowHideImage(False)
            ' The Cancel item appears only while a new row is being added (see InsertNewRow).
            LCL_CANCEL.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            _Services.SetFlexGridAppearance(Me, gridColor, 0, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter, False)
            ' Each index must be unique and below Cols.Count (24). AfterEdit's "next column" logic
            ' relies on this order, for example HSNCODE 6 to GSTSLB 7.
            With _fols
                .TRNASID = 0
                .SEL = 1
                .NLBL = 2
                .ITEMNAME = 3
                .DESG = 4
                .GPNAME = 5
                .HSNCODE = 6
                .GSTSLB = 7
                .ITCODE = 8
                .ITEMRATE = 9
                .ITEMSALERATE = 10
                .CUT = 11
                .PER = 12
                .PACK = 13
                .RL_01 = 14
                .RL_02 = 15
                .RL_03 = 16
                .IMAGE = 17
                .ITEM_TEMP = 18
                .CDNUM = 19
                .DUPLICATE = 20
                .IMGPATH = 21
                .subgrpcode = 22
                .gstrate = 23
            End With
            With FLX
                .AllowFiltering = True
                .Styles.Normal.Border.Color = _COMN.GetVisualGridBoarderColour
                ' Row 0 is the fixed caption row, so data rows run from 1. Every loop here starts
                ' at 1 for that reason.
                .Rows.Count = 1
                .Rows.Fixed = 1
                ' Twenty-four columns, matching the highest index 23 (gstrate). A new field needs
                ' both a new index and a larger count.
                .Cols.Count = 24
                ' With no fixed columns, TRNASID at index 0 is an ordinary column that is merely
                ' hidden.
                .Cols.Fixed = 0
                .Cols(_fols.TRNASID).Caption = "TRNASID"
                .Cols(_fols.SEL).Caption = "SEL"
                .Cols(_fols.NLBL).Caption = "NO.LBL"
                .Cols(_fols.ITEMNAME).Caption = "PRODUCT"
                .Cols(_fols.DESG).Caption = "DESIGN"
                .Cols(_fols.GPNAME).Caption = "GROUP"
                .Cols(_fols.HSNCODE).Caption = "HSN CODE"
                .Cols(_fols.GSTSLB).Caption = "GST SLAB"
                .Cols(_fols.ITCODE).Caption = "CODE"
                .Cols(_fols.PER).Caption = "PER"
                .Cols(_fols.CUT).Caption = "CUT"
                .Cols(_fols.PACK).Caption = "PACK"
                .Cols(_fols.ITEMRATE).Caption = "P RATE"
                .Cols(_fols.ITEMSALERATE).Caption = "S RATE"
                .Cols(_fols.RL_01).Caption = "RATE 01"
                .Cols(_fols.RL_02).Caption = "RATE 02"
                .Cols(_fols.RL_03).Caption = "RATE 03"
                .Cols(_fols.IMAGE).Caption = "IMAGE"
                .Cols(_fols.ITEM_TEMP).Caption = "ITEM_TEMP"
                .Cols(_fols.CDNUM).Caption = "CDNUM"
                .Cols(_fols.DUPLICATE).Caption = "DUPLICATE"
                .Cols(_fols.IMGPATH).Caption = "IMGPATH"
                .Cols(_fols.subgrpcode).Caption = "SUBGRPCODE"
                .Cols(_fols.gstrate).Caption = "GSTRATE"

                ' A Boolean column renders as a checkbox. The code reads it with GetCellCheck
                ' rather than GetData.
                .Cols(_fols.SEL).DataType = GetType(Boolean)
                .Cols(_fols.NLBL).DataType = GetType(Integer)
                .Cols(_fols.NLBL).Format = "0"
                .Cols(_fols.TRNASID).DataType = GetType(Integer)
                .Cols(_fols.TRNASID).Format = "0"
                .Cols(_fols.TRNASID).Width = 60
                ' TRNASID is hidden. A value of zero marks a row that has not been saved yet;
                ' GetNewRow and SaveData use that to tell inserts from updates.
                .Cols(_fols.TRNASID).Visible = False

                .Cols(_fols.CDNUM).DataType = GetType(Integer)
                .Cols(_fols.CDNUM).Format = "0"
                .Cols(_fols.CDNUM).Width = 60
                ' CDNUM is hidden. It carries the number produced alongside a generated item code
                ' so the insert can store it.
                .Cols(_fols.CDNUM).Visible = False

                .Cols(_fols.CUT).DataType = GetType(Double)
                .Cols(_fols.CUT).Format = "0.000"
                .Cols(_fols.CUT).Width = 50

                .Cols(_fols.PACK).DataType = GetType(Integer)
                .Cols(_fols.PACK).Format = "0"
                .Cols(_fols.PACK).Width = 40

                .Cols(_fols.ITEMRATE).DataType = GetType(Double)
                .Cols(_fols.ITEMRATE).Format = "0.000"
                .Cols(_fols.ITEMRATE).Width = 80

                .Cols(_fols.ITEMSALERATE).DataType = GetType(Double)
                .Cols(_fols.ITEMSALERATE).Format = "0.000"
                .Cols(_fols.ITEMSALERATE).Width = 80

                .Cols(_fols.RL_01).DataType = GetType(Double)
                .Cols(_fols.RL_01).Format = "0.000"
                .Cols(_fols.RL_01).Width = 80

                .Cols(_fols.RL_02).DataType = GetType(Double)
                .Cols(_fols.RL_02).Format = "0.000"
                .Cols(_fols.RL_02).Width = 80

                .Cols(_fols.RL_03).DataType = GetType(Double)
                .Cols(_fols.RL_03).Format = "0.000"
                .Cols(_fols.gstrate).DataType = GetType(Double)
                .Cols(_fols.gstrate).Format = "0.00"
                .Cols(_fols.RL_03).Width = 80

                .Cols(_fols.GSTSLB).Width = 60
                .Cols(_fols.PER).Width = 35
                ' Fixed unit list. LoadProducts maps single-letter stored codes onto these names.
                .Cols(_fols.PER).ComboList = "PCS|MTRS|KG|QTY"
                ' Starts with a single-space entry. This matches the space(1) that LoadProducts
                ' yields for items with no slab and the " " that InsertNewRow writes.
                .Cols(_fols.GSTSLB).ComboList = GetGSTSlabs()

                .Cols(_fols.IMAGE).Width = 50
                ' In C1FlexGrid a ComboList of "..." shows an ellipsis button in the cell.
                ' Clicking it raises CellButtonClick, which opens the image file dialog.
                .Cols(_fols.IMAGE).ComboList = "..."

                .Cols(_fols.ITCODE).Width = 50
                .Cols(_fols.HSNCODE).Width = 70
                .Cols(_fols.DESG).Width = 60
                .Cols(_fols.GPNAME).Width = 90

                .Cols(_fols.SEL).Width = 26
                .Cols(_fols.NLBL).Width = 50

                ' Hidden state columns: ITEM_TEMP keeps the name as loaded so an edit can be
                ' reverted, DUPLICATE locks a row in BeforeEdit, and IMGPATH holds the full image
                ' path.
                .Cols(_fols.ITEM_TEMP).Visible = False
                .Cols(_fols.DUPLICATE).Visible = False
                .Cols(_fols.IMGPATH).Visible = False
                .Cols(_fols.subgrpcode).Visible = True
                .Cols(_fols.gstrate).Visible = True
                .Cols(_fols.ITEMNAME).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                ' Gives the caption cell of SEL a checkbox.
                .SetCellCheck(0, _fols.SEL, C1.Win.C1FlexGrid.CheckEnum.Unchecked)

                ' Fills the GPNAME dropdown from subitemgrp.
                GetProductGrp()

            End With
            ' Layouts are loaded only when the report folder exists. Otherwise CMB_LAYOUT stays
            ' empty and the printer receives an empty layout name.
            If IO.Directory.Exists(_REP_PATH) Then
                _COMN.LoadLayouts(CMB_LAYOUT, _REP_PATH, "", True, False, 0, Nothing, False)
            End If
            SetCtrl = True

        Catch ex As Exception
            SetCtrl = False
            XtraMessageBox.Show("[SetCtrl]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function


    ''' <summary>
    ''' Makes the product name column take the leftover width. It sums the widths of every visible
    ''' column except ITEMNAME and subtracts that plus 20 from the grid width. Example: a 1200-pixel
    ''' grid with 900 pixels of other visible columns gives ITEMNAME 280. Errors are ignored, so a
    ''' failed resize keeps the old widths.
    ''' </summary>
    Private Sub SetColWidth()
        'MAKE NAME COLUMN AS FILL
        Dim tWidth As Integer = 0
        Try
            With FLX
                For i = 0 To .Cols.Count - 1
                    If .Cols(i).Visible Then
                        If Not i = _fols.ITEMNAME Then
                            tWidth = tWidth + .Cols(i).Width
                        End If
                    End If
                Next
                ' The 20-pixel margin leaves room beside the last column.
                .Cols(_fols.ITEMNAME).Width = .Width - tWidth - 20
            End With
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Builds the group dropdown as "|A|B|…|". For example, groups COTTON and SILK give
    ''' "|COTTON|SILK|". In C1FlexGrid a leading pipe makes the list editable, so a group not yet in
    ''' subitemgrp can still be typed.
    ''' </summary>
    Private Sub GetProductGrp()
        Dim Query As String = ""
        Dim iTable As New DataTable
        Dim Lst As String
        Dim iRow As DataRow
        Lst = "|"
        Try
            ' The list is cleared first, so a failed query leaves an empty dropdown instead of a
            ' stale one.
            FLX.Cols(_fols.GPNAME).ComboList = ""
            Query = "select gpname from subitemgrp order by gpname;"
            iTable = _COMN.GetData(Query, _CONN, False)
            For Each iRow In iTable.Rows
                Lst = Lst & iRow("gpname") & "|"
            Next
            FLX.Cols(_fols.GPNAME).ComboList = Lst
        Catch ex As Exception
            XtraMessageBox.Show("[GetProductGrp]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            iTable.Dispose()
        End Try 'End of Get Products Groups
    End Sub

    '--------------------------------------------------- LOAD DATA ---------------------------------------------------------


    Public Sub xShow(ByVal parant As Form, ByVal CompanyID As Integer, ByVal ACYEAR As String)
        ' Company and year are stored before SetCtrl because SetCtrl passes them to the option
        ' lookup.
        Me.Text = "Product Master"
        Me.MdiParent = parant
        _COMPANYID = CompanyID
        _ACYEAR = ACYEAR
        ' The form is shown before SetColWidth because the fill width depends on the grid's
        ' laid-out size.
        If SetCtrl() Then
            TXT_SERACH.Text = ""
            Me.Show()
            SetColWidth()
            TXT_SERACH.SelectAll()
            TXT_SERACH.Focus()
        Else
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Returns " |" followed by each slab and a pipe, in trnasid order. For example, slabs "A" and
    ''' "B" give " |A|B|". On a query error it returns what was built so far, at least " |".
    ''' </summary>
    Private Function GetGSTSlabs() As String
        GetGSTSlabs = " |"
        Dim Query As String = ""
        Dim iTable As New DataTable
        Dim iRow As DataRow
        Try
            Query = "select slab from gstslbmst order by trnasid;"
            iTable = _COMN.GetData(Query, _CONN, False)
            For Each iRow In iTable.Rows
                GetGSTSlabs = GetGSTSlabs & iRow("slab") & "|"
            Next
        Catch ex As Exception
            XtraMessageBox.Show("[GetGSTSlabs]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(iTable) Then iTable.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Turns the slab text chosen in the grid back into its gstslbmst id. It returns 0 when no row
    ''' matches or the query fails, so a blank slab is saved as id 0.
    ''' </summary>
    Private Function GetGSTSlabsID(ByVal gstslab As String) As Integer
        GetGSTSlabsID = 0
        Dim Query As String = ""
        Dim iTable As New DataTable
        Try
            ' The slab text is escaped, and Nothing is treated as an empty string.
            Query = "select trnasid from gstslbmst where (slab='" & MySqlHelper.EscapeString(If(gstslab, "")) & "');"
            iTable = _COMN.GetData(Query, _CONN, False)
            If iTable.Rows.Count > 0 Then
                GetGSTSlabsID = iTable.Rows(0)("trnasid")
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[GetGSTSlabsID]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(iTable) Then iTable.Dispose()
        End Try
    End Function


    ''' <summary>
    ''' Rebuilds the whole grid from the database. RBOPTNS picks the search field: 0 is the display
    ''' name (qname, or itemname when qname is blank), 1 is desg, 2 is itemmaster.gpname.
    ''' CHK_CON_SRCH picks "contains" (%text%) over "starts with" (text%). Every query sorts by desg
    ''' left-padded with zeros to 10 characters, so design "9" becomes "0000000009" and sorts before
    ''' "10".
    ''' </summary>
    Private Function LoadProducts(ByVal SearchText As String) As Boolean
        LoadProducts = False
        Dim Query As String = ""
        Dim iTable As New DataTable
        Dim i As Integer = 0
        ' The search text is escaped once and shared by all six queries; Nothing becomes an empty
        ' string, which matches every row.
        Dim safeText As String = MySqlHelper.EscapeString(If(SearchText, ""))
        Try
            Select Case RBOPTNS.SelectedIndex
                Case 0
                    If CHK_CON_SRCH.Checked Then
                        ' Left joins keep items with no subgroup or GST slab; ifnull turns the
                        ' missing names into a single space.
                        Query = "select itemmaster.*,ifnull(gstslbmst.slab,space(1)) as slab," & _
                                "(case when length(trim(itemmaster.qname))=0 then itemmaster.itemname else itemmaster.qname end) as QUALNAME," & _
                                "ifnull(subitemgrp.gpname,space(1)) as subgrp,ifnull(subitemgrp.gcode,space(1)) as subgrpcode from itemmaster " & _
                                "left join subitemgrp on (subitemgrp.trnasid=itemmaster.subgrpid) left join gstslbmst on " & _
                                "(gstslbmst.trnasid=itemmaster.gst_sgr) where ((case when length(trim(itemmaster.qname))=0 then itemmaster.itemname else itemmaster.qname end) " & _
                                "Like '%" & safeText & "%') order by lpad(itemmaster.desg,10,'0');"
                    Else
                        Query = "select itemmaster.*,ifnull(gstslbmst.slab,space(1)) as slab," & _
                                "(case when length(trim(itemmaster.qname))=0 then itemmaster.itemname else itemmaster.qname end) as QUALNAME," & _
                                "ifnull(subitemgrp.gpname,space(1)) as subgrp,ifnull(subitemgrp.gcode,space(1)) as subgrpcode from itemmaster " & _
                                "left join subitemgrp on (subitemgrp.trnasid=itemmaster.subgrpid) left join gstslbmst on " & _
                                "(gstslbmst.trnasid=itemmaster.gst_sgr) where ((case when length(trim(itemmaster.qname))=0 then itemmaster.itemname else itemmaster.qname end) " & _
                                "Like '" & safeText & "%') order by lpad(itemmaster.desg,10,'0');"
                    End If
                Case 1
                    If CHK_CON_SRCH.Checked Then
                        Query = "select itemmaster.*,ifnull(gstslbmst.slab,space(1)) as slab," & _
                                "(case when length(trim(itemmaster.qname))=0 then itemmaster.itemname else itemmaster.qname end) as QUALNAME," & _
                                "ifnull(subitemgrp.gpname,space(1)) as subgrp,ifnull(subitemgrp.gcode,space(1)) as subgrpcode from itemmaster " & _
                                "left join subitemgrp on (subitemgrp.trnasid=itemmaster.subgrpid) left join gstslbmst on " & _
                                "(gstslbmst.trnasid=itemmaster.gst_sgr) where " & _
                                "(itemmaster.desg Like '%" & safeText & "%') order by lpad(itemmaster.desg,10,'0');"
                    Else
                        Query = "select itemmaster.*,ifnull(gstslbmst.slab,space(1)) as slab," & _
                                "(case when length(trim(itemmaster.qname))=0 then itemmaster.itemname else itemmaster.qname end) as QUALNAME," & _
                                "ifnull(subitemgrp.gpname,space(1)) as subgrp,ifnull(subitemgrp.gcode,space(1)) as subgrpcode from itemmaster " & _
                                "left join subitemgrp on (subitemgrp.trnasid=itemmaster.subgrpid) left join gstslbmst on " & _
                                "(gstslbmst.trnasid=itemmaster.gst_sgr) where " & _
                                "(itemmaster.desg Like '" & safeText & "%') order by lpad(itemmaster.desg,10,'0');"
                    End If
                Case 2
                    If CHK_CON_SRCH.Checked Then
                        Query = "select itemmaster.*,ifnull(gstslbmst.slab,space(1)) as slab," & _
                                "(case when length(trim(itemmaster.qname))=0 then itemmaster.itemname else itemmaster.qname end) as QUALNAME," & _
                                "ifnull(subitemgrp.gpname,space(1)) as subgrp,ifnull(subitemgrp.gcode,space(1)) as subgrpcode from itemmaster " & _
                                "left Join subitemgrp On (subitemgrp.trnasid = itemmaster.subgrpid) left Join gstslbmst On (gstslbmst.trnasid = itemmaster.gst_sgr) " & _
                                "Where (itemmaster.gpname Like '%" & safeText & "%') order by lpad(itemmaster.desg,10,'0');"
                    Else
                        Query = "select itemmaster.*,ifnull(gstslbmst.slab,space(1)) as slab," & _
                                "(case when length(trim(itemmaster.qname))=0 then itemmaster.itemname else itemmaster.qname end) as QUALNAME," & _
                                "ifnull(subitemgrp.gpname,space(1)) as subgrp,ifnull(subitemgrp.gcode,space(1)) as subgrpcode from itemmaster " & _
                                "left join subitemgrp on (subitemgrp.trnasid=itemmaster.subgrpid) left join gstslbmst on " & _
                                "(gstslbmst.trnasid=itemmaster.gst_sgr) where (itemmaster.gpname Like '" & safeText & "%') order by lpad(itemmaster.desg,10,'0');"
                    End If
            End Select
            ' Runs on the shared connection.
            iTable = _COMN.GetData(Query, _CONN, False)

            With FLX
                ' Cutting to the caption row before filling discards every unsaved edit, new row,
                ' SEL tick and label count.
                .Rows.Count = 1
                .BeginUpdate()
                If iTable.Rows.Count > 0 Then
                    ' Grid row i holds table row i-1, because row 0 is the caption row.
                    .Rows.Count = iTable.Rows.Count + 1
                    For Each iRow As DataRow In iTable.Rows
                        i += 1
                        .SetData(i, _fols.TRNASID, iRow("TRNASID"))
                        ' ITEMNAME and ITEM_TEMP both get the display name. ITEM_TEMP stays
                        ' unchanged so AfterEdit and IsProductExist can restore the name, and
                        ' SaveBarcode sends it as qname.
                        .SetData(i, _fols.ITEMNAME, iRow("QUALNAME"))
                        .SetData(i, _fols.ITEM_TEMP, iRow("QUALNAME"))
                        .SetData(i, _fols.ITCODE, iRow("ITCODE"))
                        .SetData(i, _fols.DESG, iRow("DESG"))
                        ' GPNAME shows the subitemgrp name reached through subgrpid, while search
                        ' mode 2 filters on itemmaster.gpname.
                        .SetData(i, _fols.GPNAME, iRow("SUBGRP"))
                        .SetData(i, _fols.HSNCODE, iRow("HSNCODE"))
                        ' Stored unit codes map to the PER list; empty or P shows as PCS. A unit
                        ' the Product master keeps (PCS, MTR...) shows, and is saved back, as it is.
                        Select Case iRow("PER").ToString().ToUpper
                            Case "M"
                                .SetData(i, _fols.PER, "MTRS")
                            Case "Q"
                                .SetData(i, _fols.PER, "QTY")
                            Case "K"
                                .SetData(i, _fols.PER, "KG")
                            Case "", "P"
                                .SetData(i, _fols.PER, "PCS")
                            Case Else
                                .SetData(i, _fols.PER, iRow("PER").ToString().ToUpper)
                        End Select
                        ' Numbers pass through Val and fixed formats, so a stored "12.5" shows as
                        ' "12.500" and a PACK of "3" as "3".
                        .SetData(i, _fols.CUT, Val(iRow("CUT")).ToString("0.000"))
                        .SetData(i, _fols.PACK, Val(iRow("PACK")).ToString("0"))

                        .SetData(i, _fols.ITEMRATE, Val(iRow("ITEMRATE")).ToString("0.000"))
                        .SetData(i, _fols.ITEMSALERATE, Val(iRow("ITEMSALERATE")).ToString("0.000"))

                        .SetData(i, _fols.RL_01, Val(iRow("RL_01")).ToString("0.000"))
                        .SetData(i, _fols.RL_02, Val(iRow("RL_02")).ToString("0.000"))
                        .SetData(i, _fols.RL_03, Val(iRow("RL_03")).ToString("0.000"))
                        .SetData(i, _fols.GSTSLB, iRow("slab"))
                        ' An image value of "default.png" or an empty string both point at the
                        ' default picture in the images folder. Any other value is a file name
                        ' joined to _IMGPATH.
                        If iRow("IMAGE") = "default.png" Or iRow("IMAGE") = "" Then
                            .SetData(i, _fols.IMGPATH, _IMGPATH & "\" & "default.png")
                        Else
                            .SetData(i, _fols.IMGPATH, _IMGPATH & "\" & iRow("IMAGE"))
                        End If
                        ' Each loaded row starts unlocked; only IsProductExist(False) sets the
                        ' flag to 1.
                        .SetData(i, _fols.DUPLICATE, 0)
                        .SetData(i, _fols.subgrpcode, iRow("subgrpcode"))
                        ' The stored rate goes into the gstrate column, which SaveBarcode later
                        ' writes as prate.
                        .SetData(i, _fols.gstrate, iRow("itemvatper"))

                        ' Reloading clears every selection and label count.
                        .SetCellCheck(i, _fols.SEL, C1.Win.C1FlexGrid.CheckEnum.Unchecked)

                        .SetData(i, _fols.NLBL, 0)

                    Next
                    ' The cursor column moves to ITEMNAME only when rows were loaded.
                    .Col = _fols.ITEMNAME
                End If
            End With

        Catch ex As Exception
            LoadProducts = False
            XtraMessageBox.Show("[LoadProducts]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' EndUpdate sits in Finally so the grid repaints even when filling throws.
            FLX.EndUpdate()
            If Not IsNothing(iTable) Then iTable.Dispose()
        End Try
    End Function


    Private Sub xtraItemShort_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Releases the form's resources and closes the shared connection whenever the form closes.
        CloseMe()
    End Sub

    Private Sub BTN_CLOSE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Form-level shortcuts. Each one requires its exact modifier combination, so Shift+F3 does not
    ''' also trigger plain F3.
    ''' </summary>
    Private Sub xtraItemShort_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If Not e.Alt And Not e.Shift And Not e.Control And e.KeyCode = Keys.F3 Then
            TXT_SERACH.SelectAll()
            TXT_SERACH.Focus()
        End If
        If Not e.Alt And e.Shift And Not e.Control And e.KeyCode = Keys.F3 Then
            ' Shift+F3 flips between "contains" and "starts with" search.
            CHK_CON_SRCH.Checked = Not (CHK_CON_SRCH.Checked = True)
            TXT_SERACH.SelectAll()
            TXT_SERACH.Focus()
        End If
        If Not e.Alt And Not e.Shift And e.Control And e.KeyCode = Keys.N Then
            BTN_ADD.PerformClick()
        End If
        ' Escape clicks both BTN_CANCEL and, further down, BTN_BACK. It leaves add mode and
        ' returns from the preview page in one press.
        If Not e.Alt And Not e.Shift And Not e.Control And e.KeyCode = Keys.Escape Then
            BTN_CANCEL.PerformClick()
        End If
        If Not e.Alt And Not e.Shift And e.Control And e.KeyCode = Keys.D Then
            BTN_DEL.PerformClick()
        End If
        If Not e.Alt And Not e.Shift And e.Control And e.KeyCode = Keys.S Then
            BTN_SAVE.PerformClick()
        End If
        If Not e.Alt And Not e.Shift And Not e.Control And e.KeyCode = Keys.F9 Then
            BTN_CLOSE.PerformClick()
        End If
        If Not e.Alt And Not e.Shift And Not e.Control And e.KeyCode = Keys.Escape Then
            BTN_BACK.PerformClick()
        End If
        If Not e.Alt And Not e.Shift And e.Control And e.KeyCode = Keys.P Then
            BTN_BARCD.PerformClick()
        End If
    End Sub

    Private Sub TXT_SERACH_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TXT_SERACH.EditValueChanged
        ' Every change to the search text runs a new database query and rebuilds the grid.
        LoadProducts(TXT_SERACH.Text)
    End Sub

    Private Sub TXT_SERACH_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TXT_SERACH.KeyDown
        ' Up and Down move the grid's current row while focus stays in the search box. The bounds
        ' keep the row between 1 and the last row, never the caption row. Handled stops the text
        ' box from acting on the key itself.
        If Not e.Alt And Not e.Shift And Not e.Control And e.KeyCode = Keys.Up Then
            e.Handled = True
            If FLX.Row > 1 Then FLX.Row -= 1
        End If
        If Not e.Alt And Not e.Shift And Not e.Control And e.KeyCode = Keys.Down Then
            e.Handled = True
            If FLX.Row < FLX.Rows.Count - 1 Then FLX.Row += 1
        End If
        ' Enter moves focus into the grid on the product name column.
        If Not e.Alt And Not e.Shift And Not e.Control And e.KeyCode = Keys.Enter Then
            FLX.Select()
            FLX.Focus()
            FLX.Col = _fols.ITEMNAME
        End If
    End Sub

    ''' <summary>
    ''' Handles each edited column in turn: it checks for duplicates, generates codes, fills
    ''' defaults and moves the cursor to the next cell to edit. Afterwards, if CHK_EDIT is on, the
    ''' row is saved at once.
    ''' </summary>
    Private Sub FLX_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX.AfterEdit
        With FLX
            Select Case e.Col
                Case _fols.ITEMNAME
                    ' The product lister opens with the typed name. A returned row replaces the
                    ' name with its desc1, and ITCODE and TRNASID are reset, so the row is saved
                    ' as a new product.
                    Dim I As New GARRETRA.Listers.xtraProLister(_CONN, ProductManageMode.MASTER)
                    Dim iTable As DataTable = New DataTable
                    Try
                        ' Lister errors are swallowed; the typed name then stays as it is.
                        iTable = I.xShow(Me.MdiParent, .GetDataDisplay(e.Row, _fols.ITEMNAME), _COMPANYID, 0, 0, RateType.SALE, "")
                        If Not IsNothing(iTable) Then
                            If iTable.Rows.Count > 0 Then
                                .SetData(e.Row, _fols.ITEMNAME, iTable.Rows(0)("desc1"))
                                .SetData(e.Row, _fols.ITCODE, "")
                                .SetData(e.Row, _fols.TRNASID, 0)
                            End If
                        End If
                    Catch ex As Exception
                    Finally
                        I = Nothing
                        If Not IsNothing(iTable) Then iTable.Dispose()
                    End Try
                    FLX.Select()
                    FLX.Focus()
                    ' A blank name is refused and the name from ITEM_TEMP is restored.
                    If .GetDataDisplay(e.Row, _fols.ITEMNAME).Trim.Length = 0 Then
                        XtraMessageBox.Show("Product name should be specified.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        .SetData(e.Row, e.Col, .GetDataDisplay(e.Row, _fols.ITEM_TEMP))
                    Else
                        ' Called without a message, so a match only sets DUPLICATE to 1.
                        ' BeforeEdit then locks every column except ITEMNAME and DESG. Both
                        ' branches move the cursor on to DESG.
                        If IsProductExist(False) Then
                            .Col = e.Col + 1
                        Else
                            .Col = e.Col + 1
                        End If
                    End If
                ' A design edit runs the duplicate check with a message; on a duplicate the name
                ' is reverted and the cursor stays put. A row with no code, or one not yet saved,
                ' gets a code from GenerateItemCode, and the cdnum variable passed to it is stored
                ' in CDNUM. The group is defaulted to the product name.
                Case _fols.DESG
                    If Not IsProductExist(True) Then
                        If .GetDataDisplay(e.Row, _fols.ITCODE).Trim.Length = 0 Or Val(.GetDataDisplay(e.Row, _fols.TRNASID)) = 0 Then
                            Dim cdnum As Integer = 0
                            .SetData(e.Row, _fols.ITCODE, _COMN.GenerateItemCode(.GetDataDisplay(e.Row, _fols.ITEMNAME), cdnum, _CONN))
                            .SetData(e.Row, _fols.CDNUM, cdnum)
                            .SetData(e.Row, _fols.GPNAME, .GetDataDisplay(e.Row, _fols.ITEMNAME))
                        Else
                            ' Rows that already have a code and an id keep their group unless it
                            ' is blank.
                            If .GetDataDisplay(e.Row, _fols.GPNAME).Trim.Length = 0 Then
                                .SetData(e.Row, _fols.GPNAME, .GetDataDisplay(e.Row, _fols.ITEMNAME))
                            End If
                        End If
                        .Col = e.Col + 1
                    End If
                Case _fols.GPNAME
                    ' Only in group mode does the group take part in uniqueness, so only then does
                    ' a group edit re-run the duplicate check and code generation. Otherwise the
                    ' cursor simply moves on.
                    If _APPOPTION.CO_ITMGRP_LISTER = "1" Then
                        If Not IsProductExist(True) Then
                            If .GetDataDisplay(e.Row, _fols.ITCODE).Trim.Length = 0 Or Val(.GetDataDisplay(e.Row, _fols.TRNASID)) = 0 Then
                                Dim cdnum As Integer = 0
                                .SetData(e.Row, _fols.ITCODE, _COMN.GenerateItemCode(.GetDataDisplay(e.Row, _fols.ITEMNAME), cdnum, _CONN))
                                .SetData(e.Row, _fols.CDNUM, cdnum)
                            Else
                                If .GetDataDisplay(e.Row, _fols.GPNAME).Trim.Length = 0 Then
                                    .SetData(e.Row, _fols.GPNAME, .GetDataDisplay(e.Row, _fols.ITEMNAME))
                                End If
                            End If
                            .Col = e.Col + 1
                        End If
                    Else
                        .Col = e.Col + 1
                    End If
                Case _fols.HSNCODE
                    ' From HSNCODE (6) to GSTSLB (7).
                    .Col = e.Col + 1
                Case _fols.GSTSLB
                    ' From GSTSLB (7) two columns on to ITEMRATE (9), skipping ITCODE (8), which
                    ' BeforeEdit never lets anyone edit.
                    .Col = e.Col + 2
                Case _fols.SEL
                    ' Ticking a row with no label count sets the count to 1, so a selected row
                    ' prints at least one label. Unticking leaves the count as it is, and the
                    ' cursor does not move.
                    If .GetCellCheck(e.Row, e.Col) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                        If Val(.GetDataDisplay(e.Row, _fols.NLBL)) = 0 Then
                            .SetData(e.Row, _fols.NLBL, 1)
                        End If
                    End If
                Case _fols.IMAGE
                    ' After the image column the cursor goes to the next row's GPNAME. On the last
                    ' row it stays where it is.
                    If e.Row <> .Rows.Count - 1 Then
                        .Row = e.Row + 1
                        .Col = _fols.GPNAME
                    End If
                Case Else
                    ' Any other column advances one to the right, for example RL_03 (16) to IMAGE
                    ' (17).
                    .Col = e.Col + 1
            End Select
        End With
        ' In immediate edit mode every edit except a name edit saves the row at once. A name
        ' change is saved with the next edit, usually DESG.
        If CHK_EDIT.Checked Then
            Select Case e.Col
                Case _fols.ITEMNAME
                Case Else
                    SaveDataNow(e.Row)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' The image panel appears only when a data row's IMAGE cell becomes current and its file
    ''' loads; moving to any other cell hides it. Moves onto the caption row are ignored.
    ''' </summary>
    Private Sub FLX_AfterRowColChange(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles FLX.AfterRowColChange
        If e.NewRange.r1 > 0 Then
            If e.NewRange.c1 = _fols.IMAGE Then
                ShowHideImage(LoadImage(e.NewRange.r1))
            Else
                ShowHideImage(False)
            End If
        End If
    End Sub

    Private Sub FLX_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX.BeforeEdit
        ' Item codes are never typed; they come only from GenerateItemCode.
        If e.Col = _fols.ITCODE Then e.Cancel = True
        ' While BTN_ADD is hidden, only the unsaved row can be edited, and the cursor is pulled
        ' back to it.
        If Not BTN_ADD.Visible Then
            Dim newrow As Integer = GetNewRow()
            If Not e.Row = newrow Then e.Cancel = True
            FLX.Row = newrow
        End If
        ' A row flagged as a duplicate stays locked except for the two fields that decide
        ' uniqueness in design mode, so the user can change them.
        If Not e.Col = _fols.ITEMNAME And Not e.Col = _fols.DESG Then
            If Val(FLX.GetDataDisplay(e.Row, _fols.DUPLICATE)) = 1 Then 'IS DUPLICATE PRODUCT
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enters add mode. An existing unsaved row (TRNASID zero) is reused; otherwise a row is
    ''' appended with zero rates and a blank slab. SetLastAddedData then fills in the name and next
    ''' design from the newest product. The layout switches from New to Cancel, and Delete and
    ''' Barcode stay disabled until cancel or save.
    ''' </summary>
    Private Sub InsertNewRow()
        Dim newrow As Integer = 0
        Try
            newrow = GetNewRow()
            With FLX
                If newrow < 0 Then
                    ' Rows.Add returns the new row; its index becomes the row to fill.
                    newrow = .Rows.Add.Index
                    .SetData(newrow, _fols.TRNASID, 0)
                    .SetData(newrow, _fols.ITCODE, "")
                    .SetData(newrow, _fols.ITEMNAME, "")
                    .SetData(newrow, _fols.ITEM_TEMP, "")
                    .SetData(newrow, _fols.ITEMRATE, 0)
                    .SetData(newrow, _fols.ITEMSALERATE, 0)
                    .SetData(newrow, _fols.PACK, 0)
                    .SetData(newrow, _fols.RL_01, 0)
                    .SetData(newrow, _fols.RL_02, 0)
                    .SetData(newrow, _fols.RL_03, 0)
                    .SetData(newrow, _fols.GSTSLB, " ")
                    .SetData(newrow, _fols.DUPLICATE, 0)
                    ' CUT and PER are copied from the row above so consecutive entries share a
                    ' unit. When the new row is row 1, the row above is the caption row, so the
                    ' defaults 0 and PCS are used instead.
                    If newrow > 1 Then
                        .SetData(newrow, _fols.CUT, .GetData(newrow - 1, _fols.CUT))
                        .SetData(newrow, _fols.PER, .GetData(newrow - 1, _fols.PER))
                    Else
                        .SetData(newrow, _fols.CUT, 0)
                        .SetData(newrow, _fols.PER, "PCS")
                    End If
                    .SetCellCheck(newrow, _fols.SEL, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                    .SetData(newrow, _fols.NLBL, 0)
                End If
                ' The defaults are applied even to a reused row. They replace its name, design,
                ' code and id.
                SetLastAddedData(newrow)
                .Select()
                .Focus()
                .Row = newrow
                .TopRow = newrow
                .Col = _fols.ITEMNAME

                LCL_NEW.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                LCL_CANCEL.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always

                BTN_DEL.Enabled = False
                BTN_BARCD.Enabled = False
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[LoadProducts]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the first data row whose TRNASID reads as zero, or -1 when there is none. Val of a
    ''' blank cell is 0, so an empty id also counts as new.
    ''' </summary>
    Private Function GetNewRow() As Integer
        GetNewRow = -1
        Try
            With FLX
                For i = 1 To .Rows.Count - 1
                    If Val(.GetDataDisplay(i, _fols.TRNASID)) = 0 Then 'FOR NEW DATA THE FIRST MATCH IS SUFFICIENT, SO TRNASID SHOULD BE BLANK.
                        GetNewRow = i
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            GetNewRow = -1
            XtraMessageBox.Show("[GetNewRow]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Private Sub BTN_ADD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_ADD.Click
        InsertNewRow()
    End Sub

    Private Sub BTN_CANCEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_CANCEL.Click
        ' Leaves add mode and restores the New button.
        LCL_NEW.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        LCL_CANCEL.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        Dim newrow As Integer = GetNewRow()
        ' The unsaved row is removed only when it is the last row, as InsertNewRow leaves it.
        ' Example: five products plus a new row gives Rows.Count 7; row 6 is removed and the
        ' cursor goes to row 5. In any other case the selection is cleared and Delete and Barcode
        ' are disabled.
        If newrow = FLX.Rows.Count - 1 Then
            FLX.Rows.Remove(newrow)
            FLX.Row = FLX.Rows.Count - 1
            FLX.Col = _fols.ITEMNAME
            BTN_DEL.Enabled = True
            BTN_BARCD.Enabled = True
        Else
            FLX.Row = -1
            BTN_DEL.Enabled = False
            BTN_BARCD.Enabled = False
        End If
        ' Also runs after every save and delete (see SaveDataNow and BTN_DEL_Click), so it always
        ' resets the add buttons.
        BTN_ADD.Enabled = True
        FLX.Select()
        FLX.Focus()
    End Sub

    ''' <summary>
    ''' Checks the grid's current row, not a parameter, against itemmaster and skips the row's own
    ''' trnasid. Group mode matches itemname and gpname; design mode matches the display name and
    ''' desg. With ShowMsg, a match shows a message, restores the name from ITEM_TEMP when that has
    ''' text, and clears DUPLICATE. Without ShowMsg it only sets DUPLICATE to 1. A query error
    ''' returns True, so callers treat a failed check as a duplicate and skip saving.
    ''' </summary>
    Private Function IsProductExist(ByVal ShowMsg As Boolean) As Boolean
        IsProductExist = True
        Dim Query As String = ""

        Dim trnasid As Integer = FLX(FLX.Row, _fols.TRNASID)
        Dim itmname As String = FLX(FLX.Row, _fols.ITEMNAME)
        Dim itmtemp As String = FLX(FLX.Row, _fols.ITEM_TEMP)
        Dim gpname As String = FLX(FLX.Row, _fols.GPNAME)
        Dim desg As String = FLX(FLX.Row, _fols.DESG)
        ' Read on every call, so a change to the option object affects the next check.
        Dim isGroup As Boolean = IIf(_APPOPTION.CO_ITMGRP_LISTER = "1", True, False)
        Try
            If isGroup Then
                Query = "select * from itemmaster where (itemmaster.itemname='" & MySqlHelper.EscapeString(If(itmname, "")) & "') and (itemmaster.gpname='" & MySqlHelper.EscapeString(If(gpname, "")) & "') and (itemmaster.trnasid<>" & trnasid & ");"
            Else
                Query = "select * from itemmaster where ((case when length(trim(itemmaster.qname))=0 then itemmaster.itemname else itemmaster.qname end)='" & MySqlHelper.EscapeString(If(itmname, "")) & "') and (desg='" & MySqlHelper.EscapeString(If(desg, "")) & "') and (trnasid<>" & trnasid & ");"
            End If
            IsProductExist = _COMN.GetData(Query, _CONN, False).Rows.Count > 0
            If IsProductExist Then
                If ShowMsg Then
                    If isGroup Then
                        ' The message wording depends on whether a new row is being added (BTN_ADD
                        ' hidden) or an existing row is being renamed.
                        If Not BTN_ADD.Visible Then
                            XtraMessageBox.Show(itmname.ToUpper & " already exist with Group. You can't add this product name as new.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            XtraMessageBox.Show(itmname.ToUpper & " already exist. You can't change " & itmtemp.ToUpper & " as " & itmname.ToUpper & " with same Group.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                    Else
                        If Not BTN_ADD.Visible Then
                            XtraMessageBox.Show(itmname.ToUpper & " already exist with Design. You can't add this product name as new.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            XtraMessageBox.Show(itmname.ToUpper & " already exist. You can't change " & itmtemp.ToUpper & " as " & itmname.ToUpper & " with same Design.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                    End If
                    ' A name is restored only when the original is non-blank; a fresh row keeps
                    ' the duplicate name the user typed.
                    If itmtemp.Trim.Length > 0 Then FLX(FLX.Row, _fols.ITEMNAME) = itmtemp
                    FLX(FLX.Row, _fols.DUPLICATE) = 0
                Else
                    FLX(FLX.Row, _fols.DUPLICATE) = 1
                End If
            Else
                FLX(FLX.Row, _fols.DUPLICATE) = 0
            End If
        Catch ex As Exception
            IsProductExist = True
            XtraMessageBox.Show("[IsProductExist]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function


    '------------------------------------------------------------------------------------------------------------------------
    Private Sub xtraItemShort_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Keeps the name column filling the grid whenever the form is resized.
        SetColWidth()
    End Sub

    '-------------------------------------------- SELECT IMAGES -------------------------------------------------------------

    Private Sub FLX_CellButtonClick(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX.CellButtonClick
        ' Only the path in IMGPATH changes here. The file is copied into the images folder later,
        ' by SaveImage during a save.
        Dim sImagePath As String = SelectImage(FLX.GetDataDisplay(e.Row, _fols.IMGPATH))
        FLX(e.Row, _fols.IMGPATH) = sImagePath
        ShowHideImage(LoadImage(e.Row))
    End Sub

    ''' <summary>
    ''' Returns the chosen file, or on cancel the row's existing path, or the default picture's full
    ''' path when the row had none. FilterIndex is 1-based, so 2 preselects JPEG. On an error it
    ''' returns the bare name "default.png" with no folder.
    ''' </summary>
    Private Function SelectImage(ByVal ExistedImage As String) As String
        SelectImage = _IMGPATH & "\" & "default.png"
        Try
            Using dialog As New OpenFileDialog()
                dialog.Multiselect = False
                dialog.RestoreDirectory = True
                dialog.Filter = "PNG (*.png)|*.png|JPEG (*.jpg)|*.jpg|BMP (*.bmp)|*.bmp"
                dialog.FilterIndex = 2
                If dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    SelectImage = dialog.FileName
                Else
                    If ExistedImage.Trim.Length > 0 Then
                        SelectImage = ExistedImage
                    End If
                End If
            End Using
        Catch ex As Exception
            SelectImage = "default.png"
            XtraMessageBox.Show("[SelectImage]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Visibility, enabled state and z-order change together, so a hidden panel cannot catch mouse
    ''' input.
    ''' </summary>
    Private Sub ShowHideImage(ByVal Show As Boolean)
        Try
            PNL_IMAGE.Visible = Show
            PNL_IMAGE.Enabled = Show
            If Show Then
                PNL_IMAGE.BringToFront()
            Else
                PNL_IMAGE.SendToBack()
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[ShowHideImage]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Previews the image at the row's IMGPATH and returns whether it loaded. A blank path returns
    ''' False without a message; a missing or unreadable file shows an error.
    ''' </summary>
    Private Function LoadImage(ByVal iRow As Integer) As Boolean
        LoadImage = False
        Dim fs As System.IO.FileStream = Nothing
        Dim sImagePath As String = FLX.GetDataDisplay(iRow, _fols.IMGPATH)
        Try
            If sImagePath.Trim.Length > 0 Then
                LBL_FNAME.Text = System.IO.Path.GetFileName(sImagePath)
                ' FileMode.Open fails when the file does not exist, and that failure reaches the
                ' Catch block.
                fs = New System.IO.FileStream(sImagePath, System.IO.FileMode.Open)
                Using srcImg As System.Drawing.Image = System.Drawing.Image.FromStream(fs)
                    ' Image.FromStream needs its stream open for the image's whole lifetime.
                    ' Copying into a new Bitmap detaches the preview, so the stream can be
                    ' disposed in Finally and the file is not held open.
                    PIC.Image = New System.Drawing.Bitmap(srcImg)
                End Using
                LoadImage = True
            End If
        Catch ex As Exception
            LoadImage = False
            XtraMessageBox.Show("[LoadImage]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(fs) Then fs.Dispose()
        End Try
    End Function


    '--
    Private Sub PNL_IMAGE_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PNL_IMAGE.MouseDown
        ' Starts a drag and records where in the panel the button went down.
        _mousedown = True
        _mousepos = New Point(e.X, e.Y)
    End Sub

    Private Sub PNL_IMAGE_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PNL_IMAGE.MouseMove
        'drag the image panel
        If _mousedown Then
            ' e is in panel coordinates. Shifting by the press offset, converting to screen and
            ' then to form coordinates moves the panel by the mouse delta. Example: pressed at
            ' (10,10), now at (15,12), so the panel moves 5 right and 2 down.
            PNL_IMAGE.Location = PointToClient(PNL_IMAGE.PointToScreen(New Point(e.X - _mousepos.X, e.Y - _mousepos.Y)))
        End If
    End Sub

    Private Sub PNL_IMAGE_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PNL_IMAGE.MouseUp
        ' Ends the drag, so plain mouse movement no longer moves the panel.
        _mousedown = False
    End Sub

    Private Sub BTN_HIDIMG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_HIDIMG.Click
        ShowHideImage(False)
    End Sub

    Private Sub FLX_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FLX.KeyDown
        If Not e.Alt And Not e.Shift And Not e.Control And e.KeyCode = Keys.Escape Then
            ' Escape inside the grid closes the image preview.
            ShowHideImage(False)
        End If
    End Sub

    'ITEM SAVE ROUTINES
    Private Sub BTN_SAVE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SAVE.Click
        ' Saves the row under the cursor.
        SaveDataNow(FLX.Row)
    End Sub
    ''' <summary>
    ''' Saves one row, then resets the form the same way whether or not the save worked, because the
    ''' result is not used. In immediate edit mode the grid is not reloaded, so in-place editing can
    ''' go on; otherwise it is rebuilt from the search text. The buttons that SaveData disabled are
    ''' enabled again.
    ''' </summary>
    Private Sub SaveDataNow(iRow As Integer)
        Dim Update As Boolean = False
        Me.Cursor = Cursors.WaitCursor
        If SaveData(Update, iRow) Then
        End If
        Me.Cursor = Cursors.Default
        ' Leaves add mode after every save attempt.
        BTN_CANCEL.PerformClick()
        If Not CHK_EDIT.Checked Then LoadProducts(TXT_SERACH.Text)
        BTN_DEL.Enabled = True
        BTN_SAVE.Enabled = True
        BTN_BARCD.Enabled = True
        ' Lets the grid and buttons repaint before control returns.
        System.Windows.Forms.Application.DoEvents()
    End Sub

    'BARCODE
    Private Sub BTN_BARCD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_BARCD.Click
        ' Prints labels only when some ticked row has a count above zero and the grid page is
        ' showing. SaveBarcode fills the barcodes table first, and the printer previews it into
        ' SASPREV on page 1 using the layout named in CMB_LAYOUT.
        If IsAnyProductSelected() Then
            If TC_MAIN.SelectedTabPageIndex = 0 Then
                If SaveBarcode() Then
                    _Printer = New GARRETRA.Printer.Printer(_CONN, PRINTMODEL.ITEM_MST_BARCODE, 0, 0, _COMPANYID)
                    _Printer.ReportLayoutComboboxEdit = CMB_LAYOUT
                    _Printer.ReportLayoutRepxFileName = CMB_LAYOUT.Text
                    If _Printer.ReportPrint(Me.MdiParent, GARRETRA.Common.Enumerations.PrintMethod.PrintPreview, SASPREV, True, 1) Then
                        TC_MAIN.SelectedTabPageIndex = 1
                        SASPREV.Focus()
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds up the label counts of ticked rows. Example: ticked rows with counts 2 and 0 give 2, so
    ''' the result is True; ticks with all counts at zero give False and a message. Counts on
    ''' unticked rows are ignored.
    ''' </summary>
    Private Function IsAnyProductSelected() As Boolean
        IsAnyProductSelected = False
        Dim Total_SEL As Integer = 0
        Try
            With FLX
                For i = 1 To .Rows.Count - 1
                    If .GetCellCheck(i, _fols.SEL) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                        Total_SEL = Total_SEL + Val(.GetDataDisplay(i, _fols.NLBL))
                    End If
                Next
            End With
            IsAnyProductSelected = Total_SEL > 0
            If Not IsAnyProductSelected Then
                XtraMessageBox.Show("There is no product selected or number of label specified to generate Barocode !", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            IsAnyProductSelected = False
            XtraMessageBox.Show("[IsAnyProductSelected]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Private Sub BTN_BACK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_BACK.Click
        ' Returns from the barcode preview page to the grid.
        If TC_MAIN.SelectedTabPageIndex = 1 Then TC_MAIN.SelectedTabPageIndex = 0
    End Sub

    Private Sub BTN_DEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_DEL.Click
        ' Only a data row can be deleted; the caption row and no selection (-1) are skipped.
        Dim rw As Integer = FLX.Row
        If rw > 0 Then
            ' After a delete the grid is reloaded and the same row index is selected again,
            ' clamped to the last row. Example: deleting row 5 of 5 leaves 4 rows, so row 4 is
            ' selected.
            If DeleteData() Then
                BTN_CANCEL.PerformClick()
                LoadProducts(TXT_SERACH.Text)
                If rw > FLX.Rows.Count - 1 Then
                    FLX.Row = FLX.Rows.Count - 1
                Else
                    FLX.Row = rw
                End If
            End If
        End If
    End Sub

    '-------------------------------------------------------- SAVE DATA ---------------------------------------------------------------
    Private Function SaveData(ByRef Update As Boolean, ByRef ID As Integer) As Boolean
        ' Reads every field from the grid's current row. The ID argument is only written. The name
        ' stored as BNAME is the upper-cased product name in group mode; otherwise it is "DESIGN
        ' NAME", so design "101" and "Silk Saree" give "101 SILK SAREE", and a blank design gives
        ' "SILK SAREE". A duplicate blocks the save and puts the cursor back on the name.
        SaveData = False
        Dim row As Integer = FLX.Row
        Dim BNAME As String = ""

        Dim irate As Double = Val(FLX.GetDataDisplay(row, _fols.ITEMRATE))
        Dim isalerate As Double = Val(FLX.GetDataDisplay(row, _fols.ITEMSALERATE))
        Dim cut As Double = Val(FLX.GetDataDisplay(FLX.Row, _fols.CUT))
        Dim per As String = FLX.GetDataDisplay(FLX.Row, _fols.PER)
        Dim itcode As String = FLX.GetDataDisplay(FLX.Row, _fols.ITCODE)
        Dim cdnum As Integer = Val(FLX.GetDataDisplay(FLX.Row, _fols.CDNUM))
        Dim trnasid As Integer = Val(FLX.GetDataDisplay(FLX.Row, _fols.TRNASID))
        Dim itemname As String = FLX.GetDataDisplay(FLX.Row, _fols.ITEMNAME).Trim.ToUpper
        Dim desg As String = FLX.GetDataDisplay(row, _fols.DESG).Trim.ToUpper
        Dim rl_01 As Double = Val(FLX.GetDataDisplay(row, _fols.RL_01))
        Dim rl_02 As Double = Val(FLX.GetDataDisplay(row, _fols.RL_02))
        Dim rl_03 As Double = Val(FLX.GetDataDisplay(row, _fols.RL_03))
        ' The slab id is looked up before the Try block, so a lookup failure shows its own message
        ' and saves id 0.
        Dim gstid As Integer = GetGSTSlabsID(FLX.GetDataDisplay(row, _fols.GSTSLB))
        ' The image value sent with the insert or update is replaced by the final image update
        ' below once the save succeeds.
        Dim img As String = FLX.GetDataDisplay(row, _fols.IMAGE)
        Dim gpname As String = FLX.GetDataDisplay(row, _fols.GPNAME).Trim.ToUpper
        Dim hsn As String = FLX.GetDataDisplay(row, _fols.HSNCODE).Trim.ToUpper
        Dim gstRate As Double = 0

        Try
            If _APPOPTION.CO_ITMGRP_LISTER = "1" Then
                BNAME = FLX.GetDataDisplay(FLX.Row, _fols.ITEMNAME).Trim.ToUpper
            Else
                BNAME = (FLX.GetDataDisplay(FLX.Row, _fols.DESG).Trim & " " & FLX.GetDataDisplay(FLX.Row, _fols.ITEMNAME).Trim).Trim.ToUpper
            End If
            With FLX
                If Not IsProductExist(True) Then
                    ' Buttons are disabled during the save; SaveDataNow enables them again
                    ' afterwards.
                    BTN_ADD.Enabled = False
                    BTN_DEL.Enabled = False
                    BTN_SAVE.Enabled = False
                    BTN_BARCD.Enabled = False
                    System.Windows.Forms.Application.DoEvents()

                    ' The rate is parsed from the slab text by removing "GST" and "%". Example:
                    ' "GST 12%" becomes "12" and then 12; a blank slab gives 0.
                    gstRate = Val(FLX.GetDataDisplay(row, _fols.GSTSLB).Replace("GST", "").Replace("%", "").Trim)

                    ' A zero id means an insert. An item code already taken in itemmaster is
                    ' regenerated first.
                    If trnasid = 0 Then
                        Update = False
                        If _COMN.IsEntryExist("itemmaster", "trnasid", "itcode", itcode, _CONN, "") > 0 Then
                            itcode = _COMN.GenerateItemCode(itemname, cdnum, _CONN)
                        End If
                        SaveData = _DATASAVE.SaveProductMaster(BNAME, " ", irate, isalerate, cut, per, itcode, cdnum, trnasid, _CONN, itemname, desg, rl_01, rl_02, rl_03, 0.0, 0.0, "", "", "", img, gpname, hsn, gstid, gstRate)
                    Else
                        Update = True
                        SaveData = _DATASAVE.UpdateProductMaster(trnasid, BNAME, " ", irate, isalerate, cut, per, _CONN, itemname, desg, rl_01, rl_02, rl_03, 0.0, 0.0, img, gpname, hsn, gstid, gstRate)
                    End If
                    ' After a successful save, trnasid is written back to the grid so the row no
                    ' longer counts as new. It is also used to name the copied image and to key
                    ' the image update. The return value then depends on that final update.
                    If SaveData Then
                        ID = trnasid
                        .SetData(row, _fols.TRNASID, trnasid)
                        Dim IMG_NAME As String = SaveImage(trnasid, row)
                        SaveData = _Services.ExecuteQuery("update itemmaster set image='" & MySqlHelper.EscapeString(If(IMG_NAME, "")) & "' where (trnasid=" & trnasid & "); commit;", True, _CONN)
                    End If
                Else
                    ' On a duplicate nothing is written. ID receives the row index, and the cursor
                    ' returns to the name.
                    .Col = _fols.ITEMNAME
                    ID = row
                End If
            End With
        Catch ex As Exception
            SaveData = False
            XtraMessageBox.Show("[SaveData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Copies the row's image into the images folder as &lt;trnasid&gt;&lt;extension&gt;, for
    ''' example id 57 with "C:\pics\a.jpg" gives 57.jpg, and returns only that file name.
    ''' LoadProducts later joins it back to _IMGPATH. Any failure returns "default.png".
    ''' </summary>
    Private Function SaveImage(ByVal TRNID As Integer, ByVal iRow As Integer) As String
        SaveImage = ""
        Dim SourceFilePath As String = FLX.GetDataDisplay(iRow, _fols.IMGPATH)
        Dim TargetFilePath As String = ""
        Dim FullPath As String = ""
        Try
            FullPath = TRNID.ToString & System.IO.Path.GetExtension(SourceFilePath)
            TargetFilePath = _IMGPATH & "\" & FullPath
            If SourceFilePath.Trim.Length = 0 Then
                SourceFilePath = _IMGPATH & "\" & "default.png"
            End If
            ' When the source already is the target, for example an unchanged image loaded as
            ' 57.jpg, nothing is copied. Without this check, deleting the target would remove the
            ' source itself.
            If String.Equals(System.IO.Path.GetFullPath(SourceFilePath), System.IO.Path.GetFullPath(TargetFilePath), StringComparison.OrdinalIgnoreCase) Then
                SaveImage = FullPath
            ElseIf Not System.IO.File.Exists(TargetFilePath) Then
                System.IO.File.Copy(SourceFilePath, TargetFilePath, False)
                SaveImage = FullPath
            Else
                ' An existing target is deleted and then replaced.
                System.IO.File.Delete(TargetFilePath)
                System.IO.File.Copy(SourceFilePath, TargetFilePath, True)
                SaveImage = FullPath
            End If
        Catch ex As Exception
            SaveImage = "default.png"
        End Try
    End Function

    ''' <summary>
    ''' Replaces the barcodes table with one row per label. A ticked row with count 3 gives three
    ''' identical tuples. Both barcode and qcode take the item code, qname the name as loaded, bcode
    ''' the subgroup code, mrp RATE 02 and prate the gst rate. The table is emptied first, so it
    ''' only ever holds the latest batch.
    ''' </summary>
    Private Function SaveBarcode() As Boolean
        SaveBarcode = False
        Dim _sql As String = ""
        Dim QUERY As String = ""
        Dim VALUES As String = ""
        Dim num_of_lbl As Integer = 0
        Try
            QUERY = "insert into barcodes (desc1,srate,barcode,desg,qcode,cut,qname,grpname,bcode,mrp,prate) values " & vbCrLf
            With FLX
                For i = 1 To .Rows.Count - 1
                    If .GetCellCheck(i, _fols.SEL) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                        If Val(.GetDataDisplay(i, _fols.NLBL)) > 0 Then
                            num_of_lbl = Val(.GetDataDisplay(i, _fols.NLBL))
                            Dim desg1 As String = (.GetDataDisplay(i, _fols.DESG).Trim & " " & .GetDataDisplay(i, _fols.ITEMNAME).Trim).ToUpper
                            Dim srate As Double = Val(.GetDataDisplay(i, _fols.ITEMSALERATE))
                            Dim bcode As String = .GetDataDisplay(i, _fols.ITCODE)
                            Dim desg As String = .GetDataDisplay(i, _fols.DESG)
                            Dim qcode As String = .GetDataDisplay(i, _fols.ITCODE)
                            Dim cut As Double = Val(.GetDataDisplay(i, _fols.CUT))
                            Dim bname As String = .GetDataDisplay(i, _fols.ITEM_TEMP)
                            Dim grpname As String = .GetDataDisplay(i, _fols.GPNAME)
                            Dim grpcode As String = .GetDataDisplay(i, _fols.subgrpcode)
                            Dim mrp As Double = .GetDataDisplay(i, _fols.RL_02)
                            Dim gstrate As Double = .GetDataDisplay(i, _fols.gstrate)
                            For j = 1 To num_of_lbl
                                ' Every tuple ends with "),", followed by a line break added on
                                ' the next line.
                                VALUES = VALUES & "('" & MySqlHelper.EscapeString(If(desg1, "")) & "'," & srate & ",'" & MySqlHelper.EscapeString(If(bcode, "")) & "','" & MySqlHelper.EscapeString(If(desg, "")) & "','" & MySqlHelper.EscapeString(If(qcode, "")) & "'," & cut & ",'" & MySqlHelper.EscapeString(If(bname, "")) & "','" & MySqlHelper.EscapeString(If(grpname, "")) & "','" & MySqlHelper.EscapeString(If(grpcode, "")) & "'," & mrp & "," & gstrate & "),"
                                VALUES = VALUES & vbCrLf
                            Next
                        End If
                    End If
                Next
            End With
            If VALUES.Trim.Length > 0 Then
                ' The delete runs only when at least one tuple was built; otherwise the old
                ' barcodes stay and the result is False.
                _sql = "delete from barcodes; commit;" & vbCrLf
                ' Dropping the last three characters removes the final comma and line break, so
                ' "(…),\r\n" ends as "(…)".
                VALUES = Mid(VALUES, 1, VALUES.Length - 3)
                _sql = _sql & QUERY & VALUES & "; commit;"
                SaveBarcode = _Services.ExecuteQuery(_sql, True, _CONN)
            End If
        Catch ex As Exception
            SaveBarcode = False
            XtraMessageBox.Show("[SaveBarcode]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Deletes the current row's product, but only after the reference checks pass and the user
    ''' confirms. Button2 makes No the default answer.
    ''' </summary>
    Private Function DeleteData() As Boolean
        DeleteData = False
        Dim _sql As String = ""
        Dim trnasid As Integer = Val(FLX.GetDataDisplay(FLX.Row, _fols.TRNASID))
        Try
            If SearchItemtransactions(trnasid) Then
                If XtraMessageBox.Show("Are you sure you want to delete this Product.", My.Application.Info.Title + " - Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    _sql = "delete from itemmaster where (trnasid=" & trnasid & "); commit;"
                    DeleteData = _Services.ExecuteQuery(_sql, True, _CONN)
                End If
            End If
        Catch ex As Exception
            DeleteData = False
            XtraMessageBox.Show("[DeleteData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when the id is absent from btrans.itemcode, ctrans.itemcode,
    ''' item_sub.parent_itm_id and item_sub.item_id. The checks run in that order and stop at the
    ''' first table that holds the id, with a message naming it. An EntryExist result of zero or
    ''' below counts as absent.
    ''' </summary>
    Private Function SearchItemtransactions(ByVal ID As Integer) As Boolean
        SearchItemtransactions = False
        Try
            If _Services.EntryExist("btrans", "itemcode", ID, _CONN, False) <= 0 Then
                If _Services.EntryExist("ctrans", "itemcode", ID, _CONN, False) <= 0 Then
                    If _Services.EntryExist("item_sub", "parent_itm_id", ID, _CONN, False) <= 0 Then
                        If _Services.EntryExist("item_sub", "item_id", ID, _CONN, False) <= 0 Then
                            SearchItemtransactions = True
                        Else
                            SearchItemtransactions = False
                            XtraMessageBox.Show("Could not delete this Product. It is transacting as ingredient.", My.Application.Info.Title + " - Could not delete", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                        End If
                    Else
                        SearchItemtransactions = False
                        XtraMessageBox.Show("Could not delete this Product. It is transacting as parant ingredient.", My.Application.Info.Title + " - Could not delete", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                    End If
                Else
                    SearchItemtransactions = False
                    XtraMessageBox.Show("Could not delete this Product. It is transacting with Challans.", My.Application.Info.Title + " - Could not delete", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                End If
            Else
                SearchItemtransactions = False
                XtraMessageBox.Show("Could not delete this Product. It is transacting with Bills.", My.Application.Info.Title + " - Could not delete", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            End If
        Catch ex As Exception
            SearchItemtransactions = False
            XtraMessageBox.Show("[SearchItemtransactions]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Prefills a new row from the product with the highest trnasid: the same display name, and the
    ''' next design when the last design is numeric. Example: "245" gives 246, and "A12" gives a
    ''' blank design. Code and id are reset so the row stays unsaved. When itemmaster is empty, the
    ''' defaults from InsertNewRow remain.
    ''' </summary>
    Private Sub SetLastAddedData(ByVal NewRow As Integer)
        Dim Query As String = ""
        Dim iTable As New DataTable
        Try
            Query = "select (case when length(trim(itemmaster.qname))=0 then itemmaster.itemname else itemmaster.qname end) as itemname,itemmaster.desg " & _
                    "from itemmaster where itemmaster.trnasid in (select max(itemmaster.trnasid) from itemmaster);"
            iTable = _COMN.GetData(Query, _CONN, False)
            If iTable.Rows.Count > 0 Then
                With FLX
                    .SetData(NewRow, _fols.ITEMNAME, iTable.Rows(0)("itemname"))
                    .SetData(NewRow, _fols.ITCODE, "")
                    ' IIf evaluates both branches, but Val on a non-numeric design just returns 0,
                    ' so that branch cannot throw.
                    .SetData(NewRow, _fols.DESG, IIf(IsNumeric(iTable.Rows(0)("desg")), Val(iTable.Rows(0)("desg")) + 1, ""))
                    .SetData(NewRow, _fols.TRNASID, 0)
                End With
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[SetLastAddedData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            iTable.Dispose()
        End Try
    End Sub

End Class
