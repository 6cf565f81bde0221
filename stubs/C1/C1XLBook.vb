' Stand-in for ComponentOne's C1.C1Excel book: only the members the program calls. Save hands on
' to NPOI and writes a real Excel 97-2003 (.xls) file.
Imports System.IO
Imports NPOI.HSSF.UserModel

Namespace C1.C1Excel

    Public Class C1XLBook
        Inherits System.ComponentModel.Component

        Public ReadOnly Property Sheets As New XLSheetCollection

        Public Sub New()
            Sheets.Add("Sheet1")
        End Sub

        ''' <summary>
        ''' One worksheet per book sheet, in order and with its name; numbers become numeric cells,
        ''' everything else text.
        ''' </summary>
        Public Sub Save(ByVal fileName As String)
            Dim workbook As New HSSFWorkbook
            For Each sheet As XLSheet In Sheets
                Dim target = workbook.CreateSheet(sheet.Name)
                For Each cell In sheet.Cells
                    Dim row = If(target.GetRow(cell.Key.Item1), target.CreateRow(cell.Key.Item1))
                    Dim value As Object = cell.Value.Value
                    If value Is Nothing Then Continue For
                    ' A Single keeps its own 7 digits, not the binary tail a Double would show.
                    If TypeOf value Is Single Then value = CDec(value)
                    If TypeOf value Is String OrElse Not IsNumeric(value) Then
                        row.CreateCell(cell.Key.Item2).SetCellValue(value.ToString())
                    Else
                        row.CreateCell(cell.Key.Item2).SetCellValue(Convert.ToDouble(value))
                    End If
                Next
            Next
            Using stream As New FileStream(fileName, FileMode.Create, FileAccess.Write)
                workbook.Write(stream)
            End Using
        End Sub
    End Class

    Public Class XLSheetCollection
        Inherits System.Collections.ObjectModel.Collection(Of XLSheet)

        Public Overloads Function Add(ByVal name As String) As XLSheet
            Dim sheet As New XLSheet(name)
            MyBase.Add(sheet)
            Return sheet
        End Function

        Default Public Overloads ReadOnly Property Item(ByVal name As String) As XLSheet
            Get
                Return Me.First(Function(s) s.Name = name)
            End Get
        End Property
    End Class

    Public Class XLSheet
        Public ReadOnly Property Name As String
        Friend ReadOnly Cells As New SortedDictionary(Of Tuple(Of Integer, Integer), XLCell)

        Public Sub New(ByVal name As String)
            Me.Name = name
        End Sub

        Default Public ReadOnly Property Item(ByVal row As Integer, ByVal col As Integer) As XLCell
            Get
                Dim key = Tuple.Create(row, col)
                If Not Cells.ContainsKey(key) Then Cells(key) = New XLCell
                Return Cells(key)
            End Get
        End Property
    End Class

    Public Class XLCell
        Public Property Value As Object
    End Class
End Namespace
