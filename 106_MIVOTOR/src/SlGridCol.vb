' Defines a DataGridView text-box column that carries many extra per-column settings: the value
' type, picklist source and link tables, update and add/delete values, query arrays, footer type,
' validation and default text. Most settings live in fields, many of them public. Each is also
' reachable through a property with a different name that reads and writes the same field without
' checks. The Clone override copies these settings onto the new column after the base clone,
' because the base class copies only its own properties. SetWidth is the one setter that also
' changes base state, and Value reads the cell through the owning SLGrid held in oGrid.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports JCS.Components.NeroBar
Imports Xceed.Grid
Imports Xceed.Grid.Reporting
Imports Xceed.Grid.Animation
Imports Xceed.Zip
Imports System.Design
Imports Xceed.Grid.DataCardControls
Imports ExtendedControls

''' <summary>
''' A setting can be changed through either the public field or its property, such as cSrcTbl and
''' SourceTbl, since each property only wraps its field.
''' </summary>
Public Class SlGridCol
    Inherits DataGridViewTextBoxColumn

    ''' <summary>
    ''' These three enums start at 1, so a field of these types left at its zero default would match
    ''' no named member; each field below of these types is given an explicit starting value.
    ''' </summary>
    Public Enum COLTYPE
        CHARACTER = 1
        NUMERIC = 2
        DATETIME = 3
    End Enum
    Public Enum QRYLNK
        YES = 1
        NO = 2
    End Enum
    Public Enum YESNO
        YES = 1
        NO = 2
    End Enum
    ''' <summary>
    ''' Only InitializeComponent creates it, so Dispose checks it for Nothing before disposing it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        ' Runs the parameterless constructor first so the cQry row is set up, then adds the column
        ' to the given container, which disposes it along with its other components; a Nothing
        ' container throws at the Add call.
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        Container.Add(Me)

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Releases the private container only on an explicit Dispose, not during finalization, and
        ' does so before the base class cleans up its own state.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
    End Sub

    ''' <summary>
    ''' Read and written only through GridCellType; new columns start as CHARACTER.
    ''' </summary>
    Private cCellType As COLTYPE = COLTYPE.CHARACTER
    ''' <summary>
    ''' Private, reached through SaveToFld; Clone copies the field directly.
    ''' </summary>
    Private cSaveToFld As String = ""
    Public cSrcTbl As String = ""   '                <- Source table for picklist
    Public cSrcTblIdFld As String = "" '          <- Source table primary key field
    Public cSrcDefFld As String = "" '                 <- Source table description field
    Public cParentLnkFld As String = "" '           <- Column name which is equivalent of parent table primary key field

    ''only used in link grids
    Public cParentSaveLnkFld As String = "" '           <- Column name which is equivalent of parent table primary key field
    ''' <summary>
    ''' Also reached through the Whn property, which is what Clone uses to copy it.
    ''' </summary>
    Public cWhen As Class1.Whn = Class1.Whn.NONE
    Public cEditable As YESNO = YESNO.YES
    ''' <summary>
    ''' Exposed as FooterTypes and starts as NONE.
    ''' </summary>
    Public mFooterType As Class1.FooterType = Class1.FooterType.NONE
    Public cSGForm As String = ""
    Public bIsSGFrmFld As Boolean = False
    Public cSGSaveToFld As String = ""
    Public lReadOnly As Boolean = False
    Public cHeaderText As String = ""
    Public cField As String = ""
    Public cFormat As String = ""
    ''' <summary>
    ''' The stored width that Clone copies. The base Width is copied by the base Clone.
    ''' </summary>
    Public nWidth As Integer = 100
    Public cDummy As String = "N"
    Public cQryLnk As QRYLNK = QRYLNK.NO
    ''' <summary>
    ''' Jagged arrays, where each row is its own string array. aQryLink stays Nothing until
    ''' assigned, while the constructor gives cQry one row.
    ''' </summary>
    Public aQryLink As String()()
    Public cQry As String()()
    Public cLnkTbl1 As String = ""
    Public cLnkDefFld1 As String = ""
    Public cLnkIdFld1 As String = ""
    Public cFilterCond As String = ""
    Public cUpdtTbl As String = ""
    Public cUpdtFld As String = ""
    Public cAddOp As String = ""
    Public cDelOp As String = ""
    Public cAddVal As String = ""
    Public cDelVal As String = ""
    Public cBaseUpdtLnkFld As String = ""
    Public cRequired As Class1.Required = Class1.Required.NO
    Public cEnable As YESNO = YESNO.YES
    Public cOnLineMaster As String = ""
    ''' <summary>
    ''' Clone does not copy this reference, and Value throws a NullReferenceException while it is
    ''' Nothing.
    ''' </summary>
    Public oGrid As SLGrid
    Public cValid As String = ""
    Public cFireString As String = ""
    Public ObjType As Class1.DOCLIST
    ''' <summary>
    ''' Private, reached only through SubGrdLnkId and SubGrdLnkTbl, which Clone uses to copy them.
    ''' </summary>
    Private cSubGrdLnkId As String = ""
    Private cSubGrdLnkTbl As String = ""
    ''' <summary>
    ''' Unlike the other string fields it has no initializer, so it holds Nothing rather than an
    ''' empty string until set.
    ''' </summary>
    Public cDefValue As String

    Public Sub New()
        MyBase.New()
        ' TypeName returns "Nothing" for a null reference, and cQry has no initializer, so each
        ' new column gets a one-element array whose row holds four empty strings; code can then
        ' read cQry(0)(0) through cQry(0)(3) without a null check.
        If TypeName(cQry) = "Nothing" Then
            ReDim cQry(0)
            cQry(0) = New String() {"", "", "", ""}
        End If
    End Sub

    ''' <summary>
    ''' Builds the copy through MyBase.Clone, so the base column state carries over, and the
    ''' base properties set below (HeaderText, ToolTipText, ReadOnly) are then set again.
    ''' </summary>
    Public Overrides Function Clone() As Object
        ' The cast holds because the base clone builds an object of this column's own runtime type
        ' through New(), so the copy briefly has its own fresh cQry row before it is replaced
        ' below.
        Dim newCol As SlGridCol = CType(MyBase.Clone(), SlGridCol)
        ' Copies through the Whn property, which writes cWhen on the copy.
        newCol.Whn = Whn
        newCol.cCellType = cCellType
        newCol.cSaveToFld = cSaveToFld
        newCol.cSrcTbl = cSrcTbl
        newCol.cSrcTblIdFld = cSrcTblIdFld
        newCol.cSrcDefFld = cSrcDefFld
        newCol.cParentLnkFld = cParentLnkFld
        newCol.ParentSaveLnkFld = ParentSaveLnkFld
        newCol.cHeaderText = cHeaderText
        newCol.cField = cField
        newCol.cFormat = cFormat
        newCol.nWidth = nWidth
        ' HeaderText is taken from cHeaderText, not from this column's HeaderText, so a column
        ' shown as "Qty" whose cHeaderText is still "" yields a clone with a blank header.
        newCol.HeaderText = cHeaderText
        newCol.ToolTipText = Me.ToolTipText
        newCol.cRequired = cRequired
        newCol.cEnable = cEnable
        newCol.cQryLnk = cQryLnk
        newCol.cDummy = cDummy
        ' Arrays are reference types, so the copy shares these same aQryLink and cQry arrays,
        ' and changes to their rows show in both columns.
        newCol.aQryLink = aQryLink
        newCol.cQry = cQry
        newCol.cLnkDefFld1 = cLnkDefFld1
        newCol.cLnkIdFld1 = cLnkIdFld1
        newCol.cLnkTbl1 = cLnkTbl1
        newCol.cFilterCond = cFilterCond
        newCol.cUpdtFld = cUpdtFld
        newCol.cUpdtTbl = cUpdtTbl
        newCol.cAddOp = cAddOp
        newCol.cDelOp = cDelOp
        newCol.cAddVal = cAddVal
        newCol.cDelVal = cDelVal
        newCol.cBaseUpdtLnkFld = cBaseUpdtLnkFld
        newCol.cValid = cValid
        newCol.cFireString = cFireString
        newCol.cEditable = cEditable
        newCol.Editable = cEditable
        newCol.SGForm = cSGForm
        newCol.IsSGFrmFld = bIsSGFrmFld
        newCol.SGSaveToFld = cSGSaveToFld
        newCol.SubGrdLnkId = cSubGrdLnkId
        newCol.SubGrdLnkTbl = cSubGrdLnkTbl
        newCol.FooterTypes = mFooterType
        ' ReadOnly likewise comes from lReadOnly, so a column made read-only only through the base
        ' ReadOnly property, with lReadOnly still False, yields an editable clone.
        newCol.ReadOnly = lReadOnly
        newCol.cOnLineMaster = cOnLineMaster
        newCol.ObjType = ObjType
        newCol.cDefValue = cDefValue
        Return newCol
    End Function

    Public Property GridCellType() As COLTYPE
        Get
            Return cCellType
        End Get
        Set(ByVal value As COLTYPE)
            cCellType = value
        End Set
    End Property

    Public Property Whn() As Class1.Whn
        Get
            Return cWhen
        End Get
        Set(ByVal value As Class1.Whn)
            cWhen = value
        End Set
    End Property

    Public Property SaveToFld() As String
        Get
            Return cSaveToFld
        End Get
        Set(ByVal value As String)
            cSaveToFld = value
        End Set
    End Property

    Public Property SourceTbl() As String
        Get
            Return cSrcTbl
        End Get
        Set(ByVal value As String)
            cSrcTbl = value
        End Set
    End Property

    Public Property SourcTblIdFld() As String
        Get
            Return cSrcTblIdFld
        End Get
        Set(ByVal value As String)
            cSrcTblIdFld = value
        End Set
    End Property

    Public Property SourceTblDefFld() As String
        Get
            Return cSrcDefFld
        End Get
        Set(ByVal value As String)
            cSrcDefFld = value
        End Set
    End Property

    Public Property ParentLnkFld() As String
        Get
            Return cParentLnkFld
        End Get
        Set(ByVal value As String)
            cParentLnkFld = value
        End Set
    End Property

    Public Property ParentSaveLnkFld() As String
        Get
            Return cParentSaveLnkFld
        End Get
        Set(ByVal value As String)
            cParentSaveLnkFld = value
        End Set
    End Property

    ''' <summary>
    ''' Wraps cEditable, which starts as YES; setting it does not touch the base ReadOnly property
    ''' or lReadOnly.
    ''' </summary>
    Public Property Editable() As YESNO
        Get
            Return cEditable
        End Get
        Set(ByVal value As YESNO)
            cEditable = value
        End Set
    End Property

    Public Property FooterTypes() As Class1.FooterType
        Get
            Return mFooterType
        End Get
        Set(ByVal value As Class1.FooterType)
            mFooterType = value
        End Set
    End Property

    Public Property SGForm() As String
        Get
            Return cSGForm
        End Get
        Set(ByVal value As String)
            cSGForm = value
        End Set
    End Property

    Public Property IsSGFrmFld() As Boolean
        Get
            Return bIsSGFrmFld
        End Get
        Set(ByVal value As Boolean)
            bIsSGFrmFld = value
        End Set
    End Property

    Public Property SGSaveToFld() As String
        Get
            Return cSGSaveToFld
        End Get
        Set(ByVal value As String)
            cSGSaveToFld = value
        End Set
    End Property

    ''' <summary>
    ''' Setting it leaves the base HeaderText unchanged; Clone is where cHeaderText is copied into
    ''' the clone's HeaderText.
    ''' </summary>
    Public Property HeaderCaption() As String
        Get
            Return cHeaderText
        End Get
        Set(ByVal value As String)
            cHeaderText = value
        End Set
    End Property

    Public Property Field() As String
        Get
            Return cField
        End Get
        Set(ByVal value As String)
            cField = value
        End Set
    End Property

    Public Property Format() As String
        Get
            Return cFormat
        End Get
        Set(ByVal value As String)
            cFormat = value
        End Set
    End Property

    ''' <summary>
    ''' The setter stores the value and also sets the base Width, so both match right after a set:
    ''' SetWidth = 150 gives Width 150. Resizing through Width alone does not update nWidth, so
    ''' after a drag to 200, SetWidth still reads 150. A value below the base MinimumWidth makes the
    ''' Width assignment throw after nWidth is already stored.
    ''' </summary>
    Public Property SetWidth() As Integer
        Get
            Return nWidth
        End Get
        Set(ByVal value As Integer)
            nWidth = value
            Me.Width = nWidth
        End Set
    End Property

    ''' <summary>
    ''' Wraps cDummy with no check, so any string is accepted, not only the "N" default.
    ''' </summary>
    Public Property DummyCOl() As String
        Get
            Return cDummy
        End Get
        Set(ByVal value As String)
            cDummy = value
        End Set
    End Property

    Public Property QueryLink() As QRYLNK
        Get
            Return cQryLnk
        End Get
        Set(ByVal value As QRYLNK)
            cQryLnk = value
        End Set
    End Property

    Public Property LnkTbl1() As String
        Get
            Return cLnkTbl1
        End Get
        Set(ByVal value As String)
            cLnkTbl1 = value
        End Set
    End Property

    Public Property LnkDefFld1() As String
        Get
            Return cLnkDefFld1
        End Get
        Set(ByVal value As String)
            cLnkDefFld1 = value
        End Set
    End Property

    Public Property LnkIdFld1() As String
        Get
            Return cLnkIdFld1
        End Get
        Set(ByVal value As String)
            cLnkIdFld1 = value
        End Set
    End Property

    Public Property FilterCondition() As String
        Get
            Return cFilterCond
        End Get
        Set(ByVal value As String)
            cFilterCond = value
        End Set
    End Property

    Public Property UpdtTbl() As String
        Get
            Return cUpdtTbl
        End Get
        Set(ByVal value As String)
            cUpdtTbl = value
        End Set
    End Property

    Public Property UpdtFld() As String
        Get
            Return cUpdtFld
        End Get
        Set(ByVal value As String)
            cUpdtFld = value
        End Set
    End Property

    Public Property AddOp() As String
        Get
            Return cAddOp
        End Get
        Set(ByVal value As String)
            cAddOp = value
        End Set
    End Property

    Public Property DelOp() As String
        Get
            Return cDelOp
        End Get
        Set(ByVal value As String)
            cDelOp = value
        End Set
    End Property

    Public Property AddVal() As String
        Get
            Return cAddVal
        End Get
        Set(ByVal value As String)
            cAddVal = value
        End Set
    End Property

    Public Property DelVal() As String
        Get
            Return cDelVal
        End Get
        Set(ByVal value As String)
            cDelVal = value
        End Set
    End Property

    Public Property BaseUpdtLink() As String
        Get
            Return cBaseUpdtLnkFld
        End Get
        Set(ByVal value As String)
            cBaseUpdtLnkFld = value
        End Set
    End Property

    Public Property SubGrdLnkId() As String
        Get
            Return cSubGrdLnkId
        End Get
        Set(ByVal value As String)
            cSubGrdLnkId = value
        End Set
    End Property

    Public Property SubGrdLnkTbl() As String
        Get
            Return cSubGrdLnkTbl
        End Get
        Set(ByVal value As String)
            cSubGrdLnkTbl = value
        End Set
    End Property

    ''' <summary>
    ''' Uses the owning grid's default member with this column's HeaderText as the key, not its
    ''' Name, so the result depends on the header text at the time of the call.
    ''' </summary>
    Public ReadOnly Property Value() As Object
        Get
            Return oGrid(Me.HeaderText)
        End Get
    End Property

    Public Property Validation() As String
        Get
            Return cValid
        End Get
        Set(ByVal value As String)
            cValid = value
        End Set
    End Property

    Public Property FireString() As String
        Get
            Return cFireString
        End Get
        Set(ByVal value As String)
            cFireString = value
        End Set
    End Property

    ''' <summary>
    ''' Wraps cRequired, which starts as NO.
    ''' </summary>
    Public Property Mandatory() As Class1.Required
        Get
            Return cRequired
        End Get
        Set(ByVal value As Class1.Required)
            cRequired = value
        End Set
    End Property

    Public Property Enable() As YESNO
        Get
            Return cEnable
        End Get
        Set(ByVal value As YESNO)
            cEnable = value
        End Set
    End Property

    Public Property OnLineMaster() As String
        Get
            Return cOnLineMaster
        End Get
        Set(ByVal value As String)
            cOnLineMaster = value
        End Set
    End Property

    ''' <summary>
    ''' ControlType and the public ObjType field are two names for one value; ObjType has no
    ''' initializer, so it starts at the zero value of Class1.DOCLIST.
    ''' </summary>
    Public Property ControlType() As Class1.DOCLIST
        Get
            Return ObjType
        End Get
        Set(ByVal value As Class1.DOCLIST)
            ObjType = value
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing until set, since cDefValue has no initializer.
    ''' </summary>
    Public Property DefaulyValue() As String
        Get
            Return cDefValue
        End Get
        Set(ByVal value As String)
            cDefValue = value
        End Set
    End Property
End Class
