' STAND-IN FOR MICROSOFT EXCEL. Excel is a host program that cannot run on this machine, so this
' small library takes its place: CreateObject("Excel.Application") finds the class below when
' Excel.dll lies in the program's folder. It holds only the members that the program calls
' late-bound. It keeps each sheet's cell values; format and print settings are kept as plain
' values and have no effect. When the program makes it visible it prints every sheet to standard
' output: the sheet's name, then one line per used row with the cells separated by tabs (a line
' feed inside a cell is written as \n).
Imports System.Runtime.InteropServices

<ComVisible(True), ProgId("Excel.Application")>
Public Class Application
    ''' <summary>
    ''' The version is fixed at "16.0" here, whereas Excel reports the version actually installed.
    ''' </summary>
    Public ReadOnly Property Version As String = "16.0"
    Public Property DisplayAlerts As Object = True
    Public Property ScreenUpdating As Object = True
    Public Property ReferenceStyle As Object = 1
    Public ReadOnly Property ActiveWindow As New Window
    Public ReadOnly Property Workbooks As New Workbooks

    Private m_blnVisible As Boolean

    Public Property Visible As Object
        Get
            Return m_blnVisible
        End Get
        Set(value As Object)
            m_blnVisible = CBool(value)
            If m_blnVisible Then
                For Each objBook As Workbook In Workbooks.Items
                    objBook.Print()
                Next
            End If
        End Set
    End Property

    Public Function InchesToPoints(ByVal inches As Object) As Double
        Return CDbl(inches) * 72
    End Function
End Class

Public Class Window
    Public Property FreezePanes As Object = False
End Class

Public Class Workbooks
    Friend ReadOnly Items As New List(Of Workbook)

    Public Function Add() As Workbook
        Dim objBook As New Workbook
        Items.Add(objBook)
        Return objBook
    End Function
End Class

Public Class Workbook
    Private ReadOnly m_objSheets As New Sheets

    Public Sub New()
        ' A new workbook has three sheets, as with Excel's setting of three sheets per new book.
        For intCnt As Integer = 1 To 3
            m_objSheets.Add()
        Next
    End Sub

    ' Worksheets is the collection; Worksheets(n) is its sheet n (1-based).
    Public ReadOnly Property Worksheets(Optional ByVal index As Object = Nothing) As Object
        Get
            If index Is Nothing Then Return m_objSheets
            ' Only a numeric index works here, and a sheet name such as "Sheet1" fails in CInt,
            ' whereas Excel also looks a sheet up by its name.
            Return m_objSheets.Items(CInt(index) - 1)
        End Get
    End Property

    Friend Sub Print()
        For Each objSheet As Worksheet In m_objSheets.Items
            objSheet.Print()
        Next
    End Sub
End Class

Public Class Sheets
    Friend ReadOnly Items As New List(Of Worksheet)

    Public ReadOnly Property Count As Integer
        Get
            Return Items.Count
        End Get
    End Property

    Public Function Add(Optional ByVal Before As Object = Nothing, Optional ByVal After As Object = Nothing) As Worksheet
        Dim objSheet As New Worksheet(Me, "Sheet" & (Items.Count + 1))
        If After IsNot Nothing Then
            Items.Insert(Items.IndexOf(After) + 1, objSheet)
        ElseIf Before IsNot Nothing Then
            Items.Insert(Items.IndexOf(Before), objSheet)
        Else
            ' With neither Before nor After, the new sheet goes to the end here, whereas Excel
            ' inserts it before the active sheet.
            Items.Add(objSheet)
        End If
        Return objSheet
    End Function
End Class

Public Class Worksheet
    Friend Const MaxRows As Integer = 1048576
    Friend Const MaxColumns As Integer = 16384

    Private ReadOnly m_objSheets As Sheets
    ' Cell values by row, then by column.
    Friend ReadOnly Values As New SortedDictionary(Of Integer, SortedDictionary(Of Integer, Object))

    Public Property Name As String
    Public ReadOnly Property PageSetup As New PageSetup

    Friend Sub New(ByVal objSheets As Sheets, ByVal strName As String)
        m_objSheets = objSheets
        Name = strName
    End Sub

    Public Sub Delete()
        ' The sheet is removed with no prompt, even when it is the last one; Excel asks first
        ' while DisplayAlerts is True and will not delete a workbook's only visible sheet.
        m_objSheets.Items.Remove(Me)
    End Sub

    ''' <summary>
    ''' This does nothing here, whereas Excel makes the sheet the active one.
    ''' </summary>
    Public Sub Activate()
    End Sub

    ' Cells is the whole sheet; Cells(row, column) is one cell.
    Public ReadOnly Property Cells(Optional ByVal row As Object = Nothing, Optional ByVal column As Object = Nothing) As Range
        Get
            If row Is Nothing Then Return New Range(Me, 1, 1, MaxRows, MaxColumns)
            Return New Range(Me, CInt(row), CInt(column), CInt(row), CInt(column))
        End Get
    End Property

    ' Range("A1:B2") by address, or Range(cell1, cell2) for the block between two ranges.
    Public ReadOnly Property Range(ByVal cell1 As Object, Optional ByVal cell2 As Object = Nothing) As Range
        Get
            Dim objFirst As Range = If(TypeOf cell1 Is Range, cell1, Excel.Range.FromAddress(Me, CStr(cell1)))
            If cell2 Is Nothing Then Return objFirst
            Dim objLast As Range = If(TypeOf cell2 Is Range, cell2, Excel.Range.FromAddress(Me, CStr(cell2)))
            Return New Range(Me, Math.Min(objFirst.Row1, objLast.Row1), Math.Min(objFirst.Column1, objLast.Column1),
                             Math.Max(objFirst.Row2, objLast.Row2), Math.Max(objFirst.Column2, objLast.Column2))
        End Get
    End Property

    Public ReadOnly Property Columns(ByVal address As String) As Range
        Get
            Return Excel.Range.FromAddress(Me, address)
        End Get
    End Property

    Public ReadOnly Property Rows As Range
        Get
            Return Cells
        End Get
    End Property

    Friend Sub Print()
        Console.WriteLine(Name)
        For Each objRow As KeyValuePair(Of Integer, SortedDictionary(Of Integer, Object)) In Values
            Dim tblText(objRow.Value.Keys.Max() - 1) As String
            For Each objCell As KeyValuePair(Of Integer, Object) In objRow.Value
                tblText(objCell.Key - 1) = CStr(objCell.Value).Replace(vbLf, "\n")
            Next
            Console.WriteLine(String.Join(vbTab, tblText))
        Next
    End Sub
End Class

' A range or a format condition: each edge of its borders by index (9 bottom, 11 inside vertical, -4160 top).
Public MustInherit Class BorderOwner
    Private ReadOnly m_objBorders As New Dictionary(Of Integer, Border)

    Public ReadOnly Property Borders(ByVal index As Object) As Border
        Get
            If Not m_objBorders.ContainsKey(CInt(index)) Then m_objBorders(CInt(index)) = New Border
            Return m_objBorders(CInt(index))
        End Get
    End Property
End Class

Public Class Range
    Inherits BorderOwner
    Friend ReadOnly Sheet As Worksheet
    Friend ReadOnly Row1, Column1, Row2, Column2 As Integer

    Public Property WrapText As Object
    Public Property ColumnWidth As Object
    Public Property NumberFormatLocal As Object
    Public Property HorizontalAlignment As Object
    Public Property VerticalAlignment As Object
    Public ReadOnly Property Font As New Font
    Public ReadOnly Property Interior As New Interior
    Public ReadOnly Property FormatConditions(Optional ByVal index As Object = Nothing) As Object
        Get
            If index Is Nothing Then Return m_objFormatConditions
            Return m_objFormatConditions.Items(CInt(index) - 1)
        End Get
    End Property
    Private ReadOnly m_objFormatConditions As New FormatConditions
    Friend AutoFiltered As Boolean
    Friend Selected As Boolean

    Friend Sub New(ByVal objSheet As Worksheet, ByVal intRow1 As Integer, ByVal intColumn1 As Integer,
                   ByVal intRow2 As Integer, ByVal intColumn2 As Integer)
        Sheet = objSheet
        Row1 = intRow1 : Column1 = intColumn1 : Row2 = intRow2 : Column2 = intColumn2
    End Sub

    ' Parses "$A$1", "A2", "$A$1:$E$1", "$A:$E" and "$D" (a whole column).
    Friend Shared Function FromAddress(ByVal objSheet As Worksheet, ByVal strAddress As String) As Range
        Dim tblPart() As String = strAddress.Replace("$", "").ToUpperInvariant().Split(":"c)
        Dim intRow1 As Integer = 1, intColumn1 As Integer = 1
        Dim intRow2 As Integer = Worksheet.MaxRows, intColumn2 As Integer = Worksheet.MaxColumns
        For intPart As Integer = 0 To tblPart.GetUpperBound(0)
            Dim intColumn As Integer = 0, intRow As Integer = 0
            For Each chrWk As Char In tblPart(intPart)
                If Char.IsLetter(chrWk) Then
                    intColumn = intColumn * 26 + (AscW(chrWk) - AscW("A"c) + 1)
                Else
                    intRow = intRow * 10 + (AscW(chrWk) - AscW("0"c))
                End If
            Next
            If intPart = 0 Then
                If intColumn > 0 Then intColumn1 = intColumn
                If intRow > 0 Then intRow1 = intRow
            End If
            If intPart = tblPart.GetUpperBound(0) Then
                If intColumn > 0 Then intColumn2 = intColumn
                If intRow > 0 Then intRow2 = intRow
            End If
        Next
        Return New Range(objSheet, intRow1, intColumn1, intRow2, intColumn2)
    End Function

    ' A 2-D array fills the block from its top-left cell; any other value goes into every cell.
    Public WriteOnly Property Value As Object
        Set(value As Object)
            Dim objBlock As Array = TryCast(value, Array)
            For intRow As Integer = Row1 To Row2
                For intColumn As Integer = Column1 To Column2
                    If objBlock Is Nothing Then
                        SetCell(intRow, intColumn, value)
                    ElseIf intRow - Row1 <= objBlock.GetUpperBound(0) AndAlso intColumn - Column1 <= objBlock.GetUpperBound(1) Then
                        SetCell(intRow, intColumn, objBlock.GetValue(intRow - Row1, intColumn - Column1))
                    End If
                Next
            Next
        End Set
    End Property

    Private Sub SetCell(ByVal intRow As Integer, ByVal intColumn As Integer, ByVal objValue As Object)
        If Not Sheet.Values.ContainsKey(intRow) Then Sheet.Values(intRow) = New SortedDictionary(Of Integer, Object)
        Sheet.Values(intRow)(intColumn) = objValue
    End Sub

    Public Sub AutoFilter()
        ' Only a flag is toggled here, whereas Excel shows filter drop-downs on the range.
        AutoFiltered = Not AutoFiltered
    End Sub

    Public Sub [Select]()
        Selected = True
    End Sub

    ''' <summary>
    ''' This is empty here, whereas Excel resizes the columns or rows to fit their contents.
    ''' </summary>
    Public Sub AutoFit()
    End Sub
End Class

Public Class Font
    Public Property Name As Object
    Public Property FontStyle As Object
    Public Property Size As Object
    Public Property ColorIndex As Object
    Public Property Color As Object
    Public Property TintAndShade As Object
End Class

Public Class Border
    Public Property LineStyle As Object
    Public Property Weight As Object
    Public Property ColorIndex As Object
    Public Property TintAndShade As Object
End Class

Public Class Interior
    Public Property ColorIndex As Object
    Public Property Pattern As Object
    Public Property PatternColorIndex As Object
End Class

Public Class FormatConditions
    Friend ReadOnly Items As New List(Of FormatCondition)

    Public ReadOnly Property Count As Integer
        Get
            Return Items.Count
        End Get
    End Property

    Public Function Add(ByVal Type As Object, Optional ByVal Formula1 As Object = Nothing) As FormatCondition
        Dim objCondition As New FormatCondition With {.Type = Type, .Formula1 = Formula1}
        Items.Add(objCondition)
        Return objCondition
    End Function

    Public Sub Delete()
        Items.Clear()
    End Sub
End Class

Public Class FormatCondition
    Inherits BorderOwner

    Public Property Type As Object
    Public Property Formula1 As Object
    Public Property StopIfTrue As Object = True
    Public ReadOnly Property Font As New Font
End Class

Public Class PageSetup
    Public Property LeftHeader As Object
    Public Property CenterHeader As Object
    Public Property RightHeader As Object
    Public Property LeftFooter As Object
    Public Property CenterFooter As Object
    Public Property RightFooter As Object
    Public Property PrintTitleRows As Object
    Public Property PrintTitleColumns As Object
    Public Property PrintArea As Object
    Public Property LeftMargin As Object
    Public Property RightMargin As Object
    Public Property TopMargin As Object
    Public Property BottomMargin As Object
    Public Property HeaderMargin As Object
    Public Property FooterMargin As Object
    Public Property PrintHeadings As Object
    Public Property PrintGridlines As Object
    Public Property CenterHorizontally As Object
    Public Property CenterVertically As Object
    Public Property Orientation As Object
    Public Property Draft As Object
    Public Property PaperSize As Object
    Public Property FirstPageNumber As Object
    Public Property Zoom As Object
    Public Property FitToPagesWide As Object
    Public Property FitToPagesTall As Object
End Class
