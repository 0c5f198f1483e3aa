' Stand-in for Excel, which the program drives by COM (CreateObject("Excel.Application")): there is
' no Excel and no COM here. It holds only the members that frmMain calls. A workbook (.csv or .xls)
' is read through ExcelDataReader; values written to its cells stay in the open workbook, as the
' program never saves it (Excel's own window did that).
Imports System.Runtime.InteropServices
Imports ExcelDataReader

Namespace Microsoft.Office.Interop.Excel

    <ProgId("Excel.Application")>
    Public Class Application
        Public Visible As Boolean
        Public ReadOnly Workbooks As New Workbooks

        Public Sub Quit()
            Workbooks.Close()
        End Sub
    End Class

    Public Class Workbooks
        Private ReadOnly Books As New List(Of Workbook)

        Public Function Open(ByVal Filename As String) As Workbook
            Dim Book As New Workbook(Filename)
            Books.Add(Book)
            Return Book
        End Function

        Public Sub Close()
            Books.Clear()
        End Sub
    End Class

    Public Class Workbook
        Public ReadOnly Name As String
        Private ReadOnly Sheets As New List(Of Worksheet)

        ''' <summary>
        ''' A .csv is read as comma-separated text in the system's default encoding, anything else
        ''' as a workbook; each sheet's rows and columns count from 1.
        ''' </summary>
        Public Sub New(ByVal Filename As String)
            Name = Path.GetFileName(Filename)
            Using Stream As FileStream = File.OpenRead(Filename)
                Dim Reader As IExcelDataReader
                If Path.GetExtension(Filename).ToLower() = ".csv" Then
                    Reader = ExcelReaderFactory.CreateCsvReader(Stream, New ExcelReaderConfiguration With {
                        .FallbackEncoding = Text.Encoding.Default, .AutodetectSeparators = {","c}})
                Else
                    Reader = ExcelReaderFactory.CreateReader(Stream)
                End If
                Using Reader
                    Do
                        Dim Sheet As New Worksheet
                        Dim Row As Integer = 0
                        While Reader.Read()
                            Row += 1
                            For Col As Integer = 1 To Reader.FieldCount
                                Sheet.Cells(Row, Col) = Reader.GetValue(Col - 1)
                            Next
                        End While
                        Sheets.Add(Sheet)
                    Loop While Reader.NextResult()
                End Using
            End Using
        End Sub

        Public ReadOnly Property Worksheets(ByVal Index As Integer) As Worksheet
            Get
                Return Sheets(Index - 1)
            End Get
        End Property
    End Class

    Public Class Worksheet
        Public ReadOnly Cells As New Range(New Dictionary(Of Long, Object), 0)
    End Class

    ''' <summary>
    ''' The sheet's cells, or one of them: Cells(row, col) gives the cell, and assigning to it sets
    ''' its value. An empty cell reads as Nothing.
    ''' </summary>
    Public Class Range
        Private ReadOnly Values As Dictionary(Of Long, Object)
        Private ReadOnly Key As Long

        Friend Sub New(ByVal Values As Dictionary(Of Long, Object), ByVal Key As Long)
            Me.Values = Values
            Me.Key = Key
        End Sub

        Default Public Property Item(ByVal RowIndex As Integer, ByVal ColumnIndex As Integer) As Object
            Get
                Return New Range(Values, RowIndex * 16384L + ColumnIndex)
            End Get
            Set(ByVal value As Object)
                Item(RowIndex, ColumnIndex).Value = value
            End Set
        End Property

        Public Property Value() As Object
            Get
                Dim Found As Object = Nothing
                Values.TryGetValue(Key, Found)
                Return Found
            End Get
            Set(ByVal value As Object)
                If value Is Nothing OrElse TypeOf value Is DBNull OrElse value.Equals("") Then
                    Values.Remove(Key)
                Else
                    Values(Key) = value
                End If
            End Set
        End Property
    End Class
End Namespace
