Imports System.ComponentModel

''' <summary>
''' The add/less charges of an entry (discount, freight, tax...). Each row has a caption, a sign
''' ("+" adds, "-" takes off), a percentage and an amount; a row with a percentage gets its
''' amount from the gross amount (2000 at 5 % gives 100). The final amount is the gross amount
''' plus the "+" amounts less the "-" amounts. A new entry (nEntryId 0) starts from the module's
''' charges in ALSETTINGS; a saved one loads its own rows from ADDLESSDET.
''' </summary>
Public Class AddLessGrid
    Inherits DataGridView

    Public cModCode As String = ""
    Public nEntryId As Integer = 0
    Public mAdd As Integer = 0
    ''' <summary>Control giving the gross amount: a TextGet, or an SlGridCol whose column total is used.</summary>
    Public oGrossAmt As Object
    ''' <summary>Control that receives the final amount.</summary>
    Public oFinalAmt As Object

    Public Sub New()
        MyBase.New()
        AllowUserToAddRows = False
        Columns.Add("ALCaption", "Caption")
        Columns.Add("ALSign", "+/-")
        Columns.Add("ALPerc", "%")
        Columns.Add("ALAmt", "Amount")
        Columns.Add("AccId", "AccId")
        Columns.Add("AccEff", "AccEff")
        Columns("ALCaption").ReadOnly = True
        Columns("ALSign").Width = 40
        Columns("ALPerc").Width = 60
        Columns("ALPerc").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Columns("ALAmt").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Columns("AccId").Visible = False
        Columns("AccEff").Visible = False
    End Sub
    Public Sub New(ByVal container As IContainer)
        MyClass.New()
        If container IsNot Nothing Then container.Add(Me)
    End Sub

    Private Sub AddChargeRow(ByVal oCursor As sqlCursor, ByVal cCaptionFld As String)
        While Not oCursor.Eof
            Rows.Add(Class1.Alltrim(oCursor(cCaptionFld)), Class1.Alltrim(oCursor("AlSign")), Val(Class1.Alltrim(oCursor("AlPerc"))),
                     If(cCaptionFld = "AlCaption", Val(Class1.Alltrim(oCursor("AlAmt"))), 0), oCursor("AccId"), Class1.Alltrim(oCursor("AccEff")))
            oCursor.MoveNext()
        End While
        oCursor.Close()
    End Sub

    ''' <summary>Loads the charges of the entry, or of the module for a new entry, and works them out.</summary>
    Public Sub LoadAddless()
        Rows.Clear()
        Dim oConnection As IDbConnection = Class1.odDatabase.oConnection
        If nEntryId = 0 Then
            AddChargeRow(New sqlCursor(" Select Caption, AlSign, AlPerc, AccId, AccEff From ALSETTINGS Where ModType = @p0 Order By EntryId ", oConnection, cModCode), "Caption")
        Else
            AddChargeRow(New sqlCursor(" Select AlCaption, AlSign, AlPerc, AlAmt, AccId, AccEff From ADDLESSDET Where EntryId = @p0 And ModType = @p1 ", oConnection, nEntryId, cModCode), "AlCaption")
        End If
        CalcGrossAmt()
    End Sub

    ''' <summary>The gross amount from oGrossAmt; 0 without one.</summary>
    Public Function GrossAmount() As Double
        If oGrossAmt Is Nothing Then Return 0
        If TypeOf oGrossAmt Is SlGridCol Then
            Dim oCol As SlGridCol = CType(oGrossAmt, SlGridCol)
            If oCol.oGrid Is Nothing Then Return 0
            Dim nSum As Double = 0
            For Each oRow As DataGridViewRow In oCol.oGrid.Rows
                If Not oRow.IsNewRow Then nSum += Val(Class1.Alltrim(oRow.Cells(oCol.Index).Value))
            Next
            Return nSum
        End If
        Return Val(Class1.Alltrim(oGrossAmt.Value))
    End Function

    ''' <summary>
    ''' Works out the amounts of the percentage rows and returns the final amount, which also goes
    ''' to oFinalAmt.
    ''' </summary>
    Public Function CalcGrossAmt() As Double
        Dim nGross As Double = GrossAmount()
        Dim nFinal As Double = nGross
        For Each oRow As DataGridViewRow In Rows
            If oRow.IsNewRow Then Continue For
            Dim nPerc As Double = Val(Class1.Alltrim(oRow.Cells("ALPerc").Value))
            If nPerc <> 0 Then oRow.Cells("ALAmt").Value = Math.Round(nGross * nPerc / 100, 2)
            Dim nAmt As Double = Val(Class1.Alltrim(oRow.Cells("ALAmt").Value))
            If Class1.Alltrim(oRow.Cells("ALSign").Value) = "-" Then nFinal -= nAmt Else nFinal += nAmt
        Next
        nFinal = Math.Round(nFinal, 2)
        If oFinalAmt IsNot Nothing Then oFinalAmt.SetValue = nFinal
        Return nFinal
    End Function

    ''' <summary>Stores the rows that carry an amount under the entry and module.</summary>
    Public Sub SaveData()
        CalcGrossAmt()
        For Each oRow As DataGridViewRow In Rows
            If oRow.IsNewRow Then Continue For
            If Val(Class1.Alltrim(oRow.Cells("ALAmt").Value)) = 0 Then Continue For
            Class1.ExecuteParams(Class1.odDatabase, " Insert Into ADDLESSDET ( EntryId, ModType, AlCaption, AccEff, AccId, AlSign, AlPerc, AlAmt ) Values ( @p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7 ) ",
                                 nEntryId, cModCode, Class1.Alltrim(oRow.Cells("ALCaption").Value), Class1.Alltrim(oRow.Cells("AccEff").Value),
                                 Val(Class1.Alltrim(oRow.Cells("AccId").Value)), Class1.Alltrim(oRow.Cells("ALSign").Value),
                                 Val(Class1.Alltrim(oRow.Cells("ALPerc").Value)), Val(Class1.Alltrim(oRow.Cells("ALAmt").Value)))
        Next
    End Sub

    ''' <summary>Removes the stored rows of the entry and module.</summary>
    Public Sub DeleteAddless()
        Class1.ExecuteParams(Class1.odDatabase, " Delete From ADDLESSDET Where EntryId = @p0 And ModType = @p1 ", nEntryId, cModCode)
    End Sub

    Protected Overrides Sub OnCellEndEdit(ByVal e As DataGridViewCellEventArgs)
        MyBase.OnCellEndEdit(e)
        CalcGrossAmt()
    End Sub
End Class
