Imports System.Runtime.InteropServices
Imports System.Xml

' Stand-in for Excel, a host program that is not here: only what MainForm calls. It opens an XML
' Spreadsheet 2003 file and reads its first worksheet's cells; it does not run Excel.

''' <summary>Excel.Application: Workbooks and Quit.</summary>
<ProgId("Excel.Application")>
Public Class ExcelApplication

    Public ReadOnly Property Workbooks As New ExcelWorkbooks()

    Public Sub Quit()
    End Sub

End Class

Public Class ExcelWorkbooks

    Public Function Open(path As String) As ExcelWorkbook
        Return New ExcelWorkbook(path)
    End Function

End Class

Public Class ExcelWorkbook

    Private Const SpreadsheetNamespace As String = "urn:schemas-microsoft-com:office:spreadsheet"
    Private ReadOnly _sheets As New List(Of ExcelWorksheet)

    Friend Sub New(path As String)
        Dim document As New XmlDocument()
        document.Load(path)
        Dim names As New XmlNamespaceManager(document.NameTable)
        names.AddNamespace("ss", SpreadsheetNamespace)
        For Each sheet As XmlNode In document.SelectNodes("/ss:Workbook/ss:Worksheet", names)
            _sheets.Add(New ExcelWorksheet(sheet, names))
        Next
    End Sub

    ''' <summary>The worksheet at a 1-based position.</summary>
    Public Function Worksheets(index As Integer) As ExcelWorksheet
        Return _sheets(index - 1)
    End Function

End Class

Public Class ExcelWorksheet

    ' Cell values by 1-based row and column; a cell with no Data has none.
    Private ReadOnly _cells As New Dictionary(Of Tuple(Of Integer, Integer), Object)

    Friend Sub New(sheet As XmlNode, names As XmlNamespaceManager)
        Dim row As Integer = 0
        For Each rowNode As XmlNode In sheet.SelectNodes("ss:Table/ss:Row", names)
            row = IndexOf(rowNode, names, row + 1)
            Dim column As Integer = 0
            For Each cell As XmlNode In rowNode.SelectNodes("ss:Cell", names)
                column = IndexOf(cell, names, column + 1)
                Dim data As XmlNode = cell.SelectSingleNode("ss:Data", names)
                If data IsNot Nothing Then _cells(Tuple.Create(row, column)) = ValueOf(data, names)
            Next
        Next
    End Sub

    ' A row or cell may name its own 1-based position with ss:Index; otherwise it follows the last.
    Private Shared Function IndexOf(node As XmlNode, names As XmlNamespaceManager, following As Integer) As Integer
        Dim index As XmlNode = node.SelectSingleNode("@ss:Index", names)
        Return If(index Is Nothing, following, CInt(index.Value))
    End Function

    Private Shared Function ValueOf(data As XmlNode, names As XmlNamespaceManager) As Object
        Dim type As XmlNode = data.SelectSingleNode("@ss:Type", names)
        If type IsNot Nothing AndAlso type.Value = "Number" Then Return Double.Parse(data.InnerText, Globalization.CultureInfo.InvariantCulture)
        Return data.InnerText
    End Function

    ''' <summary>The smallest block that holds every cell with a value.</summary>
    Public ReadOnly Property UsedRange As ExcelRange
        Get
            If _cells.Count = 0 Then Return New ExcelRange(Nothing, 1, 1, 1, 1)
            Return New ExcelRange(Me, _cells.Keys.Min(Function(k) k.Item1), _cells.Keys.Min(Function(k) k.Item2), _cells.Keys.Max(Function(k) k.Item1), _cells.Keys.Max(Function(k) k.Item2))
        End Get
    End Property

    Public Function Cells(row As Integer, column As Integer) As ExcelRange
        Return New ExcelRange(Me, row, column, row, column)
    End Function

    Friend Function ValueAt(row As Integer, column As Integer) As Object
        Dim value As Object = Nothing
        _cells.TryGetValue(Tuple.Create(row, column), value)
        Return value
    End Function

End Class

Public Class ExcelRange

    Private ReadOnly _sheet As ExcelWorksheet
    Private ReadOnly _top, _left, _bottom, _right As Integer

    Friend Sub New(sheet As ExcelWorksheet, top As Integer, left As Integer, bottom As Integer, right As Integer)
        _sheet = sheet
        _top = top
        _left = left
        _bottom = bottom
        _right = right
    End Sub

    Public ReadOnly Property Rows As ExcelCount
        Get
            Return New ExcelCount(_bottom - _top + 1)
        End Get
    End Property

    Public ReadOnly Property Columns As ExcelCount
        Get
            Return New ExcelCount(_right - _left + 1)
        End Get
    End Property

    ''' <summary>The value of the range's first cell; Nothing for an empty cell.</summary>
    Public ReadOnly Property Value As Object
        Get
            Return If(_sheet Is Nothing, Nothing, _sheet.ValueAt(_top, _left))
        End Get
    End Property

End Class

Public Class ExcelCount

    Public ReadOnly Property Count As Integer

    Friend Sub New(count As Integer)
        Me.Count = count
    End Sub

End Class
