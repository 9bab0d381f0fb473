' Produces the reports and charts of a dam-break flood calculation: Excel and Word reports and PNG
' images saved into a timestamped folder, and ZedGraph charts drawn on frmOutput from shared
' result arrays. The folder methods set sPath and pDate_hvost, and every save builds its file name
' from them, so one of them must run before any save. A Word report is written by calling
' prWordNew, then prWordLine once per paragraph, then prWordSave. postr_grfProfil draws a
' section's profile and its H, B and V graphs, which prOtchet_Morfostvor_N then saves as images.
' Result arrays keep the dam at index 0, while per-section inputs such as Lci are zero-based,
' hence the recurring i - 1.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Microsoft.Office.Interop
Imports System.Data.OleDb
Imports ZedGraph
Module modOtchet

    ''' <summary>
    ''' Holds the state of one report run: the output folder and its timestamp, the calculation name
    ''' and, while a Word or Excel report is being written, the automation objects. All report
    ''' methods read and overwrite these same fields, so calls on one instance must not interleave.
    ''' </summary>
    Public Class clsOtchet

        Private con As OleDbConnection

        ''' <summary>
        ''' The Word objects exist only between prWordNew and prWordSave; prWordLine appends through
        ''' thisRange, so calling it outside that window hits a null reference.
        ''' </summary>
        Dim WordApp As Word.Application
        Dim thisDoc As Word.Document
        Dim thisRange As Word.Range

        ''' <summary>
        ''' Folder of the current run, set by prOtchet_Folder or prOtchet_Folder_MorfostvorN; every
        ''' Excel, Word and PNG file is saved directly inside it.
        ''' </summary>
        Dim sPath As String
        ''' <summary>
        ''' Timestamp text shared by the folder name and every file name, so the files of one run
        ''' carry the same suffix as the folder they sit in.
        ''' </summary>
        Dim pDate_hvost As String

        ''' <summary>
        ''' Excel objects used only by prOtchet_Izodats_xls; they are created at its start and
        ''' cleared once the workbook is saved.
        ''' </summary>
        Dim ExApp As Excel.Application
        Dim WSheet As Excel.Worksheet

        ''' <summary>
        ''' Calculation name set through PrsName_raschet; it forms two folder levels and part of
        ''' every file name, so characters not allowed in a path make the folder creation fail.
        ''' </summary>
        Dim perName_raschet As String

        ''' <summary>
        ''' Stores the connection string in perConStr, the field postr_grfShirina passes to its
        ''' OleDbConnection.
        ''' </summary>
        WriteOnly Property PrsConStr() As String
            Set(ByVal Value As String)
                perConStr = Value
            End Set
        End Property

        WriteOnly Property PrsName_raschet() As String
            Set(ByVal Value As String)
                perName_raschet = Value
            End Set
        End Property

        ''' <summary>
        ''' Creates a fresh folder for one run of the full report and opens it for the user, leaving
        ''' sPath and pDate_hvost set for the save methods that follow.
        ''' </summary>
        Sub prOtchet_Folder()

            ' Parts are joined without zero padding and with periods instead of colons, since a
            ' colon is not allowed in Windows folder names; a minute of 5 shows as .5, and two
            ' calls within the same minute yield the same name.
            pDate_hvost = Now.Day & "." & Now.Month & "." & Now.Year & " " & Now.Hour & "." & Now.Minute

            ' Layout is StartupPath\otchet\name\name followed by a space and the timestamp, so all
            ' runs of one calculation collect under one folder.
            sPath = Application.StartupPath & "\otchet\" & perName_raschet & "\" & perName_raschet & " " & pDate_hvost

            Try
                ' CreateDirectory also creates the missing otchet and calculation folders, and it
                ' does not fail when the folder already exists, so a second run in the same minute
                ' reuses it.
                My.Computer.FileSystem.CreateDirectory(sPath)
            Catch ex As Exception
                ' Any failure is shown with the exception text; the message points the user to the
                ' calculation name as the likely cause and asks to rename the data set.
                MsgBox(ex.Message & ". Для набора данных " & Chr(34) & perName_raschet & Chr(34) & " нельзя создать именную папку для сохранения отчетов (см. инструкцию)! Переименуйте набор данных!")
                ' Returns without opening a folder window.
                Exit Sub
            End Try

            ' Passing a folder path to Process.Start opens it in the shell's file browser, so the
            ' user sees where the reports will appear.
            Process.Start(sPath)

        End Sub

        ''' <summary>
        ''' Same as prOtchet_Folder but for one section: the folder name gets _МорфостворN and the
        ''' section number, so section 3 gives name_МорфостворN3 followed by the timestamp. Each
        ''' call makes a new folder and opens another window; prOt_St_N and prOtchet_Morfostvor_N
        ''' both call it.
        ''' </summary>
        Sub prOtchet_Folder_MorfostvorN(ByVal p_nStvor As Integer)

            pDate_hvost = Now.Day & "." & Now.Month & "." & Now.Year & " " & Now.Hour & "." & Now.Minute
            sPath = Application.StartupPath & "\otchet\" & perName_raschet & "\" & perName_raschet & "_МорфостворN" & p_nStvor & " " & pDate_hvost

            Try
                My.Computer.FileSystem.CreateDirectory(sPath)
            Catch ex As Exception
                MsgBox(ex.Message & ". Для набора данных " & Chr(34) & perName_raschet & Chr(34) & " нельзя создать именную папку для сохранения отчетов (см. инструкцию)! Переименуйте набор данных!")
                Exit Sub
            End Try

            Process.Start(sPath)

        End Sub

        ''' <summary>
        ''' Writes eight isoline tables from frmOutput's lists into a workbook with two sheets,
        ''' "Левый берег" and "Правый берег". Each sheet holds four three-column tables at A–C, E–G,
        ''' I–K and M–O, separated by the empty columns D, H and L. sPath and pDate_hvost must
        ''' already be set by prOtchet_Folder or prOtchet_Folder_MorfostvorN, because the file is
        ''' saved into that folder with that timestamp.
        ''' </summary>
        Sub prOtchet_Izodats_xls()

            ' Next worksheet row to write; each table restarts it at 5, below the two header rows,
            ' and after a table's loop it points one past the last data row.
            Dim i As Integer

            ' A separate hidden Excel instance for this report; it is quit once the workbook has
            ' been saved.
            ExApp = New Excel.Application()
            ExApp.Visible = False
            ' Must be set before Workbooks.Add, because the sheet count applies only to workbooks
            ' created afterwards; the two sheets become the left-bank and right-bank pages.
            ExApp.SheetsInNewWorkbook = 2
            ExApp.Workbooks.Add()

            'Отчет по изодатам - Левый берег
            WSheet = ExApp.Sheets(1)

            ' Lets the form handle pending messages while Excel starts, so the window keeps
            ' repainting during the long automation calls.
            Application.DoEvents()

            With WSheet
                ' Each table takes three columns, a narrow number column and two wide value
                ' columns, with an empty column between tables; the fourth table's middle column
                ' is 28 wide instead of 23 for its longer caption.
                .Columns(1).ColumnWidth = 9
                .Columns(2).ColumnWidth = 23
                .Columns(3).ColumnWidth = 23

                .Columns(1).HorizontalAlignment = 2
                .Columns(1).VerticalAlignment = 2
                .Columns(2).HorizontalAlignment = 3
                .Columns(2).VerticalAlignment = 2
                .Columns(3).HorizontalAlignment = 3
                .Columns(3).VerticalAlignment = 2

                .Columns(5).ColumnWidth = 9
                .Columns(6).ColumnWidth = 23
                .Columns(7).ColumnWidth = 23

                .Columns(5).HorizontalAlignment = 2
                .Columns(5).VerticalAlignment = 2
                .Columns(6).HorizontalAlignment = 3
                .Columns(6).VerticalAlignment = 2
                .Columns(7).HorizontalAlignment = 3
                .Columns(7).VerticalAlignment = 2

                .Columns(9).ColumnWidth = 9
                .Columns(10).ColumnWidth = 23
                .Columns(11).ColumnWidth = 23

                .Columns(9).HorizontalAlignment = 2
                .Columns(9).VerticalAlignment = 2
                .Columns(10).HorizontalAlignment = 3
                .Columns(10).VerticalAlignment = 2
                .Columns(11).HorizontalAlignment = 3
                .Columns(11).VerticalAlignment = 2

                .Columns(13).ColumnWidth = 9
                .Columns(14).ColumnWidth = 28
                .Columns(15).ColumnWidth = 23

                .Columns(13).HorizontalAlignment = 2
                .Columns(13).VerticalAlignment = 2
                .Columns(14).HorizontalAlignment = 3
                .Columns(14).VerticalAlignment = 2
                .Columns(15).HorizontalAlignment = 3
                .Columns(15).VerticalAlignment = 2

                Application.DoEvents()

                ' Row 1 is made taller so the long wrapped titles in the merged header cells can
                ' show on several lines.
                .Rows("1:1").RowHeight = 37

                .Name = "Левый берег"
                .Cells(1, 1) = "Изодата глубины в створе"
                .Cells(1, 1).Font.Bold = True
                ' Merging A1:C1 lets the title span its table's three columns; the text stays in
                ' the top-left cell, which is why the formatting that follows targets Cells(1, 1).
                .Range("A1:C1").Merge()
                .Cells(1, 1).WrapText = True
                .Cells(1, 1).HorizontalAlignment = 3

                .Cells(1, 5) = "Изодата скорости в створе"
                .Cells(1, 5).Font.Bold = True
                ' Excel range addresses are case-insensitive, so the lowercase e1:g1 is the same
                ' range as E1:G1.
                .Range("e1:g1").Merge()
                .Cells(1, 5).WrapText = True
                .Cells(1, 5).HorizontalAlignment = 3

                .Cells(1, 9) = "Изодата расчётной продолжительности затопления (время завершения осушения поймы реки)"
                .Cells(1, 9).Font.Bold = True
                .Range("i1:k1").Merge()
                .Cells(1, 9).WrapText = True
                .Cells(1, 9).HorizontalAlignment = 3

                .Cells(1, 13) = "Изодата фактической продолжительность затопления (время завершения осушения поймы реки)"
                .Cells(1, 13).Font.Bold = True
                .Range("m1:o1").Merge()
                .Cells(1, 13).WrapText = True
                .Cells(1, 13).HorizontalAlignment = 3


                ' Row 3 holds the short codes and row 4 the full captions for each table; data
                ' starts at row 5.
                .Cells(3, 1) = "N_stvora"
                .Cells(3, 2) = "hi_l"
                .Cells(3, 3) = "Ri_l"

                .Cells(4, 1) = "Номер створа"
                .Cells(4, 2) = "Изодата глубины в створе в направлении левого берега, м"
                .Cells(4, 3) = "Удаление от форватера в направлении левого берега, м"

                .Cells(4, 1).WrapText = True
                .Cells(4, 2).WrapText = True
                .Cells(4, 3).WrapText = True

                .Cells(3, 5) = "N_stvora"
                .Cells(3, 6) = "vi_l"
                .Cells(3, 7) = "Ri_l"

                .Cells(4, 5) = "Номер створа"
                .Cells(4, 6) = "Изодата скорости течения в направлении левого берега, м/с"
                .Cells(4, 7) = "Удаление от форватера в направлении левого берега, м"
                .Cells(4, 5).WrapText = True
                .Cells(4, 6).WrapText = True
                .Cells(4, 7).WrapText = True

                .Cells(3, 9) = "N_stvora"
                ' The left-bank codes of the two duration tables differ from the right-bank ones
                ' (Tos_p, Tfz_p); the Word report writes the same two sets.
                .Cells(3, 10) = "t_osi_ras"
                .Cells(3, 11) = "Ri_l"

                .Cells(4, 9) = "Номер створа"
                .Cells(4, 10) = "Изодата расчётной продолжительности затопления (время завершения осушения поймы реки), ч"
                .Cells(4, 11) = "Удаление от форватера в направлении левого берега, м"
                .Cells(4, 9).WrapText = True
                .Cells(4, 10).WrapText = True
                .Cells(4, 11).WrapText = True

                .Cells(3, 13) = "N_stvora"
                .Cells(3, 14) = "t_osi_fakt"
                .Cells(3, 15) = "Ri_l"

                .Cells(4, 13) = "Номер створа"
                .Cells(4, 14) = "Изодата фактической продолжительность затопления (время завершения осушения поймы реки), ч"
                .Cells(4, 15) = "Удаление от форватера в направлении левого берега, м"
                .Cells(4, 13).WrapText = True
                .Cells(4, 14).WrapText = True
                .Cells(4, 15).WrapText = True

                i = 5

                ' Copies the first three subitems of each ListView row as text; a row with fewer
                ' than three subitems raises an exception. An empty list writes nothing and leaves
                ' i at 5.
                For j As Integer = 0 To frmOutput.dgvGlubina_l.Items.Count - 1
                    .Cells(i, 1) = frmOutput.dgvGlubina_l.Items(j).SubItems(0).Text
                    .Cells(i, 2) = frmOutput.dgvGlubina_l.Items(j).SubItems(1).Text
                    .Cells(i, 3) = frmOutput.dgvGlubina_l.Items(j).SubItems(2).Text
                    i += 1
                Next


                ' Border indices 7 to 12 are the four outer edges plus the inside vertical and
                ' horizontal lines, so every cell from row 3 to the last data row gets a grid.
                ' With 10 rows i ends at 15 and the range is A3:C14; with an empty list it is
                ' A3:C4, the headers alone.
                For j As Integer = 7 To 12
                    With .Range("A3:C" & i - 1).Borders(j)
                        .LineStyle = 1
                        .ColorIndex = 0
                        .TintAndShade = 0
                        .Weight = 2
                    End With
                Next

                ' Each table restarts at row 5, so tables of different lengths end at different
                ' rows and each border range is computed from its own row count.
                i = 5

                For j As Integer = 0 To frmOutput.dgvSkorost_l.Items.Count - 1
                    .Cells(i, 5) = frmOutput.dgvSkorost_l.Items(j).SubItems(0).Text
                    .Cells(i, 6) = frmOutput.dgvSkorost_l.Items(j).SubItems(1).Text
                    .Cells(i, 7) = frmOutput.dgvSkorost_l.Items(j).SubItems(2).Text
                    i += 1
                Next


                For j As Integer = 7 To 12
                    With .Range("e3:g" & i - 1).Borders(j)
                        .LineStyle = 1
                        .ColorIndex = 0
                        .TintAndShade = 0
                        .Weight = 2
                    End With
                Next

                i = 5

                For j As Integer = 0 To frmOutput.dgvOsush_l.Items.Count - 1
                    .Cells(i, 9) = frmOutput.dgvOsush_l.Items(j).SubItems(0).Text
                    .Cells(i, 10) = frmOutput.dgvOsush_l.Items(j).SubItems(1).Text
                    .Cells(i, 11) = frmOutput.dgvOsush_l.Items(j).SubItems(2).Text
                    i += 1
                Next


                For j As Integer = 7 To 12
                    With .Range("i3:k" & i - 1).Borders(j)
                        .LineStyle = 1
                        .ColorIndex = 0
                        .TintAndShade = 0
                        .Weight = 2
                    End With
                Next

                i = 5

                For j As Integer = 0 To frmOutput.dgvOsush_fakt_l.Items.Count - 1
                    .Cells(i, 13) = frmOutput.dgvOsush_fakt_l.Items(j).SubItems(0).Text
                    .Cells(i, 14) = frmOutput.dgvOsush_fakt_l.Items(j).SubItems(1).Text
                    .Cells(i, 15) = frmOutput.dgvOsush_fakt_l.Items(j).SubItems(2).Text
                    i += 1
                Next

                For j As Integer = 7 To 12
                    With .Range("m3:o" & i - 1).Borders(j)
                        .LineStyle = 1
                        .ColorIndex = 0
                        .TintAndShade = 0
                        .Weight = 2
                    End With
                Next

            End With

            ' Drops the first sheet's reference before the variable is pointed at sheet 2.
            WSheet = Nothing

            'Отчет по изодатам - Правый берег
            WSheet = ExApp.Sheets(2)

            With WSheet
                ' The right-bank sheet repeats the left-bank layout line for line, with _p codes
                ' and captions naming the right bank; a layout change has to be made in both
                ' blocks and in prOtchet_Izodats_doc.
                .Name = "Правый берег"
                .Columns(1).ColumnWidth = 9
                .Columns(2).ColumnWidth = 23
                .Columns(3).ColumnWidth = 23

                .Columns(1).HorizontalAlignment = 2
                .Columns(1).VerticalAlignment = 2
                .Columns(2).HorizontalAlignment = 3
                .Columns(2).VerticalAlignment = 2
                .Columns(3).HorizontalAlignment = 3
                .Columns(3).VerticalAlignment = 2

                .Columns(5).ColumnWidth = 9
                .Columns(6).ColumnWidth = 23
                .Columns(7).ColumnWidth = 23

                .Columns(5).HorizontalAlignment = 2
                .Columns(5).VerticalAlignment = 2
                .Columns(6).HorizontalAlignment = 3
                .Columns(6).VerticalAlignment = 2
                .Columns(7).HorizontalAlignment = 3
                .Columns(7).VerticalAlignment = 2

                .Columns(9).ColumnWidth = 9
                .Columns(10).ColumnWidth = 23
                .Columns(11).ColumnWidth = 23

                .Columns(9).HorizontalAlignment = 2
                .Columns(9).VerticalAlignment = 2
                .Columns(10).HorizontalAlignment = 3
                .Columns(10).VerticalAlignment = 2
                .Columns(11).HorizontalAlignment = 3
                .Columns(11).VerticalAlignment = 2


                .Columns(13).ColumnWidth = 9
                .Columns(14).ColumnWidth = 28
                .Columns(15).ColumnWidth = 23

                .Columns(13).HorizontalAlignment = 2
                .Columns(13).VerticalAlignment = 2
                .Columns(14).HorizontalAlignment = 3
                .Columns(14).VerticalAlignment = 2
                .Columns(15).HorizontalAlignment = 3
                .Columns(15).VerticalAlignment = 2

                Application.DoEvents()

                .Rows("1:1").RowHeight = 37

                .Cells(1, 1) = "Изодата глубины в створе"
                .Cells(1, 1).Font.Bold = True
                .Range("A1:C1").Merge()
                .Cells(1, 1).WrapText = True
                .Cells(1, 1).HorizontalAlignment = 3

                .Cells(1, 5) = "Изодата скорости в створе"
                .Cells(1, 5).Font.Bold = True
                .Range("e1:g1").Merge()
                .Cells(1, 5).WrapText = True
                .Cells(1, 5).HorizontalAlignment = 3

                .Cells(1, 9) = "Изодата расчётной продолжительности затопления (время завершения осушения поймы реки)"
                .Cells(1, 9).Font.Bold = True
                .Range("i1:k1").Merge()
                .Cells(1, 9).WrapText = True
                .Cells(1, 9).HorizontalAlignment = 3

                .Cells(1, 13) = "Изодата фактической продолжительность затопления (время завершения осушения поймы реки)"
                .Cells(1, 13).Font.Bold = True
                .Range("m1:o1").Merge()
                .Cells(1, 13).WrapText = True
                .Cells(1, 13).HorizontalAlignment = 3


                .Cells(3, 1) = "N_stvora"
                .Cells(3, 2) = "hi_p"
                .Cells(3, 3) = "Ri_p"

                .Cells(4, 1) = "Номер створа"
                .Cells(4, 2) = "Изодата глубины в створе в направлении правого берега, м"
                .Cells(4, 3) = "Удаление от форватера в направлении правого берега, м"

                .Cells(4, 1).WrapText = True
                .Cells(4, 2).WrapText = True
                .Cells(4, 3).WrapText = True


                .Cells(3, 5) = "N_stvora"
                .Cells(3, 6) = "vi_p"
                .Cells(3, 7) = "Ri_p"

                .Cells(4, 5) = "Номер створа"
                .Cells(4, 6) = "Изодата скорости течения в направлении правого берега, м/с"
                .Cells(4, 7) = "Удаление от форватера в направлении правого берега, м"
                .Cells(4, 5).WrapText = True
                .Cells(4, 6).WrapText = True
                .Cells(4, 7).WrapText = True

                .Cells(3, 9) = "N_stvora"
                .Cells(3, 10) = "Tos_p"
                .Cells(3, 11) = "Ri_p"

                .Cells(4, 9) = "Номер створа"
                .Cells(4, 10) = "Изодата расчётной продолжительности затопления (время завершения осушения поймы реки), ч"
                .Cells(4, 11) = "Удаление от форватера в направлении правого берега, м"
                .Cells(4, 9).WrapText = True
                .Cells(4, 10).WrapText = True
                .Cells(4, 11).WrapText = True


                .Cells(3, 13) = "N_stvora"
                .Cells(3, 14) = "Tfz_p"
                .Cells(3, 15) = "Ri_p"

                .Cells(4, 13) = "Номер створа"
                .Cells(4, 14) = "Изодата фактической продолжительность затопления (время завершения осушения поймы реки), ч"
                .Cells(4, 15) = "Удаление от форватера в направлении правого берега, м"
                .Cells(4, 13).WrapText = True
                .Cells(4, 14).WrapText = True
                .Cells(4, 15).WrapText = True

                i = 5

                For j As Integer = 0 To frmOutput.dgvGlubina_p.Items.Count - 1
                    .Cells(i, 1) = frmOutput.dgvGlubina_p.Items(j).SubItems(0).Text
                    .Cells(i, 2) = frmOutput.dgvGlubina_p.Items(j).SubItems(1).Text
                    .Cells(i, 3) = frmOutput.dgvGlubina_p.Items(j).SubItems(2).Text
                    i += 1
                Next

                For j As Integer = 7 To 12
                    With .Range("A3:C" & i - 1).Borders(j)
                        .LineStyle = 1
                        .ColorIndex = 0
                        .TintAndShade = 0
                        .Weight = 2
                    End With
                Next

                i = 5

                For j As Integer = 0 To frmOutput.dgvSkorost_p.Items.Count - 1
                    .Cells(i, 5) = frmOutput.dgvSkorost_p.Items(j).SubItems(0).Text
                    .Cells(i, 6) = frmOutput.dgvSkorost_p.Items(j).SubItems(1).Text
                    .Cells(i, 7) = frmOutput.dgvSkorost_p.Items(j).SubItems(2).Text
                    i += 1
                Next


                For j As Integer = 7 To 12
                    With .Range("e3:g" & i - 1).Borders(j)
                        .LineStyle = 1
                        .ColorIndex = 0
                        .TintAndShade = 0
                        .Weight = 2
                    End With
                Next

                i = 5

                For j As Integer = 0 To frmOutput.dgvOsush_p.Items.Count - 1
                    .Cells(i, 9) = frmOutput.dgvOsush_p.Items(j).SubItems(0).Text
                    .Cells(i, 10) = frmOutput.dgvOsush_p.Items(j).SubItems(1).Text
                    .Cells(i, 11) = frmOutput.dgvOsush_p.Items(j).SubItems(2).Text
                    i += 1
                Next


                For j As Integer = 7 To 12
                    With .Range("i3:k" & i - 1).Borders(j)
                        .LineStyle = 1
                        .ColorIndex = 0
                        .TintAndShade = 0
                        .Weight = 2
                    End With
                Next

                i = 5

                For j As Integer = 0 To frmOutput.dgvOsush_fakt_p.Items.Count - 1
                    .Cells(i, 13) = frmOutput.dgvOsush_fakt_p.Items(j).SubItems(0).Text
                    .Cells(i, 14) = frmOutput.dgvOsush_fakt_p.Items(j).SubItems(1).Text
                    .Cells(i, 15) = frmOutput.dgvOsush_fakt_p.Items(j).SubItems(2).Text
                    i += 1
                Next

                For j As Integer = 7 To 12
                    With .Range("m3:o" & i - 1).Borders(j)
                        .LineStyle = 1
                        .ColorIndex = 0
                        .TintAndShade = 0
                        .Weight = 2
                    End With
                Next

            End With

            ' Worksheet.SaveAs saves the whole workbook, both sheets, as .xlsx in the run folder,
            ' named Izodats_ plus the calculation name and the timestamp.
            WSheet.SaveAs(sPath & "\Izodats_" & perName_raschet & "_" & pDate_hvost & ".xlsx")
            ' Quits Excel after saving; the references are then cleared so the next call starts a
            ' new instance.
            ExApp.Quit()

            WSheet = Nothing
            ExApp = Nothing

        End Sub

        ''' <summary>
        ''' Reports on the dam and its cascade: the dam's values and, for the dam and each
        ''' section, its distance and its results. Saved into sPath, so prOtchet_Folder runs first.
        ''' </summary>
        Sub prOtchet_GU()
            ' Opens a hidden Word document; every prWordLine below appends to it and prWordSave
            ' writes and closes it.
            prWordNew()
            prWordLine("Отчет по гидроузлу: " & perName_raschet)
            ' A two-argument line becomes the label, a tab and the value, the value printed by its
            ' ToString in the current culture.
            prWordLine("Объем водохранилища при НПУ Ww, м3", Ww)
            prWordLine("Глубина водохранилища при НПУ Hw, м", Hw)
            prWordLine("Площадь зеркала водохранилища при НПУ Sw, м2", Sw)
            prWordLine("Ширина водохранилища у плотины Bw, м", Bw)
            prWordLine("Глубина реки в нижнем бьефе гидроузла Hb0, м", Hb0)
            prWordLine("Ширина реки в нижнем бьефе гидроузла Bb0, м", Bb0)
            prWordLine("Скорость течения реки в нижнем бьефе гидроузла Vb0, м/с", Vb0)
            prWordLine("Глубина водохранилища у плотины в момент разрушения Hp, м", Hp)
            prWordLine("Степень разрушения гидроузла Ep", Ep)
            prWordLine("Высота порога прорана P, м", p)
            prWordLine("Отметка уреза воды водохранилища у плотины Zw, м", Zw)
            ' With no arguments prWordLine joins an empty array and adds only a line break, a
            ' blank paragraph between the input block and the table.
            prWordLine()
            ' Header of the results table: eleven tab-separated columns in the same order as the
            ' values of each row below.
            prWordLine("N_stvora", "Lci, км", "Tfi, ч", "Tgi, ч", "Txi, ч", "Hi, м", "Hgi, м", "Zi, м", "Vi, м/с", "Mbi_l, м", "Mbi_p, м")
            ' Runs from 0 to NumberOfSect inclusive, one row for the dam plus one per section;
            ' three sections give four rows. Result arrays use i directly, while Lci is zero-based
            ' and holds section i at i - 1, so the dam row gets distance 0.
            For i As Integer = 0 To NumberOfSect
                prWordLine(i, If(i = 0, 0, Lci(i - 1)), Tfi(i), Tgi(i), Txi(i), Hi(i), Hgi(i), Zi(i), Vi(i), pMbi_l(i), pMbi_p(i))
            Next
            ' Saves as otchet_GU plus the name and timestamp, as .docx in sPath, then closes Word.
            prWordSave("otchet_GU")
        End Sub

        ''' <summary>
        ''' The Word twin of prOtchet_Izodats_xls: the same eight tables, titles, codes and captions,
        ''' from the same frmOutput lists, with the cells of a row tab-separated.
        ''' </summary>
        Sub prOtchet_Izodats_doc()
            ' Read as pLists(b, k): b is the bank (0 left, 1 right) and k the table (0 depth, 1
            ' velocity, 2 calculated duration, 3 actual duration), the order also used by pCode
            ' and pTitle.
            Dim pLists(,) As ListView = frmOutput.IzodatLists
            ' Codes per bank and table, the same strings the Excel report writes in row 3 of each
            ' sheet.
            Dim pCode(,) As String = {{"hi_l", "vi_l", "t_osi_ras", "t_osi_fakt"}, {"hi_p", "vi_p", "Tos_p", "Tfz_p"}}
            Dim pRi() As String = {"Ri_l", "Ri_p"}
            Dim pBereg() As String = {"Левый берег", "Правый берег"}
            Dim pNapr() As String = {"левого", "правого"}
            Dim pTitle() As String = {"Изодата глубины в створе", "Изодата скорости в створе", "Изодата расчётной продолжительности затопления (время завершения осушения поймы реки)", "Изодата фактической продолжительность затопления (время завершения осушения поймы реки)"}

            prWordNew()
            For b As Integer = 0 To 1
                ' Captions are rebuilt per bank because the depth and velocity captions name the
                ' bank; the two duration captions are their titles plus the hour unit.
                Dim pCaption() As String = {"Изодата глубины в створе в направлении " & pNapr(b) & " берега, м", "Изодата скорости течения в направлении " & pNapr(b) & " берега, м/с", pTitle(2) & ", ч", pTitle(3) & ", ч"}
                prWordLine(pBereg(b))
                For k As Integer = 0 To 3
                    prWordLine(pTitle(k))
                    prWordLine("N_stvora", pCode(b, k), pRi(b))
                    prWordLine("Номер створа", pCaption(k), "Удаление от форватера в направлении " & pNapr(b) & " берега, м")
                    ' Each row prints its first three subitems tab-separated; an empty list prints
                    ' only the title and header lines before the blank line.
                    For Each pItem As ListViewItem In pLists(b, k).Items
                        prWordLine(pItem.SubItems(0).Text, pItem.SubItems(1).Text, pItem.SubItems(2).Text)
                    Next
                    ' A blank paragraph separates consecutive tables, including across the bank
                    ' change.
                    prWordLine()
                Next
            Next
            ' The file name takes the timestamp of the last folder call, so this file lands beside
            ' the Excel file of the same run only when no other folder call came in between.
            prWordSave("Izodats")
        End Sub

        ''' <summary>
        ''' Report on section p_nStvor (from 1): its inputs, its contours on both banks and its
        ''' results, in the section's own folder.
        ''' </summary>
        Sub prOt_St_N(ByVal p_nStvor As Integer)
            ' k is the zero-based index into the per-section input arrays (Lci, Zbi, contours,
            ' Hi_1_5 and the like), while result arrays such as Tfi, Hi and pMbi_l are read at
            ' p_nStvor because their index 0 is the dam. For section 2, inputs come from index 1
            ' and results from index 2.
            Dim k As Integer = p_nStvor - 1

            ' Creates the section's own folder first, which sets sPath and pDate_hvost for
            ' prWordSave; reports of different sections therefore end up in different folders.
            prOtchet_Folder_MorfostvorN(p_nStvor)
            prWordNew()
            prWordLine("Отчет по морфоствору №" & p_nStvor & ": " & perName_raschet)
            prWordLine("Удаление морфоствора от створа гидроузла Lci, км", Lci(k))
            prWordLine("Отметка уреза воды Zbi, м", Zbi(k))
            prWordLine("Глубина реки Hbi, м", Hbi(k))
            prWordLine("Ширина реки Bbi, м", Bbi(k))
            prWordLine("Скорость течения реки Vbi, м/с", Vbi(k))
            prWordLine("Высота бровки левого берега HmLi, м", HmLi(k))
            prWordLine("Ширина поймы реки слева от фарватера BpLi, м", BpLi(k))
            prWordLine("Высота бровки правого берега HmRi, м", HmRi(k))
            prWordLine("Ширина поймы реки справа от фарватера BpRi, м", BpRi(k))
            prWordLine("Коэффициент геоморфологических условий рельефа Kgm", Kgm(k))
            ' The z0 distances to the left (Л) and right (П) side are labelled with the section
            ' number, so section 2 prints z0-2-Л and z0-2-П.
            prWordLine("Удаление от фарватера z0-" & p_nStvor & "-Л, м", p_z01(k))
            prWordLine("Удаление от фарватера z0-" & p_nStvor & "-П, м", p_z02(k))
            prWordLine()
            prWordLine("Горизонтали левого берега", "Zli, м", "Bli, м")
            ' Prints NumberOfZli(k) contour rows numbered from 1; a count of 0 prints only the
            ' heading line.
            For j As Integer = 0 To NumberOfZli(k) - 1
                prWordLine(j + 1, Zli(k, j), Bli(k, j))
            Next
            prWordLine("Горизонтали правого берега", "Zri, м", "Bri, м")
            For j As Integer = 0 To NumberOfZri(k) - 1
                prWordLine(j + 1, Zri(k, j), Bri(k, j))
            Next
            prWordLine()
            ' From here on the values are results, read at p_nStvor rather than at k.
            prWordLine("Время добегания фронта волны Tfi, ч", Tfi(p_nStvor))
            prWordLine("Время добегания гребня волны Tgi, ч", Tgi(p_nStvor))
            prWordLine("Время добегания хвоста волны Txi, ч", Txi(p_nStvor))
            prWordLine("Глубина затопления Hi, м", Hi(p_nStvor))
            prWordLine("Высота волны Hgi, м", Hgi(p_nStvor))
            prWordLine("Максимальная отметка затопления Zi, м", Zi(p_nStvor))
            prWordLine("Скорость течения Vi, м/с", Vi(p_nStvor))
            prWordLine("Удаление границы затопления влево Mbi_l, м", pMbi_l(p_nStvor))
            prWordLine("Удаление границы затопления вправо Mbi_p, м", pMbi_p(p_nStvor))
            ' The isoline arrays are indexed by bank first (0 left, 1 right) and then by the
            ' zero-based section index k.
            prWordLine("Удаление изолинии глубины 1,5 м влево, м", Hi_1_5(0, k))
            prWordLine("Удаление изолинии глубины 1,5 м вправо, м", Hi_1_5(1, k))
            prWordLine("Удаление изолинии глубины 3 м влево, м", Hi_3(0, k))
            prWordLine("Удаление изолинии глубины 3 м вправо, м", Hi_3(1, k))
            ' Saved as otchet_Stvor plus the section number, the name and the timestamp.
            prWordSave("otchet_Stvor" & p_nStvor)
        End Sub

        ''' <summary>
        ''' Saves the schemes that postr_grfProfil(p_nStvor) has drawn as PNG images in the
        ''' section's folder: the profile, and for a section (not the dam) the H, B and V graphs.
        ''' </summary>
        Sub prOtchet_Morfostvor_N(ByVal p_nStvor As Integer)
            ' Each call makes a new folder; the images show what the charts hold at this moment,
            ' so postr_grfProfil must already have drawn this same section.
            prOtchet_Folder_MorfostvorN(p_nStvor)
            prSavePng(frmOutput.ZedGraph2, "Stvor" & p_nStvor & "_profil")
            ' The dam (0) gets only the profile image, because postr_grfProfil draws the H, B and
            ' V graphs for sections only.
            If p_nStvor > 0 Then
                prSavePng(frmOutput.grfGubina, "Stvor" & p_nStvor & "_H")
                prSavePng(frmOutput.grfShirina, "Stvor" & p_nStvor & "_B")
                prSavePng(frmOutput.grfSkorost, "Stvor" & p_nStvor & "_V")
            End If
        End Sub

        ''' <summary>
        ''' Writes the chart's current image as a PNG named by pFile, the calculation name and the
        ''' run timestamp; FileMode.Create replaces a file of the same name.
        ''' </summary>
        Private Sub prSavePng(ByVal pGraph As ZedGraphControl, ByVal pFile As String)
            ' A FileStream, unlike Image.Save with a file name, takes the backslash paths.
            Using pStream As New IO.FileStream(sPath & "\" & pFile & "_" & perName_raschet & "_" & pDate_hvost & ".png", IO.FileMode.Create)
                ' GetImage renders the pane at its current size; the Using block closes the stream
                ' even when the save throws.
                pGraph.GetImage().Save(pStream, Imaging.ImageFormat.Png)
            End Using
        End Sub

        ''' <summary>
        ''' Starts a separate hidden Word instance for each report and takes a range over the whole,
        ''' still empty document.
        ''' </summary>
        Private Sub prWordNew()
            WordApp = New Word.Application()
            WordApp.Visible = False
            thisDoc = WordApp.Documents.Add()
            ' Range.InsertAfter grows the range to include the inserted text, so keeping this one
            ' range makes each prWordLine call land after the previous one, in call order.
            thisRange = thisDoc.Range()
        End Sub

        ''' <summary>Adds one paragraph, its values tab-separated.</summary>
        Private Sub prWordLine(ByVal ParamArray pText() As Object)
            ' Each value is turned into text by ToString, so numbers appear in the current
            ' culture's format and are not rounded to a fixed number of decimals; vbCrLf ends the
            ' paragraph.
            thisRange.InsertAfter(String.Join(vbTab, pText) & vbCrLf)
        End Sub

        ''' <summary>
        ''' Ends the sequence begun by prWordNew: saves pFile_name_timestamp.docx in sPath, closes
        ''' the document, quits Word and clears the fields, so another report needs a new prWordNew
        ''' first.
        ''' </summary>
        Private Sub prWordSave(ByVal pFile As String)
            thisDoc.SaveAs(sPath & "\" & pFile & "_" & perName_raschet & "_" & pDate_hvost & ".docx")
            thisDoc.Close()
            WordApp.Quit()
            thisRange = Nothing
            thisDoc = Nothing
            WordApp = Nothing
        End Sub

        ''' <summary>
        ''' Plots the arrival times of the wave front, crest and tail against distance from the dam
        ''' on ZedGraph1, with a dashed vertical at each section.
        ''' </summary>
        Sub postr_grfTdob()

            Dim zgItem_Tfi As LineItem
            Dim zgItem_Tgi As LineItem
            Dim zgItem_Txi As LineItem

            Dim i As Integer

            With frmOutput.ZedGraph1


                .GraphPane.Title.Text = "Скоростные характеристики гидродинамики волны"
                .GraphPane.XAxis.Title.Text = "Удаление створа от гидроузла Lci, км"
                .GraphPane.YAxis.Title.Text = "Время добегания, ч"

                .IsShowPointValues = True

                ' Подготовка массива определений осей скоростных характеристик Tfi, Tgi, Txi

                Dim list_Tfi As New PointPairList()
                Dim list_Tgi As New PointPairList()
                Dim list_Txi As New PointPairList()

                ' The dam (i = 0) is plotted at 0 km and section i at Lci(i - 1), so three
                ' sections give four points per curve: (0, Tfi(0)), (Lci(0), Tfi(1)) and so on.
                For i = 0 To (NumberOfSect) Step +1
                    If i = 0 Then
                        list_Tfi.Add(0, Tfi(i))
                        list_Tgi.Add(0, Tgi(i))
                        list_Txi.Add(0, Txi(i))
                    Else
                        list_Tfi.Add(Lci(i - 1), Tfi(i))
                        list_Tgi.Add(Lci(i - 1), Tgi(i))
                        list_Txi.Add(Lci(i - 1), Txi(i))
                    End If
                Next

                ' XCross symbols mark the computed points; the three curves share both axes and
                ' differ only in colour and legend text.
                zgItem_Tfi = .GraphPane.AddCurve("фронт волны Тфi", list_Tfi, Color.Blue, SymbolType.XCross)
                zgItem_Tgi = .GraphPane.AddCurve("гребень волны Тгi", list_Tgi, Color.Red, SymbolType.XCross)
                zgItem_Txi = .GraphPane.AddCurve("хвост волны Тхi", list_Txi, Color.Green, SymbolType.XCross)

                zgItem_Tfi.Line.Width = 3
                zgItem_Tgi.Line.Width = 3
                zgItem_Txi.Line.Width = 3

                'Вертикальные линии - створы
                For i = 0 To NumberOfSect - 1 Step +1
                    ' With XScaleYChartFraction, X is in km on the data scale and Y runs from 0 to
                    ' 1 as a fraction of the chart height, so each line spans the full plot
                    ' whatever the time range; clipping stops lines outside the X range from
                    ' drawing into the margins.
                    Dim myLine As New LineObj(Color.Black, Lci(i), 0, Lci(i), 1)
                    myLine.Location.CoordinateFrame = CoordType.XScaleYChartFraction
                    myLine.IsClippedToChartRect = True
                    myLine.Line.Style = Drawing2D.DashStyle.Dash
                    myLine.Line.Width = 1
                    .GraphPane.GraphObjList.Add(myLine)
                Next

                ' AxisChange recomputes the scales from the new curves, and Invalidate makes the
                ' control repaint.
                .AxisChange()
                .Invalidate()

            End With

        End Sub

        ''' <summary>
        ''' Finds the distance pGr_1 at which the wave front arrives after 1 hour, interpolates the
        ''' wave height there, draws both on grafZone with a Delta band and writes a verdict to
        ''' txtKatRazr. The shared fields pGr_1, pHi_Gr_1 and prDelta are not reset here, so when no
        ''' interval crosses 1 h they keep the values they held before the call.
        ''' </summary>
        Sub postr_grfZon_kat_razr()

            Dim i As Integer
            Dim Messages As String

            With frmOutput.grafZone

                .GraphPane.Title.Text = "Удаление зоны катастрофических разрушений от нижнего бьефа"
                .GraphPane.XAxis.Title.Text = "Удаление от гидроузла, км"
                .GraphPane.YAxis.Title.Text = "Время добегания, ч"

                .IsShowPointValues = True

                ' Подготовка фронта волны Тфi
                Dim list_Tfi As New PointPairList()

                ' Walks the dam and all sections; only an interval whose front time goes from at
                ' most 1 h to above 1 h updates the results, and if several do, the last one wins.
                For i = 0 To (NumberOfSect) Step +1
                    If i = 0 Then
                        list_Tfi.Add(0, Tfi(i))
                    Else
                        If Tfi(i - 1) <= 1 And Tfi(i) > 1 Then
                            ' The condition guarantees Tfi(i) > 1 ≥ Tfi(i - 1), so the divisor is
                            ' positive. Tfi(i) belongs to distance Lci(i - 1), so the previous
                            ' section lies at Lci(i - 2), or at the dam (0 km) for i = 1. Worked
                            ' example: sections at 10 and 14 km with front times 0.8 and 1.2 h give
                            ' a fraction of (1.2 - 1)/(1.2 - 0.8) = 0.5, so pGr_1 = 14 - 0.5·4 = 12
                            ' km.
                            pGr_1 = Lci(i - 1) - ((Tfi(i) - 1) / (Tfi(i) - Tfi(i - 1))) * (Lci(i - 1) - If(i = 1, 0, Lci(i - 2)))
                            ' Both branches give the same linear value, Hgi(i) minus f times
                            ' (Hgi(i) - Hgi(i - 1)), with f the same fraction as in the distance
                            ' formula; f = 0.5 with heights 6 and 4 m gives 5 m.
                            If Hgi(i) > Hgi(i - 1) Then
                                pHi_Gr_1 = Hgi(i) - ((Tfi(i) - 1) / (Tfi(i) - Tfi(i - 1))) * (Hgi(i) - Hgi(i - 1))
                            Else
                                pHi_Gr_1 = Hgi(i) + ((Tfi(i) - 1) / (Tfi(i) - Tfi(i - 1))) * (Hgi(i - 1) - Hgi(i))
                            End If

                            ' prDelta(0) is True when the band below pGr_1 reaches no section,
                            ' that is when pGr_1 times (1 - Delta) still lies beyond the previous
                            ' section. With pGr_1 = 12 km, a Delta of 0.1 and the previous section
                            ' at 10 km, the lower edge is 10.8 km, so the flag is True and extra
                            ' sections are recommended there.
                            If pGr_1 - pGr_1 * Delta <= If(i = 1, 0, Lci(i - 2)) Then
                                prDelta(0) = False
                            Else
                                prDelta(0) = True
                            End If

                            ' prDelta(1) checks the band above in the same way: with the upper
                            ' edge at 13.2 km and the next section at 14 km the flag is True, and
                            ' it turns False once the edge reaches that section.
                            If pGr_1 + pGr_1 * Delta >= Lci(i - 1) Then
                                prDelta(1) = False
                            Else
                                prDelta(1) = True
                            End If

                        End If

                        ' Every section is plotted, not only the interval that contains the 1-hour
                        ' crossing.
                        list_Tfi.Add(Lci(i - 1), Tfi(i))
                    End If
                Next

                'Вертикальные линии - створы
                For i = 0 To NumberOfSect - 1 Step +1
                    Dim myLine As New LineObj(Color.Black, Lci(i), 0, Lci(i), 1)
                    myLine.Location.CoordinateFrame = CoordType.XScaleYChartFraction
                    myLine.IsClippedToChartRect = True
                    myLine.Line.Style = Drawing2D.DashStyle.Dash
                    myLine.Line.Width = 1
                    .GraphPane.GraphObjList.Add(myLine)
                Next

                ' первая изолиния  Hi = 0;  i = 1...p_In_vypelnenno_strok (зона разрушений следует из Z1 при интерполяции)

                Dim myLine1 As New LineObj(Color.Red, pGr_1, 0, pGr_1, 1)
                ' Thick solid red line at the 1-hour distance, spanning the full chart height
                ' through the chart-fraction Y frame.
                myLine1.Location.CoordinateFrame = CoordType.XScaleYChartFraction
                myLine1.IsClippedToChartRect = True
                myLine1.Line.Style = Drawing2D.DashStyle.Solid
                myLine1.Line.Width = 5
                .GraphPane.GraphObjList.Add(myLine1)
                myLine1.IsVisible = True

                'Дельта-отклонения
                Dim list_DeltaMinus_1 As New PointPairList()
                ' list_DeltaPlus_1 never receives points, so its orange curve shows only as a
                ' legend entry; list_DeltaMinus_1 gets two points at pGr_1 times (1 + Delta), at 0
                ' and 1 h, drawn on the time scale.
                Dim list_DeltaPlus_1 As New PointPairList()

                'Дельта+
                list_DeltaMinus_1.Add(pGr_1 + pGr_1 * Delta, 0)
                list_DeltaMinus_1.Add(pGr_1 + pGr_1 * Delta, 1)

                'Дельта-
                Dim myLine_1_DM As New LineObj(Color.Orange, pGr_1 - pGr_1 * Delta, 0, pGr_1 - pGr_1 * Delta, 1)
                ' The two orange dashed lines bound the band from pGr_1 times (1 - Delta) to pGr_1
                ' times (1 + Delta); with 12 km and 0.1 they stand at 10.8 and 13.2 km.
                myLine_1_DM.Location.CoordinateFrame = CoordType.XScaleYChartFraction
                myLine_1_DM.IsClippedToChartRect = True
                myLine_1_DM.Line.Style = Drawing2D.DashStyle.Dash
                myLine_1_DM.Line.Width = 3
                .GraphPane.GraphObjList.Add(myLine_1_DM)
                myLine_1_DM.IsVisible = True

                'Дельта+
                Dim myLine_1_DP As New LineObj(Color.Orange, pGr_1 + pGr_1 * Delta, 0, pGr_1 + pGr_1 * Delta, 1)
                myLine_1_DP.Location.CoordinateFrame = CoordType.XScaleYChartFraction
                myLine_1_DP.IsClippedToChartRect = True
                myLine_1_DP.Line.Style = Drawing2D.DashStyle.Dash
                myLine_1_DP.Line.Width = 3
                .GraphPane.GraphObjList.Add(myLine_1_DP)
                myLine_1_DP.IsVisible = True

                ' при отметке Вр_с_я<3  (relief can saw is less than 3 metres high) отсечение не выполняется
                If pHi_Gr_1 > 3 Then

                    ' Reached only when the interpolated height at the 1-hour line exceeds 3 m;
                    ' the arrow is drawn and the distance is reported in km and m, otherwise the
                    ' message states that no zone exists and gives the height.
                    Dim xArrow, yArrow, x1, y1 As Double

                    'рисую стрелки снизу вверх от нижнего бьефа

                    xArrow = pGr_1
                    yArrow = 1
                    x1 = 0
                    y1 = 1

                    ' ArrowObj takes start x, start y, end x, end y. The arrow runs from (0, 1 h)
                    ' to (pGr_1, 1 h) in scale units.
                    Dim Arrow_I As New ArrowObj(x1, y1, xArrow, yArrow)
                    Arrow_I.Line.Color = Color.Red
                    .GraphPane.GraphObjList.Add(Arrow_I)

                    'Выводим в текстовой зоне результат
                    Messages = "Зона катастрофических разрушений на удалении " & Format(pGr_1, "0.000") & "км (" & Format(pGr_1 * 1000, "0") & " м): " & "высота волны на линии добегания 1 час составляет " & Format(pHi_Gr_1, "0.00") & " м."
                Else
                    Messages = "Зона катастрофических разрушений отсутствует, т.к. глубина затопления на линии добегания волны за 1 час менее 3 метра и составляет " & Format(pHi_Gr_1, "0.00") & " м."
                End If

                ' The appended advice depends on both flags: lower only adds one range and a
                ' closing period, upper only adds one range in a sentence of its own, both add two
                ' ranges joined by и, and neither adds nothing.
                If prDelta(0) Then
                    Messages = Messages & " Для уточнения высоты волны в границах зоны добегания 1 часа рекомендуется ввести дополнительные створы на удалениях от " & Format(pGr_1 - pGr_1 * Delta, "0.000") & "км (" & Format((pGr_1 - pGr_1 * Delta) * 1000, "0") & " м) до " & Format(pGr_1, "0.000") & "км (" & Format(pGr_1 * 1000, "0") & " м)"
                End If

                If prDelta(1) Then
                    If prDelta(0) Then
                        Messages = Messages & " и от " & Format(pGr_1, "0.000") & "км (" & Format(pGr_1 * 1000, "0") & " м) до " & Format(pGr_1 + pGr_1 * Delta, "0.000") & "км (" & Format((pGr_1 + pGr_1 * Delta) * 1000, "0") & " м)."
                    Else
                        Messages = Messages & " Для уточнения высоты волны в границах зоны добегания 1 часа рекомендуется ввести дополнительный створ на удалении от " & Format(pGr_1, "0.000") & "км (" & Format(pGr_1 * 1000, "0") & " м) до " & Format(pGr_1 + pGr_1 * Delta, "0.000") & "км (" & Format((pGr_1 + pGr_1 * Delta) * 1000, "0") & " м)."
                    End If
                Else
                    If prDelta(0) Then
                        Messages = Messages & "."
                    End If
                End If

                ' The assembled text replaces whatever txtKatRazr showed before.
                frmOutput.txtKatRazr.Text = Messages

                Dim zgItem_Tfi, zgItem_Tf_1, zgItem_dopolnitelnye_stvory As LineItem

                zgItem_Tfi = .GraphPane.AddCurve("фронт волны Тфi", list_Tfi, Color.Blue, SymbolType.XCross)
                zgItem_Tf_1 = .GraphPane.AddCurve("удаление от нижнего бьефа за время добегания волны 1,0ч", list_DeltaMinus_1, Color.Red, SymbolType.XCross)
                zgItem_dopolnitelnye_stvory = .GraphPane.AddCurve("рекомендуемые дополнительные створы", list_DeltaPlus_1, Color.Orange, SymbolType.VDash)

                .GraphPane.Legend.Border.IsVisible = False

                zgItem_Tfi.Line.Width = 3

                .GraphPane.XAxis.Scale.Min = 0
                ' The X range ends just past the upper band edge: 0 to pGr_1 times (1 + Delta)
                ' plus 5 % of pGr_1 times Delta; with 12 km and 0.1 that is 13.2 + 0.06 = 13.26
                ' km.
                .GraphPane.XAxis.Scale.Max = pGr_1 + pGr_1 * Delta + pGr_1 * Delta * 0.05

                .GraphPane.YAxis.Scale.Min = 0
                ' Y is fixed at 0 to 2 h, which keeps the 1-hour level in the middle of the plot.
                .GraphPane.YAxis.Scale.Max = 2

                .AxisChange()
                .Invalidate()

            End With

        End Sub


        ''' <summary>
        ''' Draws a plan view of the zones on grafZone: X is distance from the dam, positive Y the
        ''' extent onto the left bank and negative Y onto the right bank. Each zone whose check box
        ''' is ticked becomes one outline, and a blue vertical shows where the front stands at a
        ''' chosen time.
        ''' </summary>
        Sub postr_grafZone()

            ' при отметке Вр_с_я<1,5  (relief can saw is less than 1,5 metres high) отсечение не выполняется

            Dim zgItem_Tfi As LineItem
            Dim zgItem_VDZM, zgItem_VKZM, zgItem_sicheniy_kriteriy As LineItem

            Dim i As Integer

            With frmOutput.grafZone

                ' Only the curves are cleared; line and text objects already on the pane stay.
                .GraphPane.CurveList.Clear()
                .GraphPane.Title.Text = "График формирования зон ВЗМ, ВКЗМ и КР"
                .GraphPane.XAxis.Title.Text = "Удаление от гидроузла, км"
                .GraphPane.YAxis.Title.Text = "Удаление от берега, м (" & Chr(34) & "-" & Chr(34) & " - правый, " & Chr(34) & "+" & Chr(34) & " - левый)"

                .IsShowPointValues = True

                Dim list_Tfi As New PointPairList()

                ' pMaxY(0) and pMaxY(1) track the largest left and right extents among the zones
                ' drawn; both start at 0 and later set the Y range and the length of the front
                ' line.
                Dim pMaxY(1) As Double

                ' The outline goes out along the left bank from the dam and comes back along the
                ' right bank with negated values. With two sections and left and right extents
                ' L0..L2 and R0..R2 the points are (0, L0), (Lci(0), L1), (Lci(1), L2), (Lci(1),
                ' -R2), (Lci(0), -R1), (0, -R0).
                If frmOutput.CheckBox1.Checked Then

                    Dim pointList_ZonVBbMs As New PointPairList()
                    'leftbank
                    For i = 0 To NumberOfSect Step +1
                        If pMaxY(0) < pMbi_l(i) Then pMaxY(0) = pMbi_l(i)
                        If i = 0 Then
                            pointList_ZonVBbMs.Add(0, pMbi_l(i))
                        Else
                            pointList_ZonVBbMs.Add(Lci(i - 1), pMbi_l(i))
                        End If
                    Next

                    'rightbank
                    For i = NumberOfSect To 0 Step -1
                        ' The right bank is walked from the last section back to the dam so the
                        ' outline closes at x = 0; the maximum is tracked as a positive value.
                        If pMaxY(1) < pMbi_p(i) Then pMaxY(1) = pMbi_p(i)
                        If i = 0 Then
                            pointList_ZonVBbMs.Add(0, -pMbi_p(i))
                        Else
                            pointList_ZonVBbMs.Add(Lci(i - 1), -pMbi_p(i))
                        End If
                    Next

                    zgItem_VDZM = .GraphPane.AddCurve("зона ВЗМ", pointList_ZonVBbMs, Color.Green, SymbolType.XCross)

                End If


                ' VKZM uses the 1.5 m depth isoline. At the dam it scales the flooded width beyond
                ' the channel half-width by (Hi(0) - 1.5)/Hi(0): Hi(0) = 6 m, pMbi_l(0) = 500 m
                ' and Bb0 = 200 m give 0.75 times 400 = 300 m, and a dam depth under 1.5 m gives
                ' 0.
                If frmOutput.CheckBox2.Checked Then
                    Dim list_VKZM As New PointPairList()

                    'leftbank
                    For i = 0 To (NumberOfSect) Step +1
                        If i = 0 Then
                            If Hi(0) < 1.5 Then
                                list_VKZM.Add(0, 0)
                            Else
                                If pMaxY(0) < ((Hi(0) - 1.5) / Hi(0)) * (pMbi_l(i) - Bb0 / 2) Then pMaxY(0) = ((Hi(0) - 1.5) / Hi(0)) * (pMbi_l(i) - Bb0 / 2)
                                list_VKZM.Add(0, ((Hi(0) - 1.5) / Hi(0)) * (pMbi_l(i) - Bb0 / 2))
                            End If
                        Else
                            ' At a section the extent is the isoline distance minus that side's
                            ' z0, so 250 - 100 gives 150 m; a negative result, isoline inside the
                            ' channel, is plotted as 0.
                            If Hi_1_5(0, i - 1) - p_z01(i - 1) < 0 Then
                                list_VKZM.Add(Lci(i - 1), 0)
                            Else
                                If pMaxY(0) < Hi_1_5(0, i - 1) - p_z01(i - 1) Then pMaxY(0) = Hi_1_5(0, i - 1) - p_z01(i - 1)
                                list_VKZM.Add(Lci(i - 1), Hi_1_5(0, i - 1) - p_z01(i - 1))
                            End If
                        End If
                    Next

                    'rightbank
                    For i = NumberOfSect To (0) Step -1
                        If i = 0 Then
                            If Hi(0) < 1.5 Then
                                list_VKZM.Add(0, 0)
                            Else
                                ' pMaxY(1) takes the positive extent while the plotted point is
                                ' stored negated.
                                If pMaxY(1) < ((Hi(0) - 1.5) / Hi(0)) * (pMbi_p(i) - Bb0 / 2) Then pMaxY(1) = ((Hi(0) - 1.5) / Hi(0)) * (pMbi_p(i) - Bb0 / 2)
                                list_VKZM.Add(0, -((Hi(0) - 1.5) / Hi(0)) * (pMbi_p(i) - Bb0 / 2))
                            End If
                        Else
                            If Hi_1_5(1, i - 1) - p_z02(i - 1) < 0 Then
                                list_VKZM.Add(Lci(i - 1), 0)
                            Else
                                If pMaxY(1) < Hi_1_5(1, i - 1) - p_z02(i - 1) Then pMaxY(1) = Hi_1_5(1, i - 1) - p_z02(i - 1)
                                list_VKZM.Add(Lci(i - 1), -(Hi_1_5(1, i - 1) - p_z02(i - 1)))
                            End If
                        End If
                    Next

                    zgItem_VKZM = .GraphPane.AddCurve("зона ВКЗМ", list_VKZM, Color.Red, SymbolType.XCross)
                End If

                ' KR repeats the VKZM construction with the 3 m isoline Hi_3 and the factor (Hi(0)
                ' - 3)/Hi(0); with Hi(0) = 6 m that factor is 0.5, so the dam example gives 200 m.
                If frmOutput.CheckBox3.Checked Then

                    Dim list_KR As New PointPairList()

                    'leftbank
                    For i = 0 To (NumberOfSect) Step +1
                        If i = 0 Then
                            If Hi(0) < 3 Then
                                list_KR.Add(0, 0)
                            Else
                                If pMaxY(0) < ((Hi(0) - 3) / Hi(0)) * (pMbi_l(i) - Bb0 / 2) Then pMaxY(0) = ((Hi(0) - 3) / Hi(0)) * (pMbi_l(i) - Bb0 / 2)
                                list_KR.Add(0, ((Hi(0) - 3) / Hi(0)) * (pMbi_l(i) - Bb0 / 2))
                            End If
                        Else
                            If Hi_3(0, i - 1) - p_z01(i - 1) < 0 Then
                                list_KR.Add(Lci(i - 1), 0)
                            Else
                                If pMaxY(0) < Hi_3(0, i - 1) - p_z01(i - 1) Then pMaxY(0) = Hi_3(0, i - 1) - p_z01(i - 1)
                                list_KR.Add(Lci(i - 1), Hi_3(0, i - 1) - p_z01(i - 1))
                            End If
                        End If
                    Next

                    'rightbank
                    For i = NumberOfSect To (0) Step -1
                        If i = 0 Then
                            If Hi(0) < 3 Then
                                list_KR.Add(0, 0)
                            Else
                                If pMaxY(1) < ((Hi(0) - 3) / Hi(0)) * (pMbi_p(i) - Bb0 / 2) Then pMaxY(1) = ((Hi(0) - 3) / Hi(0)) * (pMbi_p(i) - Bb0 / 2)
                                list_KR.Add(0, -((Hi(0) - 3) / Hi(0)) * (pMbi_p(i) - Bb0 / 2))
                            End If
                        Else
                            If Hi_3(1, i - 1) - p_z02(i - 1) < 0 Then
                                list_KR.Add(Lci(i - 1), 0)
                            Else
                                If pMaxY(1) < Hi_3(1, i - 1) - p_z02(i - 1) Then pMaxY(1) = Hi_3(1, i - 1) - p_z02(i - 1)
                                list_KR.Add(Lci(i - 1), -(Hi_3(1, i - 1) - p_z02(i - 1)))
                            End If
                        End If
                    Next


                    zgItem_sicheniy_kriteriy = .GraphPane.AddCurve("зона КР", list_KR, Color.Orange, SymbolType.XCross)


                End If

                ' pFront(0) is the chosen time in hours and pFront(1) the distance the front has
                ' reached at that time; pFront(1) starts at 0.
                Dim pFront(1) As Double


                ' If the front reaches the last section in under 1.5 h and the box still holds
                ' exactly 1,5, that last time and section are used instead, and the box is
                ' overwritten with the time to three decimals. The test compares text, so 1.5 or
                ' 1,50 is not taken as that value.
                If Tfi(NumberOfSect) < 1.5 And frmOutput.txtfrnVP.Text = "1,5" Then
                    frmOutput.txtfrnVP.Text = Format(Tfi(NumberOfSect), "0.000")
                    pFront(0) = Tfi(NumberOfSect)
                    pFront(1) = Lci(NumberOfSect - 1)
                Else

                    ' The text is converted in the current culture, so its decimal separator must
                    ' match the culture; text that is not a number throws here.
                    pFront(0) = frmOutput.txtfrnVP.Text

                    For i = 1 To NumberOfSect Step +1
                        ' If several intervals contain the chosen time, the last one wins. If none
                        ' does, pFront(1) stays 0 and the front line is drawn at x = 0.
                        If Tfi(i - 1) <= pFront(0) And Tfi(i) > pFront(0) Then
                            ' Same interpolation as for pGr_1: front times 2 and 3 h at 20 and 30
                            ' km with a chosen time of 2.5 h give 30 - 0.5 times 10 = 25 km.
                            pFront(1) = Lci(i - 1) - ((Tfi(i) - pFront(0)) / (Tfi(i) - Tfi(i - 1))) * (Lci(i - 1) - If(i = 1, 0, Lci(i - 2)))
                        End If
                    Next

                End If

                ' The front line runs from the largest right extent to the largest left one, so it
                ' crosses every zone drawn; with no zone ticked both are 0 and the line collapses
                ' to one point.
                list_Tfi.Add(pFront(1), -pMaxY(1))
                list_Tfi.Add(pFront(1), pMaxY(0))

                zgItem_Tfi = .GraphPane.AddCurve("подход фронта на " & Format(pFront(0), "0.000") & " ч", list_Tfi, Color.Blue, SymbolType.XCross)

                'Вертикальные линии - створы
                'Линия дна бассейна
                Dim myLine_1_15 As New LineObj(Color.Black, 0, 0, 0, 1)
                ' The first dashed vertical stands at the dam, 0 km; the loop below adds one per
                ' section.
                myLine_1_15.Location.CoordinateFrame = CoordType.XScaleYChartFraction
                myLine_1_15.IsClippedToChartRect = True
                myLine_1_15.Line.Style = Drawing2D.DashStyle.Dash
                myLine_1_15.Line.Width = 1
                .GraphPane.GraphObjList.Add(myLine_1_15)

                'Линия водотока
                For i = 0 To NumberOfSect - 1 Step +1
                    myLine_1_15 = New LineObj(Color.Black, Lci(i), 0, Lci(i), 1)
                    myLine_1_15.Location.CoordinateFrame = CoordType.XScaleYChartFraction
                    myLine_1_15.IsClippedToChartRect = True
                    myLine_1_15.Line.Style = Drawing2D.DashStyle.Dash
                    myLine_1_15.Line.Width = 1
                    .GraphPane.GraphObjList.Add(myLine_1_15)
                Next

                .GraphPane.XAxis.Scale.Min = 0
                ' X ends at the last section, and Y is bounded by the widest zone on each side.
                .GraphPane.XAxis.Scale.Max = Lci(NumberOfSect - 1)

                .GraphPane.YAxis.Scale.Min = -pMaxY(1)
                .GraphPane.YAxis.Scale.Max = pMaxY(0)

                .AxisChange()
                .Invalidate()

            End With

        End Sub


        Sub postr_grfTdob_zon()

            Dim zgItem_Tfi As LineItem
            Dim zgItem_I_zona, zgItem_II_zona, zgItem_III_zona As LineItem

            Dim i As Integer

            With frmOutput.ZedGraph11

                .GraphPane.Title.Text = "Районы эвакуации из зоны ВКЗМ"
                .GraphPane.XAxis.Title.Text = "Удаление от гидроузла, км"
                .GraphPane.YAxis.Title.Text = "Время добегания, ч"

                .IsShowPointValues = True

                ' Подготовка фронта волны Тфi
                Dim list_Tfi As New PointPairList()

                ' pGr_15 and pGr_4 are shared fields reset to 0 on every call; pGr_5 is local and
                ' also starts at 0.
                pGr_15 = 0 ' время добегания на 1,5 часа
                pGr_4 = 0 ' время добегания на 4 часа

                Dim pGr_5 As Double
                Dim pTek As Double
                Dim pTek_II As Double

                For i = 0 To (NumberOfSect) Step +1
                    If i = 0 Then
                        list_Tfi.Add(0, Tfi(i))
                    Else
                        ' Sections at 8 and 12 km with front times 1.2 and 2.0 h give 12 -
                        ' (0.5/0.8) times 4 = 9.5 km for the 1.5 h boundary. An interval matches
                        ' only when the front time rises across the threshold inside it.
                        If Tfi(i - 1) <= 1.5 And Tfi(i) > 1.5 Then
                            pGr_15 = Lci(i - 1) - ((Tfi(i) - 1.5) / (Tfi(i) - Tfi(i - 1))) * (Lci(i - 1) - If(i = 1, 0, Lci(i - 2)))
                        End If
                        If Tfi(i - 1) <= 4 And Tfi(i) > 4 Then
                            pGr_4 = Lci(i - 1) - ((Tfi(i) - 4) / (Tfi(i) - Tfi(i - 1))) * (Lci(i - 1) - If(i = 1, 0, Lci(i - 2)))
                        End If
                        If Tfi(i - 1) <= 5 And Tfi(i) > 5 Then
                            pGr_5 = Lci(i - 1) - ((Tfi(i) - 5) / (Tfi(i) - Tfi(i - 1))) * (Lci(i - 1) - If(i = 1, 0, Lci(i - 2)))
                        End If

                        list_Tfi.Add(Lci(i - 1), Tfi(i))
                    End If
                Next

                ' pTek sets the height used for zone I: 3 h when the front passes 5 h within the
                ' reach, otherwise the front time at the last section; zone I's label and bar sit
                ' at pTek/2.
                If pGr_5 <> 0 Then
                    pTek = 3
                Else
                    pTek = Tfi(NumberOfSect)
                End If
                'Вертикальные линии - створы
                For i = 0 To NumberOfSect - 1 Step +1
                    Dim myLine As New LineObj(Color.Black, Lci(i), 0, Lci(i), 1)
                    myLine.Location.CoordinateFrame = CoordType.XScaleYChartFraction
                    myLine.IsClippedToChartRect = True
                    myLine.Line.Style = Drawing2D.DashStyle.Dash
                    myLine.Line.Width = 1
                    .GraphPane.GraphObjList.Add(myLine)
                Next

                Dim pTextZon_I As TextObj

                If pGr_15 <> 0 Then
                    ' первая изолиния  Hi = 0;  i = 1...pGr_15 (1,5 темп добегания)
                    Dim myLine_1_15 As New LineObj(Color.Red, pGr_15, 0, pGr_15, 1)
                    myLine_1_15.Location.CoordinateFrame = CoordType.XScaleYChartFraction
                    myLine_1_15.IsClippedToChartRect = True
                    myLine_1_15.Line.Style = Drawing2D.DashStyle.Solid
                    myLine_1_15.Line.Width = 5
                    .GraphPane.GraphObjList.Add(myLine_1_15)
                    myLine_1_15.IsVisible = True

                    pTextZon_I = New TextObj("I", pGr_15 / 2, pTek / 2)
                    pTextZon_I.FontSpec.Border.IsVisible = False
                    pTextZon_I.FontSpec.Size = 25 ' можно изменять ШРИФТ ПОДПИСИ
                    pTextZon_I.FontSpec.FontColor = Color.Red
                    .GraphPane.GraphObjList.Add(pTextZon_I)
                Else
                    pTextZon_I = New TextObj("I", Lci(NumberOfSect - 1) / 2, pTek / 2)
                    pTextZon_I.FontSpec.Border.IsVisible = False
                    pTextZon_I.FontSpec.Size = 25 ' можно изменять ШРИФТ ПОДПИСИ
                    pTextZon_I.FontSpec.FontColor = Color.Red
                    .GraphPane.GraphObjList.Add(pTextZon_I)

                End If

                ' вторая изолиния  Hi = 0;  i = 1...pGr_15 (4 темп добегания)

                If pGr_15 <> 0 Then

                    ' With a 4 h boundary, zones II and III are drawn at pTek_II/2 = 4 h;
                    ' otherwise zone II runs to the last section and is drawn at half the last
                    ' front time.
                    If pGr_4 <> 0 Then
                        pTek_II = 8

                        Dim myLine_4 As New LineObj(Color.BlueViolet, pGr_4, 0, pGr_4, 1)
                        myLine_4.Location.CoordinateFrame = CoordType.XScaleYChartFraction
                        myLine_4.IsClippedToChartRect = True
                        myLine_4.Line.Style = Drawing2D.DashStyle.Solid
                        myLine_4.Line.Width = 5
                        .GraphPane.GraphObjList.Add(myLine_4)

                        ' The label of zone II sits midway between the 1.5 h and 4 h boundaries.
                        Dim pTextZon_II As New TextObj("II", (pGr_15 + pGr_4) / 2, pTek_II / 2)
                        pTextZon_II.FontSpec.Border.IsVisible = False
                        pTextZon_II.FontSpec.Size = 25 'ШРИФТ ПОДПИСИ
                        pTextZon_II.FontSpec.FontColor = Color.BlueViolet
                        .GraphPane.GraphObjList.Add(pTextZon_II)

                        If pGr_5 <> 0 Then
                            ' The label of zone III sits midway between the 4 h and 5 h
                            ' boundaries, or between 4 h and the last section when 5 h is not
                            ' reached.
                            Dim pTextZon_III As New TextObj("III", (pGr_5 + pGr_4) / 2, pTek_II / 2)
                            pTextZon_III.FontSpec.Border.IsVisible = False
                            pTextZon_III.FontSpec.Size = 25 ' ШРИФТ ПОДПИСИ
                            pTextZon_III.FontSpec.FontColor = Color.Green
                            .GraphPane.GraphObjList.Add(pTextZon_III)
                        Else
                            Dim pTextZon_III As New TextObj("III", (Lci(NumberOfSect - 1) + pGr_4) / 2, pTek_II / 2)
                            pTextZon_III.FontSpec.Border.IsVisible = False
                            pTextZon_III.FontSpec.Size = 25 ' ШРИФТ ПОДПИСИ
                            pTextZon_III.FontSpec.FontColor = Color.Green
                            .GraphPane.GraphObjList.Add(pTextZon_III)
                        End If

                    Else
                        pTek_II = Tfi(NumberOfSect)
                        Dim pTextZon_II As New TextObj("II", (pGr_15 + Lci(NumberOfSect - 1)) / 2, pTek_II / 2)
                        pTextZon_II.FontSpec.Border.IsVisible = False
                        pTextZon_II.FontSpec.Size = 25 ' ШРИФТ ПОДПИСИ
                        pTextZon_II.FontSpec.FontColor = Color.BlueViolet
                        .GraphPane.GraphObjList.Add(pTextZon_II)
                    End If

                End If

                Dim list_I_Zona As New PointPairList()
                Dim list_II_Zona As New PointPairList()
                Dim list_III_Zona As New PointPairList()

                ' x1 to x4 are reused for each arrow: ArrowObj takes the start (x3, x4) and the
                ' end (x1, x2), so every arrow starts at the middle of a zone and points at one of
                ' its edges.
                Dim x1, x2, x3, x4 As Double
                ' Подготовка стрелок вертикалей в зонах
                x1 = 0
                x2 = pTek / 2
                If pGr_15 <> 0 Then
                    x3 = pGr_15 / 2
                Else
                    x3 = Lci(NumberOfSect - 1) / 2
                End If
                x4 = pTek / 2

                Dim ArrowObj_1 As ArrowObj = New ArrowObj(x3, x4, x1, x2)
                ArrowObj_1.Line.Color = Color.Red
                .GraphPane.GraphObjList.Add(ArrowObj_1)

                ' Подготовка стрелок вертикалей в зонах
                If pGr_15 <> 0 Then
                    x1 = pGr_15
                Else
                    x1 = Lci(NumberOfSect - 1)
                End If
                x2 = pTek / 2
                If pGr_15 <> 0 Then
                    x3 = pGr_15 / 2
                Else
                    x3 = Lci(NumberOfSect - 1) / 2
                End If
                x4 = pTek / 2

                ArrowObj_1 = New ArrowObj(x3, x4, x1, x2)
                ArrowObj_1.Line.Color = Color.Red
                .GraphPane.GraphObjList.Add(ArrowObj_1)

                ' подготовка I-ой зоны волны
                list_I_Zona.Add(0, pTek / 2)
                ' Zone I's bar is horizontal at pTek/2, from the dam to the 1.5 h boundary or to
                ' the last section.
                If pGr_15 <> 0 Then
                    list_I_Zona.Add(pGr_15, pTek / 2)
                Else
                    list_I_Zona.Add(Lci(NumberOfSect - 1), pTek / 2)
                End If

                ' Zones II and III get bars, labels and arrows only when the 1.5 h boundary was
                ' found; a 4 h boundary alone draws none of them.
                If pGr_15 <> 0 Then
                    ' подготовка II -ой зоны волны
                    ' Подготовка стрелок вертикалей в зонах
                    x1 = pGr_15
                    x2 = pTek_II / 2
                    If pGr_4 <> 0 Then
                        x3 = (pGr_15 + pGr_4) / 2
                    Else
                        x3 = (pGr_15 + Lci(NumberOfSect - 1)) / 2
                    End If
                    x4 = pTek_II / 2


                    ArrowObj_1 = New ArrowObj(x3, x4, x1, x2)
                    ArrowObj_1.Line.Color = Color.BlueViolet
                    .GraphPane.GraphObjList.Add(ArrowObj_1)

                    ' Подготовка стрелок вертикалей в зонах
                    If pGr_4 <> 0 Then
                        x1 = pGr_4
                    Else
                        x1 = Lci(NumberOfSect - 1)
                    End If
                    x2 = pTek_II / 2
                    If pGr_4 <> 0 Then
                        x3 = (pGr_15 + pGr_4) / 2
                    Else
                        x3 = (pGr_15 + Lci(NumberOfSect - 1)) / 2
                    End If
                    x4 = pTek_II / 2

                    ArrowObj_1 = New ArrowObj(x3, x4, x1, x2)
                    ArrowObj_1.Line.Color = Color.BlueViolet
                    .GraphPane.GraphObjList.Add(ArrowObj_1)

                    list_II_Zona.Add(pGr_15, pTek_II / 2)
                    If pGr_4 <> 0 Then
                        list_II_Zona.Add(pGr_4, pTek_II / 2)
                    Else
                        list_II_Zona.Add(Lci(NumberOfSect - 1), pTek_II / 2)
                    End If

                    If pGr_4 <> 0 Then
                        ' подготовка III -ей зоны волны
                        ' Подготовка стрелок вертикалей в зонах
                        If pGr_5 <> 0 Then
                            x1 = pGr_5
                        Else
                            x1 = Lci(NumberOfSect - 1)
                        End If
                        x2 = pTek_II / 2
                        x3 = pGr_4
                        x4 = pTek_II / 2


                        ArrowObj_1 = New ArrowObj(x3, x4, x1, x2)
                        ArrowObj_1.Line.Color = Color.Green
                        .GraphPane.GraphObjList.Add(ArrowObj_1)

                        list_III_Zona.Add(pGr_4, pTek_II / 2)
                        If pGr_5 <> 0 Then
                            list_III_Zona.Add(pGr_5, pTek_II / 2)
                        Else
                            list_III_Zona.Add(Lci(NumberOfSect - 1), pTek_II / 2)
                        End If

                    End If


                End If


                zgItem_Tfi = .GraphPane.AddCurve("фронт волны Тфi", list_Tfi, Color.Blue, SymbolType.XCross)
                zgItem_I_zona = .GraphPane.AddCurve("I - экстренная_", list_I_Zona, Color.Red, SymbolType.XCross)
                ' Legend entries for zones II and III are added only when their starting boundary
                ' exists.
                If pGr_15 <> 0 Then
                    zgItem_II_zona = .GraphPane.AddCurve("II - заблаговременная", list_II_Zona, Color.BlueViolet, SymbolType.XCross)
                End If

                If pGr_4 <> 0 Then
                    zgItem_III_zona = .GraphPane.AddCurve("III - при непосредственной угрозе", list_III_Zona, Color.Green, SymbolType.XCross)
                End If
                .GraphPane.Legend.Border.IsVisible = False

                zgItem_Tfi.Line.Width = 3

                .GraphPane.XAxis.Scale.Min = 0
                ' With a 5 h point the plot ends there and Y is fixed at 0 to 5 h; otherwise it
                ' runs to the last section and up to its front time.
                If pGr_5 <> 0 Then
                    .GraphPane.XAxis.Scale.Max = pGr_5
                Else
                    .GraphPane.XAxis.Scale.Max = Lci(NumberOfSect - 1)
                End If

                .GraphPane.YAxis.Scale.Min = 0
                If pGr_5 <> 0 Then
                    .GraphPane.YAxis.Scale.Max = 5
                Else
                    .GraphPane.YAxis.Scale.Max = Tfi(NumberOfSect)
                End If

                .AxisChange()
                .Invalidate()

            End With

        End Sub


        ''' <summary>
        ''' Draws the cross-section on ZedGraph2: for the dam (0) a reservoir and tailwater profile
        ''' built from the dam's values, for a section its bank contours, brows and a parabolic
        ''' channel, each with water and maximum flood lines. For a section it also shows the second
        ''' tab and redraws the H, B and V graphs.
        ''' </summary>
        Sub postr_grfProfil(ByVal p_nStvor As Integer)

            Dim i, ik, k, a As Integer

            Dim curveBestFitCoef_a, curveBestFitCoef_b, curveBestFitCoef_c As Double 'коэффицентов параболы a,b,c
            Dim curveBestFitCoef_a_1, curveBestFitCoef_b_1, curveBestFitCoef_c_1 As Double 'коэффицентов параболы a,b,c
            Dim pDelta_h1 As Double
            ' Points are numbered from 1 and index 0 is unused, so at most 50 fit; in the section
            ' branch the left contours, up to two left points, one reserved slot, up to two right
            ' points and the right contours must together stay within 50, or the assignment
            ' throws.
            Dim tochkiNN(2, 50) As Double '1-е измерение это X, а 2 - Z

            Dim Xmin As Double
            Dim pListDno As New PointPairList()
            Dim pListBrovki As New PointPairList()
            Dim pListVoda As New PointPairList()
            Dim pList_Drp As New PointPairList()
            Dim pList_WL As New PointPairList()

            Dim pDelta_X As Double

            Dim pZbi, pHbi, pZ0L, pZ0R, pZi As Double
            Dim pHmL, pBpL, pHmR, pBpR As Double
            Dim pMbL, pMbR As Double

            ' The flood level and both extents are read at p_nStvor, index 0 being the dam.
            pZi = Zi(p_nStvor)

            pMbL = pMbi_l(p_nStvor)
            pMbR = pMbi_p(p_nStvor)

            If p_nStvor = 0 Then

                With frmOutput.ZedGraph2

                    .GraphPane.GraphObjList.Clear()

                    ' The second tab page is removed for the dam and put back at position 1 for a
                    ' section.
                    prTabShow(frmOutput.tabGrafStvor, frmOutput.tabGrafStvor2, False, 2)

                    ' Five reference points from left to right: reservoir edge at Zw, tailwater
                    ' edge at Zw - Hp + Hb0, the bed at Zw - Hp on the axis, then the mirror
                    ' images.
                    tochkiNN(1, 1) = -Bw / 2
                    tochkiNN(2, 1) = Zw

                    tochkiNN(1, 2) = -Bb0 / 2
                    tochkiNN(2, 2) = Zw - Hp + Hb0

                    tochkiNN(1, 3) = 0 ' Ось потока Y (Zmin)
                    tochkiNN(2, 3) = Zw - Hp

                    tochkiNN(1, 4) = Bb0 / 2
                    tochkiNN(2, 4) = Zw - Hp + Hb0

                    tochkiNN(1, 5) = Bw / 2
                    tochkiNN(2, 5) = Zw

                    'Расчет догадки МНК
                    curveBestFitCoef_a = fParabola_a(-Bb0 / 2, 0, Bb0 / 2, Zw - Hp + Hb0, Zw - Hp, Zw - Hp + Hb0)
                    ' The channel parabola passes through both tailwater edges and the bed point.
                    ' With Bb0 = 200 m, a bed at 90 m and Hb0 = 4 m the points are (-100, 94), (0,
                    ' 90), (100, 94), giving a = 0.0004, b = 0 and c = 90.
                    curveBestFitCoef_b = fParabola_b(-Bb0 / 2, 0, Bb0 / 2, Zw - Hp + Hb0, Zw - Hp, Zw - Hp + Hb0, curveBestFitCoef_a)
                    curveBestFitCoef_c = fParabola_c(-Bb0 / 2, 0, Bb0 / 2, Zw - Hp + Hb0, Zw - Hp, Zw - Hp + Hb0, curveBestFitCoef_a)

                    ' Point 1 is added here and again when the loop starts at a = 1, a zero-length
                    ' segment.
                    pListBrovki.Add(tochkiNN(1, 1), tochkiNN(2, 1))

                    For a = 1 To 5 Step +1
                        ' Point 3, the bed, is replaced by the parabola: the left tailwater edge
                        ' is repeated, then 20 samples from -Bb0/2 + Bb0/20 up to +Bb0/2, every 10
                        ' m in the example, after which point 4 continues the outline.
                        If a = 3 Then
                            pListBrovki.Add(-Bb0 / 2, Zw - Hp + Hb0)
                            For ik = 1 To 20 Step +1
                                Xmin = -Bb0 / 2 + (Bb0 * ik) / 20
                                pListBrovki.Add(Xmin, (curveBestFitCoef_a * (Xmin ^ 2)) + (curveBestFitCoef_b * Xmin + curveBestFitCoef_c))
                            Next

                        Else
                            pListBrovki.Add(tochkiNN(1, a), tochkiNN(2, a))
                        End If
                    Next

                    ' Reservoir level drawn across the full reservoir width.
                    pList_Drp.Add(-Bw / 2, Zw)
                    pList_Drp.Add(Bw / 2, Zw)

                    pListVoda.Add(-Bb0 / 2, Zw - Hp + Hb0)
                    pListVoda.Add(Bb0 / 2, Zw - Hp + Hb0)

                    ' Maximum flood level from the negated left extent to the right extent.
                    pList_WL.Add(-pMbL, pZi)
                    pList_WL.Add(pMbR, pZi)

                    ' Curves are cleared just before the new ones are added; objects were cleared
                    ' at the start of the branch.
                    .GraphPane.CurveList.Clear()

                    Dim zgItem_Brovki, zgItem_Voda, zgItem_Drp As LineItem

                    ' An empty label keeps the outline curve out of the legend.
                    zgItem_Brovki = .GraphPane.AddCurve("", pListBrovki, Color.Blue, SymbolType.Default)
                    zgItem_Drp = .GraphPane.AddCurve("Отметка уреза воды водохранилища у плотины Zв " + Format((Zw), "0.0") + " м", pList_Drp, Color.Red, SymbolType.XCross)
                    Dim zgItem_Maxvoda As LineItem = .GraphPane.AddCurve("Максимальная отметка затопления " + Format(pZi, "0.0") + " м", pList_WL, Color.Purple, SymbolType.XCross)
                    zgItem_Voda = .GraphPane.AddCurve("Отметка уреза воды в Нижнем бьфе " + Format((Zw - Hp + Hb0), "0.0") + " м", pListVoda, Color.Green, SymbolType.XCross)


                    zgItem_Brovki.Line.Width = 3
                    zgItem_Drp.Line.Width = 3
                    zgItem_Voda.Line.Width = 3
                    zgItem_Maxvoda.Line.Width = 3
                    zgItem_Maxvoda.Line.Style = Drawing2D.DashStyle.DashDot
                    zgItem_Maxvoda.Line.IsSmooth = True

                    ' Dashed red vertical at x = 0, the flow axis, at full chart height.
                    Dim myLinediv As LineObj = New LineObj(Color.Red, 0, 0, 0, 1)
                    myLinediv.Location.CoordinateFrame = CoordType.XScaleYChartFraction
                    myLinediv.IsClippedToChartRect = True
                    myLinediv.Line.Style = Drawing2D.DashStyle.Dash
                    myLinediv.Line.Width = 1
                    frmOutput.ZedGraph2.GraphPane.GraphObjList.Add(myLinediv)

                    ' Dashed horizontal at bed level across the reservoir width, in data
                    ' coordinates.
                    Dim myLineGranPoint As LineObj = New LineObj(Color.Black, -Bw / 2, Zw - Hp, Bw / 2, Zw - Hp)
                    myLineGranPoint.Line.Style = Drawing2D.DashStyle.Dash
                    myLineGranPoint.Line.Width = 2
                    frmOutput.ZedGraph2.GraphPane.GraphObjList.Add(myLineGranPoint)

                    ' метк отм L
                    Dim nameOfZczl As TextObj = New TextObj(Format((Zw - Hp), "0.0") & " м", ((Zw - Hp)) * 1.01, ((Zw - Hp)) * 0.99)
                    nameOfZczl.FontSpec.Border.IsVisible = False
                    frmOutput.ZedGraph2.GraphPane.GraphObjList.Add(nameOfZczl)

                    ' A single starred point marks the bed on the axis.
                    pListDno.Add(0, Zw - Hp)
                    Dim zgItem_Dno As LineItem = .GraphPane.AddCurve("Отметка дна реки в нижнем бьефе " + Format((Zw - Hp), "0.0") + " м", pListDno, Color.Black, SymbolType.Star)
                    zgItem_Dno.Line.Style = Drawing2D.DashStyle.DashDot
                    zgItem_Dno.Line.IsSmooth = True

                End With

            Else

                'Нумерация точек внешней брови левого берега
                With frmOutput.ZedGraph2

                    .GraphPane.GraphObjList.Clear()

                    prTabShow(frmOutput.tabGrafStvor, frmOutput.tabGrafStvor2, True, 1)

                    a = 1
                    ' Left contours are taken from last to first and mirrored to negative X, so
                    ' the outline starts at its outer left end and moves toward the channel.
                    For k = 0 To NumberOfZli(p_nStvor - 1) - 1 Step +1
                        tochkiNN(1, a) = -Bli(p_nStvor - 1, NumberOfZli(p_nStvor - 1) - 1 - k)
                        tochkiNN(2, a) = Zli(p_nStvor - 1, NumberOfZli(p_nStvor - 1) - 1 - k)
                        a = a + 1
                    Next k

                    ' Наиболее понижение зоны - ось потока Y 
                    pZbi = Zbi(p_nStvor - 1)
                    pHbi = Hbi(p_nStvor - 1)

                    ' pZ0L and pZ0R are the distances from the axis to the left and right water
                    ' edges; the water line below runs from -pZ0L to pZ0R at pZbi.
                    pZ0L = p_z01(p_nStvor - 1)
                    pZ0R = p_z02(p_nStvor - 1)

                    'зеленые створы у изолиний
                    pHmL = HmLi(p_nStvor - 1)
                    pBpL = BpLi(p_nStvor - 1)
                    pHmR = HmRi(p_nStvor - 1)
                    pBpR = BpRi(p_nStvor - 1)

                    ' Если имеется зеленый створ слева ""
                    If pBpL <> 0 Then
                        ' A nonzero floodplain width adds its outer point at the left brow height
                        ' pZbi + pHmL; a nonzero brow height adds the brow at the water edge.
                        ' Outer comes before inner so X keeps increasing.
                        tochkiNN(1, a) = -pBpL - pZ0L
                        tochkiNN(2, a) = pZbi + pHmL
                        a = a + 1
                    End If

                    If pHmL <> 0 Then
                        tochkiNN(1, a) = -pZ0L
                        tochkiNN(2, a) = pZbi + pHmL
                        a = a + 1
                    End If

                    ' ik reserves the next slot for the channel; a is advanced past it, so while
                    ' plotting, slot ik is replaced by parabola samples and never read from
                    ' tochkiNN.
                    ik = a

                    'Расчет догадки МНК
                    curveBestFitCoef_a = fParabola_a(-pZ0L, 0, pZ0L, pZbi, pZbi - pHbi, pZbi)
                    ' Each half has its own symmetric parabola through (-z0, pZbi), (0, pZbi -
                    ' pHbi) and (z0, pZbi), so halves of different widths still meet at the vertex
                    ' on the axis. With z0 = 50 m, pHbi = 5 m and pZbi = 100 m, a = 0.002 and the
                    ' bottom lies at 95 m.
                    curveBestFitCoef_b = fParabola_b(-pZ0L, 0, pZ0L, pZbi, pZbi - pHbi, pZbi, curveBestFitCoef_a)
                    curveBestFitCoef_c = fParabola_c(-pZ0L, 0, pZ0L, pZbi, pZbi - pHbi, pZbi, curveBestFitCoef_a)

                    curveBestFitCoef_a_1 = fParabola_a(-pZ0R, 0, pZ0R, pZbi, pZbi - pHbi, pZbi)
                    curveBestFitCoef_b_1 = fParabola_b(-pZ0R, 0, pZ0R, pZbi, pZbi - pHbi, pZbi, curveBestFitCoef_a_1)
                    curveBestFitCoef_c_1 = fParabola_c(-pZ0R, 0, pZ0R, pZbi, pZbi - pHbi, pZbi, curveBestFitCoef_a_1)

                    a = a + 1

                    ' Если имеется зеленый створ справа "+"
                    If pHmR <> 0 Then
                        ' Right points mirror the left ones in reverse order: the brow at the
                        ' water edge first, then the outer floodplain point.
                        tochkiNN(1, a) = pZ0R
                        tochkiNN(2, a) = pZbi + pHmR
                        a = a + 1
                    End If

                    If pBpR <> 0 Then
                        tochkiNN(1, a) = pBpR + pZ0R
                        ' The outer right point also uses pHmR, so it is level with the right
                        ' brow.
                        tochkiNN(2, a) = pZbi + pHmR
                        a = a + 1
                    End If

                    ' Right contours are taken in stored order with positive X.
                    For k = 0 To NumberOfZri(p_nStvor - 1) - 1 Step +1
                        tochkiNN(1, a) = Bri(p_nStvor - 1, k)
                        tochkiNN(2, a) = Zri(p_nStvor - 1, k)
                        a = a + 1
                    Next k

                    ' a pointed one past the last filled slot; after this it is the index of the
                    ' last point.
                    a = a - 1

                    ' Point 1 is added before the loop and again at k = 1.
                    pListBrovki.Add(tochkiNN(1, 1), tochkiNN(2, 1))
                    For k = 1 To a Step +1 ' Запуск вершин опорного профиля
                        If ik = k Then

                            'левые точки параболы в м-де трех точек

                            pListBrovki.Add(-pZ0L, pZbi)

                            ' The left half takes 20 samples from -pZ0L + step up to x =
                            ' 0. The right half starts again at x = 0 (i = 1 gives 0), so the
                            ' vertex is added twice, which only adds a zero-length segment.
                            For i = 1 To 20 Step +1
                                pDelta_X = -pZ0L + pZ0L / 20 * i
                                pDelta_h1 = (curveBestFitCoef_a * (pDelta_X ^ 2)) + (curveBestFitCoef_b * pDelta_X + curveBestFitCoef_c)
                                pListBrovki.Add(pDelta_X, pDelta_h1)
                            Next i

                            For i = 1 To 21 Step +1
                                ' The right half's last sample lands exactly on pZ0R, the right
                                ' water edge.
                                pDelta_X = pZ0R / 20 * (i - 1)
                                pDelta_h1 = (curveBestFitCoef_a_1 * (pDelta_X ^ 2)) + (curveBestFitCoef_b_1 * pDelta_X + curveBestFitCoef_c_1)
                                pListBrovki.Add(pDelta_X, pDelta_h1)
                            Next i

                        Else
                            pListBrovki.Add(tochkiNN(1, k), tochkiNN(2, k))
                        End If
                    Next

                    ' Maximum flood level from -pMbL to pMbR.
                    pList_Drp.Add(-pMbL, pZi)
                    pList_Drp.Add(pMbR, pZi)

                    pListVoda.Add(-pZ0L, pZbi)
                    pListVoda.Add(pZ0R, pZbi)

                    .GraphPane.CurveList.Clear()

                    Dim zgItem_Brovki, zgItem_Voda, zgItem_Drp As LineItem

                    zgItem_Brovki = .GraphPane.AddCurve("", pListBrovki, Color.Blue, SymbolType.Default)
                    zgItem_Drp = .GraphPane.AddCurve("Максимальная глубина затопления " + Format(pZi, "0.0") + " м", pList_Drp, Color.Red, SymbolType.XCross)
                    zgItem_Voda = .GraphPane.AddCurve("Отметка уреза воды " + Format(pZbi, "0.0") + " м", pListVoda, Color.Green, SymbolType.XCross)

                    zgItem_Brovki.Line.Width = 2
                    zgItem_Drp.Line.Width = 3
                    zgItem_Voda.Line.Width = 3

                    Dim myLineLeft As LineObj = New LineObj(Color.Red, 0, 0, 0, 1)
                    myLineLeft.Location.CoordinateFrame = CoordType.XScaleYChartFraction
                    myLineLeft.IsClippedToChartRect = True
                    myLineLeft.Line.Style = Drawing2D.DashStyle.Dash
                    myLineLeft.Line.Width = 1
                    frmOutput.ZedGraph2.GraphPane.GraphObjList.Add(myLineLeft)

                    ' Only the section branch redraws the H, B and V graphs; they read Hbi, Bbi
                    ' and Vbi at p_nStvor - 1, which needs p_nStvor to be at least 1.
                    postr_grfGubina(p_nStvor)
                    postr_grfShirina(p_nStvor)
                    postr_grfSkorost(p_nStvor)

                End With

            End If

            ' Titles and axis captions are common to both branches; point values are switched off
            ' for this chart, and the scales are recomputed from the new curves.
            With frmOutput.ZedGraph2
                .GraphPane.Title.Text = "Графические результаты: морфоствор №" & p_nStvor
                .GraphPane.XAxis.Title.Text = "Расстояние от фарватера реки (" & Chr(34) & "0" & Chr(34) & " - фарватер, " & Chr(34) & "-" & Chr(34) & " - влево, " & Chr(34) & "+" & Chr(34) & " - вправо), м"
                .GraphPane.YAxis.Title.Text = "Балтийская система высот (БСВ), м"
                .IsShowPointValues = False
                .AxisChange()
                .Invalidate()
            End With

        End Sub

        ''' <summary>
        ''' Leading coefficient of the parabola through (x1, y1), (x2, y2) and (x3, y3): du1 is how
        ''' far y3 lies from the straight line through the first two points, and du2 equals (x3 -
        ''' x1)(x3 - x2). All three x must differ; equal x divide by zero, which in Double
        ''' arithmetic gives infinity or NaN rather than an exception.
        ''' </summary>
        Private Function fParabola_a(ByVal x1 As Double, ByVal x2 As Double, ByVal x3 As Double, ByVal y1 As Double, ByVal y2 As Double, ByVal y3 As Double) As Double

            Dim du1, du2 As Double

            du1 = y3 - ((x3 * (y2 - y1) + x2 * y1 - x1 * y2) / (x2 - x1))
            du2 = x3 * (x3 - x1 - x2) + x1 * x2
            fParabola_a = du1 / du2

        End Function

        Private Function fParabola_b(ByVal x1 As Double, ByVal x2 As Double, ByVal x3 As Double, ByVal y1 As Double, ByVal y2 As Double, ByVal y3 As Double, ByVal koef_a As Double) As Double
            ' b is the slope between the first two points minus a times (x1 + x2); x3 and y3 are
            ' not used.
            fParabola_b = (y2 - y1) / (x2 - x1) - koef_a * (x1 + x2)
        End Function

        Private Function fParabola_c(ByVal x1 As Double, ByVal x2 As Double, ByVal x3 As Double, ByVal y1 As Double, ByVal y2 As Double, ByVal y3 As Double, ByVal koef_a As Double) As Double
            ' c is the intercept of the line through the first two points plus a times x1 times
            ' x2; for the symmetric calls with x = -z, 0, z this is just y2, the vertex height.
            fParabola_c = (x2 * y1 - x1 * y2) / (x2 - x1) + koef_a * x1 * x2
        End Function

        ''' <summary>
        ''' Shows or hides a tab page: it is inserted at Index only when absent and removed only
        ''' when present, so repeated calls change nothing. Index must not exceed the current page
        ''' count.
        ''' </summary>
        Private Sub prTabShow(ByVal TabControlName As TabControl, ByVal TabPageName As TabPage, ByVal ShowHide_True_False As Boolean, Optional ByVal Index As Integer = 0)

            If ShowHide_True_False Then
                If Not TabControlName.Contains(TabPageName) Then
                    TabControlName.TabPages.Insert(Index, TabPageName)
                End If
            Else
                If ShowHide_True_False = False Then
                    If TabControlName.Contains(TabPageName) Then
                        TabControlName.TabPages.Remove(TabPageName)
                    End If
                End If

            End If

        End Sub

        ''' <summary>
        ''' Draws a triangle H(t) that rises from Hbi at Tfi to Hi at Tgi and falls back to Hbi at
        ''' Txi. The X axis is logarithmic, so all three times must be strictly positive. Min = Tfi
        ''' puts the front on the left edge, and Max = Txi·10 leaves one decade to the right.
        ''' </summary>
        Private Sub postr_grfGubina(ByVal p_nStvor As Integer)

            Dim list_Hi_l As New PointPairList()
            Dim list_Hi_p As New PointPairList()
            Dim list_Hi_l_1 As New PointPairList()
            Dim list_Hi_p_1 As New PointPairList()
            Dim list_Hi_l_1_1 As New PointPairList()

            Dim pHbi, pHi, pTf, pTg, pHg, pTx As Double

            With frmOutput.grfGubina

                ' The base depth is an input read at p_nStvor - 1; the wave values are results
                ' read at p_nStvor.
                pHbi = Hbi(p_nStvor - 1)
                pHi = Hi(p_nStvor)

                pTx = Txi(p_nStvor)
                pTf = Tfi(p_nStvor)
                pTg = Tgi(p_nStvor)
                pHg = Hgi(p_nStvor)

                .GraphPane.XAxis.Type = AxisType.Log
                .GraphPane.XAxis.Scale.Min = pTf
                .GraphPane.XAxis.Scale.Max = pTx * 10

                'Фронт волны (Т=0) данные (0,Hб0) и (Tfi,Hgi)
                list_Hi_l.Add(pTf, pHbi)
                ' The triangle runs from the base depth at the front time to Hi at the crest time
                ' and back to the base depth at the tail time.
                list_Hi_l.Add(pTg, pHi)
                list_Hi_l.Add(pTx, pHbi)

                'Прямая начала и конца волны
                list_Hi_l_1.Add(pTf, pHbi)
                ' Dashed base line at Hbi between the front and tail times.
                list_Hi_l_1.Add(pTx, pHbi)

                'Точки параллельных линий Тфi, Тгi, Тхi на оси абцисс
                list_Hi_l_1_1.Add(pTf, 0)
                ' Dashed verticals from 0 up to the curve at the front, crest and tail times.
                list_Hi_l_1_1.Add(pTf, pHbi)
                list_Hi_p.Add(pTg, 0)
                list_Hi_p.Add(pTg, pHi)
                list_Hi_p_1.Add(pTx, 0)
                list_Hi_p_1.Add(pTx, pHbi)

                ' Curves and objects are both cleared, so the graph shows only this section.
                .GraphPane.CurveList.Clear()
                .GraphPane.GraphObjList.Clear()

                'Нарисовать линию Хг{i}
                Dim ArrowObj_1 As ArrowObj = New ArrowObj(pTg, pHbi + 0.5 * (pHi - pHbi), pTg, pHbi)
                ' Two arrows start halfway between Hbi and Hi at the crest time and point down to
                ' Hbi and up to Hi; with 2 and 8 m they start at 5 m.
                frmOutput.grfGubina.GraphPane.GraphObjList.Add(ArrowObj_1)

                ArrowObj_1 = New ArrowObj(pTg, pHbi + 0.5 * (pHi - pHbi), pTg, pHi)
                frmOutput.grfGubina.GraphPane.GraphObjList.Add(ArrowObj_1)

                Dim Note As TextObj = New TextObj("Hг" & p_nStvor & "=" & Format(pHg, "0.00") & " м", pTg, pHbi + 0.5 * (pHi - pHbi))
                Note.FontSpec.Border.IsVisible = False
                frmOutput.grfGubina.GraphPane.GraphObjList.Add(Note)

                ' Value labels sit 0.5 m above the peak and the base level, and the time labels at
                ' half the base depth.
                Note = New TextObj("Hi" & p_nStvor & "=" & Format(pHi, "0.00") & " м", pTg, pHi + 0.5)
                Note.FontSpec.Border.IsVisible = False
                frmOutput.grfGubina.GraphPane.GraphObjList.Add(Note)

                Note = New TextObj("Hб" & p_nStvor & "=" & Format(pHbi, "0.00") & " м", pTx, pHbi + 0.5)
                Note.FontSpec.Border.IsVisible = False
                frmOutput.grfGubina.GraphPane.GraphObjList.Add(Note)

                Note = New TextObj("Тф" & p_nStvor & "=" & Format(pTf, "0.000") & " ч", pTf, pHbi / 2)
                Note.FontSpec.Border.IsVisible = False
                frmOutput.grfGubina.GraphPane.GraphObjList.Add(Note)

                Note = New TextObj("Тг" & p_nStvor & "=" & Format(pTg, "0.000") & " ч", pTg, pHbi / 2)
                Note.FontSpec.Border.IsVisible = False
                frmOutput.grfGubina.GraphPane.GraphObjList.Add(Note)

                Note = New TextObj("Тх" & p_nStvor & "=" & Format(pTx, "0.00") & " ч", pTx, pHbi / 2)
                Note.FontSpec.Border.IsVisible = False
                frmOutput.grfGubina.GraphPane.GraphObjList.Add(Note)


                Dim zgItem_Hi_l, zgItem_Hi_l_1, zgItem_Hi_l_1_1, zgItem_Hi_p, zgItem_Hi_p_1 As LineItem
                zgItem_Hi_l = .GraphPane.AddCurve("", list_Hi_l, Color.Blue, SymbolType.XCross)

                zgItem_Hi_l_1 = .GraphPane.AddCurve("", list_Hi_l_1, Color.Green, SymbolType.Default)
                zgItem_Hi_l_1.Line.Style = Drawing2D.DashStyle.DashDot
                zgItem_Hi_l_1.Line.IsSmooth = True

                zgItem_Hi_l_1_1 = .GraphPane.AddCurve("", list_Hi_l_1_1, Color.Chocolate, SymbolType.Default)
                zgItem_Hi_l_1_1.Line.Style = Drawing2D.DashStyle.DashDot
                zgItem_Hi_l_1_1.Line.IsSmooth = True

                zgItem_Hi_p = .GraphPane.AddCurve("", list_Hi_p, Color.Chocolate, SymbolType.Default)
                zgItem_Hi_p.Line.Style = Drawing2D.DashStyle.DashDot
                zgItem_Hi_p.Line.IsSmooth = True

                zgItem_Hi_p_1 = .GraphPane.AddCurve("", list_Hi_p_1, Color.Chocolate, SymbolType.Default)
                zgItem_Hi_p_1.Line.Style = Drawing2D.DashStyle.DashDot
                zgItem_Hi_p_1.Line.IsSmooth = True


                zgItem_Hi_l.Line.Width = 3
                zgItem_Hi_l_1.Line.Width = 3
                zgItem_Hi_l_1_1.Line.Width = 3
                zgItem_Hi_p.Line.Width = 3
                zgItem_Hi_p_1.Line.Width = 3

                .GraphPane.Title.Text = "Графические результаты, H=f(T): морфоствор №" & p_nStvor
                .GraphPane.XAxis.Title.Text = "Т, ч"
                .GraphPane.YAxis.Title.Text = "Н, м"
                .IsShowPointValues = True

                .AxisChange()

                .Invalidate()

            End With

        End Sub

        ''' <summary>
        ''' Draws B(t) for a section on the same log time axis as the depth graph: base width Bbi at
        ''' the front and tail times, rising to the summed extent of both banks at the crest time.
        ''' </summary>
        Private Sub postr_grfShirina(ByVal p_nStvor As Integer)

            Dim list_Bi_l As New PointPairList()
            Dim list_Bi_l_1 As New PointPairList()
            Dim list_Bi_l_1_1 As New PointPairList()
            Dim list_Bi_l_1_2 As New PointPairList()

            Dim pTf, pTg, pTx, pB As Double
            Dim pMbL, pMbR As Double

            With frmOutput.grfShirina

                con = New OleDbConnection(perConStr)
                If con.State = ConnectionState.Closed Then con.Open()

                pMbL = pMbi_l(p_nStvor)
                pMbR = pMbi_p(p_nStvor)
                ' The peak width is the sum of both banks. Example: 350 + 420 = 770 m, and the
                ' label below sits pB/20 = 38.5 m above the peak.
                pB = pMbL + pMbR

                pTx = Txi(p_nStvor)
                pTf = Tfi(p_nStvor)
                pTg = Tgi(p_nStvor)

                .GraphPane.XAxis.Type = AxisType.Log
                .GraphPane.XAxis.Scale.Min = pTf
                .GraphPane.XAxis.Scale.Max = pTx * 10

                'Фронт волны (Т=0) X=t, Y=Vbi г
                list_Bi_l.Add(pTf, Bbi(p_nStvor - 1))
                ' The peak is pB, the sum of both extents, rather than a width measured across the
                ' channel.
                list_Bi_l.Add(pTg, pB)
                list_Bi_l.Add(pTx, Bbi(p_nStvor - 1))

                'Прямая начала и конца волны - вертикальные стрелки
                list_Bi_l_1.Add(.GraphPane.XAxis.Scale.Min, Bbi(p_nStvor - 1))
                ' The base line starts at the axis minimum, which was just set to pTf.
                list_Bi_l_1.Add(pTx, Bbi(p_nStvor - 1))

                'Точки параллельных линий Тфi, Тгi, Тхi на оси абцисс
                list_Bi_l_1_1.Add(pTf, 0)
                list_Bi_l_1_1.Add(pTf, Bbi(p_nStvor - 1))
                list_Bi_l_1_2.Add(pTx, 0)
                list_Bi_l_1_2.Add(pTx, Bbi(p_nStvor - 1))

                .GraphPane.CurveList.Clear()
                .GraphPane.GraphObjList.Clear()

                'Нарисовать линию Хг{i}
                Dim ArrowObj_1 As ArrowObj = New ArrowObj(pTg, pB / 2, pTg, pB)
                ' Arrows from pB/2 up to pB and down to 0 mark the full width at the crest time.
                frmOutput.grfShirina.GraphPane.GraphObjList.Add(ArrowObj_1)

                ArrowObj_1 = New ArrowObj(pTg, pB / 2, pTg, 0)
                frmOutput.grfShirina.GraphPane.GraphObjList.Add(ArrowObj_1)

                Dim Note As TextObj = New TextObj("В" & p_nStvor & "=" & Format(pMbL, "0.00") & "+" & Format(pMbR, "0.00") & "=" & Format(pB, "0.00") & " м", pTg, pB + pB / 20)
                Note.FontSpec.Border.IsVisible = False
                frmOutput.grfShirina.GraphPane.GraphObjList.Add(Note)

                ' The base-width label is raised by the same pB/20 as the peak label.
                Note = New TextObj("Вб" & p_nStvor & "=" & Format((Bbi(p_nStvor - 1)), "0.00") & " м", pTx, Bbi(p_nStvor - 1) + pB / 20)
                Note.FontSpec.Border.IsVisible = False
                frmOutput.grfShirina.GraphPane.GraphObjList.Add(Note)

                Note = New TextObj("Тф" & p_nStvor & "=" & Format(pTf, "0.000") & " ч", pTf, Bbi(p_nStvor - 1) / 2)
                Note.FontSpec.Border.IsVisible = False
                frmOutput.grfShirina.GraphPane.GraphObjList.Add(Note)

                Note = New TextObj("Тг" & p_nStvor & "=" & Format(pTg, "0.000") & " ч", pTg, Bbi(p_nStvor - 1) / 2)
                Note.FontSpec.Border.IsVisible = False
                frmOutput.grfShirina.GraphPane.GraphObjList.Add(Note)

                Note = New TextObj("Тх" & p_nStvor & "=" & Format(pTx, "0.00") & " ч", pTx, Bbi(p_nStvor - 1) / 2)
                Note.FontSpec.Border.IsVisible = False
                frmOutput.grfShirina.GraphPane.GraphObjList.Add(Note)

                Dim zgItem_Bi_l, zgItem_Bi_l_1, zgItem_Bi_l_1_1, zgItem_Bi_l_1_2 As LineItem

                zgItem_Bi_l = .GraphPane.AddCurve("", list_Bi_l, Color.Blue, SymbolType.XCross)

                zgItem_Bi_l_1 = .GraphPane.AddCurve("", list_Bi_l_1, Color.Red, SymbolType.Default)
                zgItem_Bi_l_1.Line.Style = Drawing2D.DashStyle.DashDot
                zgItem_Bi_l_1.Line.IsSmooth = True


                zgItem_Bi_l_1_1 = .GraphPane.AddCurve("", list_Bi_l_1_1, Color.Chocolate, SymbolType.Default)
                zgItem_Bi_l_1_1.Line.Style = Drawing2D.DashStyle.DashDot
                zgItem_Bi_l_1_1.Line.IsSmooth = True

                zgItem_Bi_l_1_2 = .GraphPane.AddCurve("", list_Bi_l_1_2, Color.Chocolate, SymbolType.Default)
                zgItem_Bi_l_1_2.Line.Style = Drawing2D.DashStyle.DashDot
                zgItem_Bi_l_1_2.Line.IsSmooth = True

                .GraphPane.Title.Text = "Графические результаты, B=f(T): морфоствор №" & p_nStvor
                .GraphPane.XAxis.Title.Text = "Т, ч"
                .GraphPane.YAxis.Title.Text = "B, м"
                .IsShowPointValues = True


                zgItem_Bi_l.Line.Width = 3
                zgItem_Bi_l_1.Line.Width = 3
                zgItem_Bi_l_1_1.Line.Width = 3
                zgItem_Bi_l_1_2.Line.Width = 3

                .AxisChange()

                .Invalidate()
                con.Close()

            End With

        End Sub

        ''' <summary>
        ''' Draws V(t) for a section like the depth graph: Vbi at the front time, Vi at the crest
        ''' time, Vbi again at the tail, on a log time axis from Tfi to ten times Txi, so all three
        ''' times must be positive.
        ''' </summary>
        Private Sub postr_grfSkorost(ByVal p_nStvor As Integer)

            Dim list_Vi_l As New PointPairList()
            Dim list_Vi_l_1 As New PointPairList()
            Dim list_Vi_l_1_1 As New PointPairList()
            Dim list_Vi_l_1_2 As New PointPairList()

            Dim pVbi, pVi, pTf, pTg, pTx As Double

            With frmOutput.grfSkorost

                pVbi = Vbi(p_nStvor - 1)
                ' The base velocity is an input at p_nStvor - 1; the peak velocity and the times
                ' are results at p_nStvor.
                pVi = Vi(p_nStvor)

                pTx = Txi(p_nStvor)
                pTf = Tfi(p_nStvor)
                pTg = Tgi(p_nStvor)

                .GraphPane.XAxis.Type = AxisType.Log
                .GraphPane.XAxis.Scale.Min = pTf
                .GraphPane.XAxis.Scale.Max = pTx * 10
                'Фронт волны (Т=0) X=t, Y=Vbi
                list_Vi_l.Add(pTf, pVbi)
                list_Vi_l.Add(pTg, pVi)

                list_Vi_l.Add(pTx, pVbi)

                'Прямая начала и конца волны - вертикальные стрелки
                list_Vi_l_1.Add(.GraphPane.XAxis.Scale.Min, pVbi)
                list_Vi_l_1.Add(pTx, pVbi)

                'Точки параллельных линий Тфi, Тгi, Тхi на оси абцисс
                list_Vi_l_1_1.Add(pTf, 0)
                list_Vi_l_1_1.Add(pTf, pVbi)
                list_Vi_l_1_2.Add(pTx, 0)
                list_Vi_l_1_2.Add(pTx, pVbi)

                .GraphPane.CurveList.Clear()
                .GraphPane.GraphObjList.Clear()


                'Нарисовать линию Хг{i}
                Dim ArrowObj_1 As ArrowObj = New ArrowObj(pTg, pVi / 2, pTg, pVi)
                ' Arrows from pVi/2 up to pVi and down to 0 mark the peak velocity at the crest
                ' time.
                frmOutput.grfSkorost.GraphPane.GraphObjList.Add(ArrowObj_1)

                ArrowObj_1 = New ArrowObj(pTg, pVi / 2, pTg, 0)
                frmOutput.grfSkorost.GraphPane.GraphObjList.Add(ArrowObj_1)

                ' Both velocity labels use pVi/20 as their offset: with Vi = 3 m/s they sit 0.15
                ' m/s above their lines.
                Dim Note As TextObj = New TextObj("V" & p_nStvor & "=" & Format(pVi, "0.00") & " м/с", pTg, pVi + pVi / 20)
                Note.FontSpec.Border.IsVisible = False
                frmOutput.grfSkorost.GraphPane.GraphObjList.Add(Note)

                Note = New TextObj("Vб" & p_nStvor & "=" & Format(pVbi, "0.00") & " м/с", pTx, pVbi + pVi / 20)
                Note.FontSpec.Border.IsVisible = False
                frmOutput.grfSkorost.GraphPane.GraphObjList.Add(Note)

                Note = New TextObj("Тф" & p_nStvor & "=" & Format(pTf, "0.000") & " ч", pTf, pVbi / 2)
                Note.FontSpec.Border.IsVisible = False
                frmOutput.grfSkorost.GraphPane.GraphObjList.Add(Note)

                Note = New TextObj("Тг" & p_nStvor & "=" & Format(pTg, "0.000") & " ч", pTg, pVbi / 2)
                Note.FontSpec.Border.IsVisible = False
                frmOutput.grfSkorost.GraphPane.GraphObjList.Add(Note)

                Note = New TextObj("Тх" & p_nStvor & "=" & Format(pTx, "0.00") & " ч", pTx, pVbi / 2)
                Note.FontSpec.Border.IsVisible = False
                frmOutput.grfSkorost.GraphPane.GraphObjList.Add(Note)


                Dim zgItem_Vi_l, zgItem_Vi_l_1, zgItem_Vi_l_1_1, zgItem_Vi_l_1_2 As LineItem

                zgItem_Vi_l = .GraphPane.AddCurve("", list_Vi_l, Color.Blue, SymbolType.XCross)

                zgItem_Vi_l_1 = .GraphPane.AddCurve("", list_Vi_l_1, Color.Red, SymbolType.Default)
                zgItem_Vi_l_1.Line.Style = Drawing2D.DashStyle.DashDot
                zgItem_Vi_l_1.Line.IsSmooth = True

                zgItem_Vi_l_1_1 = .GraphPane.AddCurve("", list_Vi_l_1_1, Color.Chocolate, SymbolType.Default)
                zgItem_Vi_l_1_1.Line.Style = Drawing2D.DashStyle.DashDot
                zgItem_Vi_l_1_1.Line.IsSmooth = True

                zgItem_Vi_l_1_2 = .GraphPane.AddCurve("", list_Vi_l_1_2, Color.Chocolate, SymbolType.Default)
                zgItem_Vi_l_1_2.Line.Style = Drawing2D.DashStyle.DashDot
                zgItem_Vi_l_1_2.Line.IsSmooth = True

                zgItem_Vi_l.Line.Width = 3
                zgItem_Vi_l_1.Line.Width = 3
                zgItem_Vi_l_1_1.Line.Width = 3
                zgItem_Vi_l_1_2.Line.Width = 3

                .GraphPane.Title.Text = "Графические результаты, V=f(T): морфоствор №" & p_nStvor
                .GraphPane.XAxis.Title.Text = "Т, ч"
                .GraphPane.YAxis.Title.Text = "V, м/с"
                .IsShowPointValues = True

                .AxisChange()

                .Invalidate()

            End With

        End Sub

    End Class

End Module
