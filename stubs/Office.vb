' Stand-ins for Microsoft Excel and Microsoft Word (host programs, not rebuilt here): the members
' that clsOtchet calls. They keep what the code writes, and SaveAs writes it to the file named as
' plain UTF-8 text: each sheet's name, then its cells row by row, tab-separated; a document's text.
' Formatting (widths, alignment, fonts, borders, merging) is accepted and dropped.

Namespace Global.Microsoft.Office.Interop.Excel

    Public Class Application
        Public Visible As Boolean
        Public SheetsInNewWorkbook As Integer = 1
        Friend ReadOnly SheetList As New List(Of Worksheet)

        Public ReadOnly Property Workbooks() As Workbooks
            Get
                Return New Workbooks(Me)
            End Get
        End Property

        Public ReadOnly Property Sheets(ByVal index As Integer) As Worksheet
            Get
                ' SheetList gathers the sheets of every workbook added through this Application,
                ' so index 1 is the first sheet ever added, unlike Excel, where Application.Sheets
                ' indexes only the active workbook's sheets.
                Return SheetList(index - 1)
            End Get
        End Property

        Public Sub Quit()
            SheetList.Clear()
        End Sub
    End Class

    Public Class Workbooks
        Private ReadOnly App As Application

        Friend Sub New(ByVal app As Application)
            Me.App = app
        End Sub

        ''' <summary>
        ''' Add returns nothing here, unlike Excel's Workbooks.Add, which returns the new Workbook,
        ''' and its sheets join the one list that SaveAs writes out whole.
        ''' </summary>
        Public Sub Add()
            For i As Integer = 1 To App.SheetsInNewWorkbook
                App.SheetList.Add(New Worksheet(App))
            Next
        End Sub
    End Class

    Public Class Worksheet
        Private ReadOnly App As Application
        Private ReadOnly CellRows As New SortedDictionary(Of Integer, SortedDictionary(Of Integer, Range))
        Public Name As String = ""

        Friend Sub New(ByVal app As Application)
            Me.App = app
        End Sub

        ''' <summary>
        ''' Reading a cell creates it in this stub, so a cell that is only read still shows in
        ''' SaveAs output as an empty field, unlike Excel, where reading leaves the sheet unchanged.
        ''' </summary>
        Public Property Cells(ByVal row As Integer, ByVal column As Integer) As Object
            Get
                If Not CellRows.ContainsKey(row) Then CellRows(row) = New SortedDictionary(Of Integer, Range)
                If Not CellRows(row).ContainsKey(column) Then CellRows(row)(column) = New Range
                Return CellRows(row)(column)
            End Get
            Set(ByVal value As Object)
                Cells(row, column).Value = value
            End Set
        End Property

        Public ReadOnly Property Columns(ByVal index As Integer) As Range
            Get
                Return New Range
            End Get
        End Property

        Public ReadOnly Property Rows(ByVal address As String) As Range
            Get
                Return New Range
            End Get
        End Property

        Public ReadOnly Property Range(ByVal address As String) As Global.Microsoft.Office.Interop.Excel.Range
            Get
                Return New Range
            End Get
        End Property

        ''' <summary>Saves the whole workbook, every sheet of it.</summary>
        Public Sub SaveAs(ByVal fileName As String)
            Dim Text As New System.Text.StringBuilder
            For Each Sheet As Worksheet In App.SheetList
                Text.AppendLine(Sheet.Name)
                Dim LastRow As Integer = 0
                For Each r As Integer In Sheet.CellRows.Keys
                    LastRow = r
                Next
                For r As Integer = 1 To LastRow
                    Dim Line As New List(Of String)
                    If Sheet.CellRows.ContainsKey(r) Then
                        For Each c As Integer In Sheet.CellRows(r).Keys
                            While Line.Count < c - 1
                                Line.Add("")
                            End While
                            Line.Add(CStr(Sheet.CellRows(r)(c).Value))
                        Next
                    End If
                    Text.AppendLine(String.Join(vbTab, Line))
                Next
            Next
            IO.File.WriteAllText(fileName, Text.ToString)
        End Sub
    End Class

    Public Class Range
        Public Value As Object
        Public ColumnWidth, RowHeight, HorizontalAlignment, VerticalAlignment, WrapText, Bold As Object
        Public LineStyle, ColorIndex, TintAndShade, Weight As Object

        Public ReadOnly Property Font() As Range
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property Borders(ByVal index As Integer) As Range
            Get
                Return Me
            End Get
        End Property

        Public Sub Merge()
        End Sub
    End Class

End Namespace

Namespace Global.Microsoft.Office.Interop.Word

    Public Class Application
        Public Visible As Boolean
        Public ReadOnly Documents As New Documents

        Public Sub Quit()
        End Sub
    End Class

    Public Class Documents
        Public Function Add() As Document
            Return New Document
        End Function
    End Class

    Public Class Document
        Private ReadOnly Content As New Range

        Public Function Range() As Global.Microsoft.Office.Interop.Word.Range
            Return Content
        End Function

        Public Sub SaveAs(ByVal fileName As String)
            IO.File.WriteAllText(fileName, Content.Text)
        End Sub

        Public Sub Close()
        End Sub
    End Class

    Public Class Range
        Public Text As String = ""

        Public Sub InsertAfter(ByVal addedText As String)
            Text &= addedText
        End Sub
    End Class

End Namespace
