' Stand-in for Excel's interop assembly. Excel is another program and is not to be had here: this
' assembly keeps in memory the cells the program writes, with only the members the program calls,
' and SaveAs writes each sheet's name and its cells to the named file as plain text.
Imports System.Collections.Generic
Imports System.IO
Imports System.Runtime.InteropServices

Namespace Microsoft.Office.Interop.Excel

    <ProgId("Excel.Application")>
    Public Class Application
        Public ReadOnly Property Workbooks As New Workbooks()

        ''' <summary>The sheets of the workbook added last, as Excel's active workbook.</summary>
        Public ReadOnly Property Worksheets As Sheets
            Get
                Return Workbooks(Workbooks.Count).Worksheets
            End Get
        End Property

        Public Sub Quit()
            Workbooks.Clear()
        End Sub
    End Class

    Public Class Workbooks
        Inherits List(Of Workbook)

        ''' <summary>Workbooks are numbered from 1.</summary>
        Default Public Overloads ReadOnly Property Item(index As Integer) As Workbook
            Get
                Return MyBase.Item(index - 1)
            End Get
        End Property

        ''' <summary>A new workbook holds three sheets.</summary>
        Public Overloads Function Add() As Workbook
            Dim book As New Workbook()
            For n As Integer = 1 To 3
                book.Worksheets.Add()
            Next
            MyBase.Add(book)
            Return book
        End Function
    End Class

    Public Class Workbook
        Public ReadOnly Property Worksheets As New Sheets()

        Public Sub SaveAs(Filename As Object)
            Using w As New StreamWriter(CStr(Filename))
                For Each sheet As Worksheet In Worksheets
                    w.WriteLine("[" & sheet.Name & "]")
                    For Each cell As KeyValuePair(Of Tuple(Of Integer, Integer), Object) In sheet.Cells.Values
                        w.WriteLine(cell.Key.Item1 & vbTab & cell.Key.Item2 & vbTab & Convert.ToString(cell.Value))
                    Next
                Next
            End Using
        End Sub
    End Class

    Public Class Sheets
        Inherits List(Of Worksheet)

        ''' <summary>A sheet by its number, from 1, or by its name.</summary>
        Default Public Shadows ReadOnly Property Item(index As Object) As Worksheet
            Get
                If TypeOf index Is String Then Return Find(Function(s) s.Name = CStr(index))
                Return MyBase.Item(CInt(index) - 1)
            End Get
        End Property

        Public Overloads Function Add() As Worksheet
            Dim sheet As New Worksheet With {.Name = "Sheet" & (Count + 1)}
            MyBase.Add(sheet)
            Return sheet
        End Function
    End Class

    Public Class Worksheet
        Public Property Name As String
        Public ReadOnly Property Cells As New Range()
    End Class

    Public Class Range
        ''' <summary>The cells written, in row and column order.</summary>
        Public ReadOnly Property Values As New SortedDictionary(Of Tuple(Of Integer, Integer), Object)()

        Default Public Property Item(RowIndex As Object, ColumnIndex As Object) As Object
            Get
                Dim value As Object = Nothing
                Values.TryGetValue(Tuple.Create(CInt(RowIndex), CInt(ColumnIndex)), value)
                Return value
            End Get
            Set(value As Object)
                Values(Tuple.Create(CInt(RowIndex), CInt(ColumnIndex))) = value
            End Set
        End Property
    End Class

End Namespace
