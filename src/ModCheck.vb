' Loads the input rows with Id_rasch=0 from an OLE DB database into shared module-level variables,
' then checks those values and writes the warnings to frmInput.txtProverka. ClsRiverCheck2's
' constructor first reads the scalar parameters, which set NumberOfSect, and then sizes and fills
' the per-section arrays and the two bank contour tables from that count. ClsSectOfRiverCheck2's
' constructor reads only those shared variables, so it must run after ClsRiverCheck2. It clears
' the text box, checks the dam-site values, checks each section, and then checks order across
' sections. Danger_Stvor is the shared buffer each check fills before its text is copied into the
' box.
Option Compare Text
Module ModCheck

    ''' <summary>
    ''' Loading happens entirely in the constructor. The call order matters, because
    ''' SubDtInputSectIToParam sizes every array from the NumberOfSect that SubDtInputSectIToParam0
    ''' has just read.
    ''' </summary>
    Public Class ClsRiverCheck2
        Public Sub New()
            Call SubDtInputSectIToParam0()
            Call SubDtInputSectIToParam()
        End Sub

        ''' <summary>
        ''' Reads one set of scalar parameters from tabRiver_zn and one from tabSettings into module
        ''' variables. Each table is read in a While loop, so if several rows match, the last row's
        ''' values win. If no row matches, the variables keep whatever values they held before.
        ''' </summary>
        Private Sub SubDtInputSectIToParam0()
            Dim dbConnect As New OleDb.OleDbConnection(perConStr)
            If dbConnect.State = ConnectionState.Closed Then
                dbConnect.Open()
            End If

            Dim dbCommand As OleDb.OleDbCommand
            Dim dbReader As OleDb.OleDbDataReader

            'Параметры режима "Земляная плотина"
            dbCommand = New OleDb.OleDbCommand("SELECT * FROM tabRiver_zn where Id_rasch=0", dbConnect)
            dbCommand.Connection = dbConnect
            dbReader = dbCommand.ExecuteReader
            While dbReader.Read()
                NumberOfSect = dbReader.Item("zn_N")
                Ww = dbReader.Item("zn_Ww")
                Hw = dbReader.Item("zn_Hw")
                Sw = dbReader.Item("zn_Sw")
                Bw = dbReader.Item("zn_Bw")
                Hb0 = dbReader.Item("zn_Hb0")
                Bb0 = dbReader.Item("zn_Bb0")
                Vb0 = dbReader.Item("zn_Vb0")
                Hp = dbReader.Item("zn_Hd")
                Ep = dbReader.Item("zn_Ep")
                p = dbReader.Item("zn_p")
                Zw = dbReader.Item("zn_Zw")
            End While
            dbReader.Close()
            dbReader = Nothing
            dbCommand.Dispose()
            dbCommand = Nothing

            'Настройки проекта
            dbCommand = New OleDb.OleDbCommand("SELECT * FROM tabSettings where Id_rasch=0", dbConnect)
            dbCommand.Connection = dbConnect
            dbReader = dbCommand.ExecuteReader
            While dbReader.Read()
                DelHLz = dbReader.Item("Gl_l")
                DelHLvel = dbReader.Item("Sk_l")
                DelHRz = dbReader.Item("Gl_p")
                DelHRvel = dbReader.Item("Sk_p")
                T_izodat = dbReader.Item("T_izodat")
                Delta = dbReader.Item("Delta")
            End While
            dbCommand.Dispose()
            dbCommand = Nothing
            dbReader.Close()
            dbReader = Nothing
            dbConnect.Close()
            dbConnect = Nothing
        End Sub

        ''' <summary>
        ''' Sizes the per-section arrays from NumberOfSect, then fills section i from the row whose
        ''' N_Stvor is i + 1. It also fills that section's left-bank (N_bereg=0) and right-bank
        ''' (N_bereg=1) contour points into the two-dimensional arrays.
        ''' </summary>
        Private Sub SubDtInputSectIToParam()
            Dim dbConnect As New OleDb.OleDbConnection(perConStr)
            If dbConnect.State = ConnectionState.Closed Then
                dbConnect.Open()
            End If

            Dim dbCommand As OleDb.OleDbCommand
            Dim dbReader As OleDb.OleDbDataReader = Nothing
            Dim dbCommand1 As OleDb.OleDbCommand
            Dim dbReader1 As OleDb.OleDbDataReader = Nothing

            ' Arrays declared with NumberOfSect - 1 hold one slot per section. Those declared with
            ' NumberOfSect hold one extra slot; Ki(0), for example, is later filled from the
            ' dam-site values, not from a section row. ReDim without Preserve resets every element
            ' to its default, so a section with no row keeps zeros.
            ReDim Lci(NumberOfSect - 1)
            ReDim Zbi(NumberOfSect - 1)
            ReDim Hbi(NumberOfSect - 1)
            ReDim Bbi(NumberOfSect - 1)
            ReDim Vbi(NumberOfSect - 1)
            ReDim HmLi(NumberOfSect - 1)
            ReDim BpLi(NumberOfSect - 1)
            ReDim NumberOfZli(NumberOfSect - 1)
            ReDim p_z01(NumberOfSect - 1)
            ReDim p_z02(NumberOfSect - 1)
            ReDim HmRi(NumberOfSect - 1)
            ReDim BpRi(NumberOfSect - 1)
            ReDim NumberOfZri(NumberOfSect - 1)
            ReDim Kgm(NumberOfSect - 1)
            ReDim Ki(NumberOfSect)
            ReDim Tfi(NumberOfSect)
            ReDim Tgi(NumberOfSect)
            ReDim pV_osi(NumberOfSect)
            ReDim Qi(NumberOfSect)
            ReDim Txi(NumberOfSect)
            ReDim Hi(NumberOfSect)
            ' These two arrays get a first dimension of 0 to 1 and a second dimension of one entry
            ' per section.
            ReDim Hi_1_5(1, NumberOfSect - 1)
            ReDim Hi_3(1, NumberOfSect - 1)
            ReDim Hgi(NumberOfSect)
            ReDim Zi(NumberOfSect)
            ReDim pMbi_l(NumberOfSect)
            ReDim pMbi_p(NumberOfSect)
            ReDim Vi(NumberOfSect)
            ' The contour arrays are sized on the first section that has a row, below.
            Erase Zli, Zri
            Dim i As Integer
            For i = 0 To NumberOfSect - 1 'FOR 1
                ' The & operator binds more loosely than +, so i + 1 is computed first: i = 0
                ' builds "N_Stvor=1". Database sections are therefore numbered from 1, while the
                ' arrays start at 0.
                dbCommand = New OleDb.OleDbCommand("SELECT * FROM tabRiver_station_zn where Id_rasch=0 and N_Stvor=" & i + 1, dbConnect)
                dbCommand.Connection = dbConnect
                dbReader = dbCommand.ExecuteReader
                ' Normally one row per section. If there are duplicate rows, the scalars are
                ' overwritten and the contour reads below run again, which also overwrites the
                ' contour arrays.
                While dbReader.Read() 'WHIL 1
                    Lci(i) = dbReader.Item("zn_lci")
                    Zbi(i) = dbReader.Item("zn_zbi")
                    Hbi(i) = dbReader.Item("zn_hbi")
                    Bbi(i) = dbReader.Item("zn_bbi")
                    Vbi(i) = dbReader.Item("zn_vbi")
                    HmLi(i) = dbReader.Item("zn_hm1")
                    BpLi(i) = dbReader.Item("zn_bp1")
                    Kgm(i) = dbReader.Item("zn_Kgm")
                    p_z01(i) = dbReader.Item("zn_z01")
                    p_z02(i) = dbReader.Item("zn_z02")
                    HmRi(i) = dbReader.Item("zn_hm2")
                    BpRi(i) = dbReader.Item("zn_bp2")
                    Dim DimMax As Integer
                    If Zli Is Nothing Then
                        dbCommand1 = New OleDb.OleDbCommand("SELECT MAX([N_Otmetki]) as [MAX] FROM tabOtm_g where Id_rasch=0 and N_bereg=0", dbConnect)
                        dbCommand1.Connection = dbConnect
                        dbReader1 = dbCommand1.ExecuteReader
                        While dbReader1.Read() 'WHIL 2
                            ' MAX over zero rows comes back as DBNull. That is mapped to 0 here
                            ' and raised to 1 below, so the arrays always have at least one
                            ' column.
                            If Not IsDBNull(dbReader1.Item("MAX")) Then
                                DimMax = dbReader1.Item("MAX")
                            Else
                                DimMax = 0
                            End If
                        End While 'WHIL 2
                        dbCommand1.Dispose()
                        dbCommand1 = Nothing
                        dbReader1.Close()
                        dbReader1 = Nothing
                        ' The single column ensures that later index-0 reads, such as Bli(i, 0) in
                        ' SubDataIsConsist, stay in range even for a bank with no contour rows.
                        If DimMax = 0 Then DimMax = 1
                        ' Sized only once, on the first section with a row, because MAX covers
                        ' every section of this bank. Each section must have no more contour rows
                        ' than the largest N_Otmetki, or j would run past the second dimension.
                        ReDim Zli(NumberOfSect - 1, DimMax - 1)
                        ReDim Bli(NumberOfSect - 1, DimMax - 1)
                        ReDim pHi_l(NumberOfSect - 1, DimMax - 1)
                    End If
                    Dim j As Integer = 0
                    ' Sorting by Udal_g fills column j in increasing distance order, so Bli(i, 0)
                    ' is the nearest contour point of each section.
                    dbCommand1 = New OleDb.OleDbCommand("SELECT * FROM tabOtm_g where Id_rasch=0 and N_bereg=0 and N_Stvor=" & i + 1 & " order by Udal_g asc", dbConnect)
                    dbCommand1.Connection = dbConnect
                    dbReader1 = dbCommand1.ExecuteReader
                    While dbReader1.Read()
                        Zli(i, j) = dbReader1.Item("Otm_g")
                        Bli(i, j) = dbReader1.Item("Udal_g")
                        ' Expresses the contour height relative to the level Zbi - Hbi. For
                        ' example, Zli = 103, Zbi = 100 and Hbi = 2 give 103 - 100 + 2 = 5.
                        pHi_l(i, j) = Zli(i, j) - Zbi(i) + Hbi(i)
                        j = j + 1
                    End While
                    ' The count of points actually read. Later checks limit themselves to the
                    ' first NumberOfZli(i) columns, so unused columns of a shorter section are
                    ' ignored.
                    NumberOfZli(i) = j
                    dbReader1.Close()
                    dbReader1 = Nothing
                    dbCommand1.Dispose()
                    dbCommand1 = Nothing

                    ' Same one-time sizing as for the left bank, but using the MAX of N_Otmetki
                    ' over the right-bank rows.
                    If Zri Is Nothing Then
                        dbCommand1 = New OleDb.OleDbCommand("SELECT MAX([N_Otmetki]) as [MAX] FROM tabOtm_g where Id_rasch=0 and N_bereg=1", dbConnect)
                        dbCommand1.Connection = dbConnect
                        dbReader1 = dbCommand1.ExecuteReader
                        While dbReader1.Read() 'WHIL 2
                            If Not IsDBNull(dbReader1.Item("MAX")) Then
                                DimMax = dbReader1.Item("MAX")
                            Else
                                DimMax = 0
                            End If
                        End While 'WHIL 2
                        dbCommand1.Dispose()
                        dbCommand1 = Nothing
                        dbReader1.Close()
                        dbReader1 = Nothing
                        If DimMax = 0 Then DimMax = 1
                        ReDim Zri(NumberOfSect - 1, DimMax - 1)
                        ReDim Bri(NumberOfSect - 1, DimMax - 1)
                        ReDim pHi_p(NumberOfSect - 1, DimMax - 1)
                    End If
                    j = 0
                    ' Right-bank counterpart of the left-bank read. It starts again at j = 0 and
                    ' uses the same ascending Udal_g order.
                    dbCommand1 = New OleDb.OleDbCommand("SELECT * FROM tabOtm_g where Id_rasch=0 and N_bereg=1 and N_Stvor=" & i + 1 & " order by Udal_g asc", dbConnect)
                    dbCommand1.Connection = dbConnect
                    dbReader1 = dbCommand1.ExecuteReader
                    While dbReader1.Read()
                        Zri(i, j) = dbReader1.Item("Otm_g")
                        Bri(i, j) = dbReader1.Item("Udal_g")
                        pHi_p(i, j) = Zri(i, j) - Zbi(i) + Hbi(i)
                        j = j + 1
                    End While
                    NumberOfZri(i) = j
                    dbReader1.Close()
                    dbReader1 = Nothing
                    dbCommand1.Dispose()
                    dbCommand1 = Nothing
                End While 'WHIL 1
                dbReader.Close()
                dbReader = Nothing
                dbCommand.Dispose()
                dbCommand = Nothing

            Next
            dbConnect.Close()
            dbConnect = Nothing

        End Sub

    End Class

    ''' <summary>
    ''' Validation runs entirely in the constructor. The dam-site check must come first, because it
    ''' resets frmInput.txtProverka; the per-section blocks and the cascade check only append to it.
    ''' </summary>
    Public Class ClsSectOfRiverCheck2
        Public Sub New()
            SubDataIsConsist2()
            Dim i As Integer
            For i = 0 To NumberOfSect - 1
                SubDataIsConsist(i)
            Next
            FuCheckSectiCascade()
        End Sub

        ''' <summary>
        ''' Builds the dam-site warnings in Danger_Stvor and then replaces the text box contents
        ''' with them, or leaves the box empty if there is nothing to report. It also computes Nw
        ''' and Ki(0) as side effects, storing them in shared variables.
        ''' </summary>
        Private Sub SubDataIsConsist2()
            Dim IsAnyZero As Boolean = (Ww = 0 Or Hw = 0 Or Sw = 0 Or Bw = 0 Or Hb0 = 0 Or Bb0 = 0 Or Vb0 = 0 Or Hp = 0 Or Ep = 0 Or p = 0)
            Danger_Stvor = ""
            frmInput.txtProverka.Text = ""

            If IsAnyZero = True Then
                ' This first line assigns rather than appends. That is harmless, since
                ' Danger_Stvor was set to "" just above.
                If Ww = 0 Then Danger_Stvor = vbNewLine & "Ошибка ввода объема водохранилища: Ww = 0" & vbNewLine
                If Hw = 0 Then Danger_Stvor = Danger_Stvor & vbNewLine & "Ошибка ввода глубины водохранилища: Hw = 0" & vbNewLine
                If Sw = 0 Then Danger_Stvor = Danger_Stvor & vbNewLine & "Ошибка ввода площади зеркала водохранилища: Sw = 0" & vbNewLine
                If Bw = 0 Then Danger_Stvor = Danger_Stvor & vbNewLine & "Ошибка ввода ширины водохранилища у платины: Bw = 0" & vbNewLine
                If Hb0 = 0 Then Danger_Stvor = Danger_Stvor & vbNewLine & "Ошибка ввода глубины реки в нижнем бьефе гидроузла: Hb0 = 0" & vbNewLine
                If Bb0 = 0 Then Danger_Stvor = Danger_Stvor & vbNewLine & "Ошибка ввода ширины реки в нижнем бьефе гидроузла: Bb0 = 0" & vbNewLine
                If Vb0 = 0 Then Danger_Stvor = Danger_Stvor & vbNewLine & "Ошибка ввода скорости течения реки в нижнем бьефе гидроузла: Vb0 = 0" & vbNewLine
                If Hp = 0 Then Danger_Stvor = Danger_Stvor & vbNewLine & "Ошибка ввода глубины водохранилища у плотины в момент разрушения: Hp = 0" & vbNewLine
                If Ep = 0 Then Danger_Stvor = Danger_Stvor & vbNewLine & "Ошибка ввода степени разрушения гидроузла: Ep = 0" & vbNewLine
                If p = 0 Then Danger_Stvor = Danger_Stvor & vbNewLine & "Ошибка ввода высоты порога прорана: P = 0" & vbNewLine
            End If

            ' The warning is raised unless Hb0 is strictly greater than 0.375 * Hp. For example,
            ' Hp = 10 requires Hb0 > 3.75, and the message quotes 10 * 0.376 = 3.760 as the
            ' suggested minimum.
            If Not (Hb0 / Hp > 0.375) Then Danger_Stvor = Danger_Stvor & vbNewLine & "Условие Hb0/Hp > 0.375 (Hb0 = " & Hb0.ToString & ", Hp = " & Format(Hp, "0.00") & ") не выполняется! Происходит разрыв гидро потока. Рекомендуем уточнить значение Hb0, которое должно быть не менее Hp*0.376=" & Format(Hp * 0.376, "0.000") & " м, а первый створ назначить как можно ближе к ГУ с реальной глубиной" & ChrW(160) & "реки" & ChrW(160) & "Hb(1)."
            If Not (Hp - p > 0) Then Danger_Stvor = Danger_Stvor & vbNewLine & "Глубина водохранилища у плотины на момент разрушения Hp = " & Hp.ToString & " должна быть больше высоты порога бреши P= " & p.ToString

            If Not Ww = 0 Then 'Коэф для ВОДОХРАНИЛИЩА
                ' Example: Hp = 20, Sw = 5 and Ww = 40 give Nw = 2.5. That is accepted, because
                ' only values below 1.1 or above 6 are reported.
                Nw = Hp * Sw / Ww
                If Nw < 1.1 Or Nw > 6 Then Danger_Stvor = Danger_Stvor & vbNewLine & "Показатель Nw = Hp*Sw/Ww = " & Nw.ToString & " должен находиться в интервале [1,1;6]. Следует уточнить данные по гидроузлу: " & " Глубина водохранилища у плотины при НПУ Hp = " & Hp.ToString() & ", Площадь зеркала водохранилища при НПУ Sw = " & Sw.ToString() & ", Объем водохранилища при НПУ Ww = " & Ww.ToString() & vbNewLine
            Else
                Danger_Stvor = Danger_Stvor & vbNewLine & "Показатель формы водохранилища (Nw=Hp*Sw/Ww) имеет недопустимое значение вследствие нулевого объема водохранилища Ww = " & Ww.ToString & vbNewLine
            End If

            If Not Bb0 = 0 And Not Hb0 = 0 Then 'Коэф для РЕКИ в ГУ
                ' A ratio of natural logarithms. For example, Bw = 200, Bb0 = 20, Hp = 20 and Hb0
                ' = 2 give ln 10 / ln 10 = 1. Only results at or below -1 produce a message.
                Ki(0) = Math.Log(Bw / Bb0) / Math.Log(Hp / Hb0)
                If Ki(0) <= -1 Then Danger_Stvor = Danger_Stvor & vbNewLine & "Показатель формы долины реки в створе гидроузла принимает недопустимое значение: Ki(0) = Math.Log(Bw / Bb0) / Math.Log(Hp / Hb0) = " & Ki(0).ToString & "Внесите корректировку ширины водохранилища перед плотиной Bw = " & Bw.ToString & ", ширины реки в нижнем бьефе гидроузла Bb0 = " & Bb0.ToString & ", глубины водохранилища у плотины при НПУ Hp = " & Hp.ToString() & vbNewLine & ", глубины реки в нижнем бьефе гидроузла Hb0 = " & Hb0.ToString & vbNewLine
            Else
                Danger_Stvor = Danger_Stvor & vbNewLine & "Показатель формы долины реки Ki(0) = Math.Log(Bw / Bb0) / Math.Log(Hp / Hb0) не может быть оценен вследствие недопустимости значений Bb0 = " & Bb0.ToString & " или  Hb0 = " & Hb0.ToString
            End If
            ' The header line is written only when at least one message was collected. Because
            ' this assignment replaces the box contents, earlier text from a previous run is
            ' discarded.
            If Not Danger_Stvor = "" Then frmInput.txtProverka.Text = "ВНИМАНИЕ! Ошибки по гидроузлу:" & vbNewLine & Danger_Stvor & vbNewLine
        End Sub

        ''' <summary>
        ''' Collects the warnings for one 0-based section into Danger_Stvor, which is reset at the
        ''' start. It reads the arrays filled by ClsRiverCheck2, so those must already be sized to
        ''' at least pN_Stvor + 1 sections.
        ''' </summary>
        Private Sub SubDataIsConsist(ByVal pN_Stvor As Integer)
            Danger_Stvor = ""
            If HmLi(pN_Stvor) < 0 Then Danger_Stvor = "Высота бровки левого берега (HmLi = " & HmLi(pN_Stvor).ToString & ") не соответствует требованию HmLi >= 0"
            If Not HmRi(pN_Stvor) >= 0 Then Danger_Stvor = Danger_Stvor & vbNewLine & _
                    "Ошибки по " & (pN_Stvor + 1) & " - створу:" & vbNewLine & "Высота бровки правого берега (HmRi = " & HmRi(pN_Stvor).ToString & ") не соответствует требованию HmRi >= 0"
            If Not BpLi(pN_Stvor) >= 0 Then Danger_Stvor = Danger_Stvor & vbNewLine & _
                "Ошибки по " & (pN_Stvor + 1) & " - створу:" & vbNewLine & "Ширина поймы реки слева от фарватера (BpLi = " & BpLi(pN_Stvor).ToString & ") не соответствует требованию BpLi(pN_Stvor) >= 0"
            If Not BpRi(pN_Stvor) >= 0 Then Danger_Stvor = Danger_Stvor & vbNewLine & _
                    "Ошибки по " & (pN_Stvor + 1) & " - створу:" & vbNewLine & "Ширина поймы реки справа от фарватера (BpRi = " & BpRi(pN_Stvor).ToString & ") не соответствует требованию BpRi >= 0"
            ' Fewer than three contour points on a bank produces a message instead of the
            ' water-edge comparison. The comparison itself requires Zbi to be strictly below the
            ' first contour elevation.
            If Not NumberOfZli(pN_Stvor) < 3 Then
                If Not Zbi(pN_Stvor) < Zli(pN_Stvor, 0) Then Danger_Stvor = Danger_Stvor & vbNewLine & _
                      "Отметка уреза воды (Zbi = " & Zbi(pN_Stvor).ToString & ") с отметкой 1-й горизонтали по левому берегу (Z1Li  = " & Zli(pN_Stvor, 0).ToString & ") НЕ СОГЛАСОВАНА!"
            Else
                Danger_Stvor = Danger_Stvor & vbNewLine & "Для расчета необходимо ввести не менее трех горизонталей для левого берега " & (pN_Stvor + 1) & "-го створа!"
            End If
            If Not NumberOfZri(pN_Stvor) < 3 Then
                If Not Zbi(pN_Stvor) < Zri(pN_Stvor, 0) Then _
                       Danger_Stvor = Danger_Stvor & vbNewLine & _
                       "Отметка уреза воды (Zbi = " & Zbi(pN_Stvor).ToString & ") с отметкой 1-й горизонтали по правому берегу (Z1Ri = " & Zri(pN_Stvor, 0).ToString & ") НЕ СОГЛАСОВАНА!"
            Else
                Danger_Stvor = Danger_Stvor & vbNewLine & "Для расчета необходимо ввести не менее трех горизонталей для правого берега " & (pN_Stvor + 1) & "-го створа!"
            End If
            If p_z01(pN_Stvor) = 0 Then Danger_Stvor = Danger_Stvor & vbNewLine & "Удаление от фарватера z0-" & (pN_Stvor + 1) & "-Л = 0!"
            If p_z02(pN_Stvor) = 0 Then Danger_Stvor = Danger_Stvor & vbNewLine & "Удаление от фарватера z0-" & (pN_Stvor + 1) & "-П = 0!"
            ' Bli(pN_Stvor, 0) is read even when the section has no left-bank points. The array
            ' always has at least one column, and an unfilled entry holds 0, so any positive p_z01
            ' then raises this message.
            If Bli(pN_Stvor, 0) < p_z01(pN_Stvor) Then
                Danger_Stvor = Danger_Stvor & vbNewLine & _
                       "Удаление от фарватера (z0-" & (pN_Stvor + 1) & "-Л = " & Format(p_z01(pN_Stvor), "0.00") & ") с отметкой 1-й горизонтали по левому берегу (Z1Li = " & Format(Bli(pN_Stvor, 0), "0.00") & ") НЕ СОГЛАСОВАНА!"
            End If

            If Bri(pN_Stvor, 0) < p_z02(pN_Stvor) Then
                Danger_Stvor = Danger_Stvor & vbNewLine & _
                       "Удаление от фарватера (z0-" & (pN_Stvor + 1) & "-П = " & Format(p_z02(pN_Stvor), "0.00") & ") с отметкой 1-й горизонтали по правому берегу (Z1Ri = " & Format(Bri(pN_Stvor, 0), "0.00") & ") НЕ СОГЛАСОВАНА!"
            End If
            ' The function returns True when the sequence is NOT strictly increasing. For Bli this
            ' can only mean equal distances, since the rows were loaded in ascending Udal_g order.
            If FunCheckMonotonyOfNumericSequence(Zli, pN_Stvor, NumberOfZli(pN_Stvor)) Then Danger_Stvor = Danger_Stvor & vbNewLine & "Отметки горизонталей левого берега между собой НЕ СОГЛАСОВАНЫ. Z1L<Z2L<Z3L...<ZiL"
            If FunCheckMonotonyOfNumericSequence(Bli, pN_Stvor, NumberOfZli(pN_Stvor)) Then
                Danger_Stvor = Danger_Stvor & vbNewLine & _
                       "Расстояния от фарватера до отметок горизонталей левого берега между собой  НЕ СОГЛАСОВАНЫ. B1L<B2L<B3L...<BiL"
            End If

            If FunCheckMonotonyOfNumericSequence(Zri, pN_Stvor, NumberOfZri(pN_Stvor)) Then Danger_Stvor = Danger_Stvor & vbNewLine & "Отметки горизонталей правого берега между собой НЕ СОГЛАСОВАНЫ. Z1R<Z2R<Z3R"
            If FunCheckMonotonyOfNumericSequence(Bri, pN_Stvor, NumberOfZri(pN_Stvor)) Then
                Danger_Stvor = Danger_Stvor & vbNewLine & _
                       "Расстояния от фарватера до отметок горизонталей правого берега между собой  НЕ СОГЛАСОВАНЫ. B1R<B2R<B3R"
            End If

            ' The first contour distance on each bank must strictly exceed p_z0 plus the
            ' floodplain width. For example, p_z01 = 10 and BpLi = 15 need Bli(i, 0) > 25. Only
            ' when either side fails are the individual messages added.
            Dim flg As Boolean = (Bli(pN_Stvor, 0) > p_z01(pN_Stvor) + BpLi(pN_Stvor)) And (Bri(pN_Stvor, 0) > p_z02(pN_Stvor) + BpRi(pN_Stvor))
            If Not flg Then
                If Not (Bli(pN_Stvor, 0) > p_z01(pN_Stvor) + BpLi(pN_Stvor)) Then Danger_Stvor = Danger_Stvor & vbNewLine & _
                "Расстояние от фарватера до отметки 1-й горизонтали левого берега (B1Li = " & Bli(pN_Stvor, 0).ToString & ")" & _
                " не соответствует требованию (B1Li > (z0-i-1 + BpLi)" & vbNewLine & _
                " где (z0-i-1 = " & p_z01(pN_Stvor).ToString & ") ширина реки " & _
                " и (BpLi = " & BpLi(pN_Stvor).ToString & ") ширина поймы реки" & " (B1Li > (z0-i-1 + BpLi)"

                If Not (Bri(pN_Stvor, 0) > p_z02(pN_Stvor) + BpRi(pN_Stvor)) Then Danger_Stvor = Danger_Stvor & vbNewLine & _
                "Расстояние от фарватера до отметки 1-й горизонтали правого берега (B1Ri = " & Bri(pN_Stvor, 0).ToString & ") " & _
                "не соответствует требованию (B1Ri > (z0-i-2 + BpRi))" & vbNewLine & _
                "где (z0-i-2 = " & p_z02(pN_Stvor).ToString & ") ширина реки " & _
                "и (BpRi = " & BpRi(pN_Stvor).ToString & ") ширина поймы реки" & " (B1Ri > (z0-i-2 + BpRi)"
            End If
            ' The accepted range is 1 to 1.7 inclusive. The endpoints pass, and Kgm = 1.8 is
            ' reported.
            If (Kgm(pN_Stvor) < 1 Or Kgm(pN_Stvor) > 1.7) Then
                Danger_Stvor = Danger_Stvor & vbNewLine & _
                        "Коэффициент геоморфологических условий рельефа (Kgm = " & Kgm(pN_Stvor).ToString & ") не может выходить за диапозон 1÷1,7."
            End If

            If Hbi(pN_Stvor) = 0 Then Danger_Stvor = Danger_Stvor & vbNewLine & "Глубина (Hbi = " & Hbi(pN_Stvor).ToString & ") не может быть равна 0"
            If Bbi(pN_Stvor) < 1 Then Danger_Stvor = Danger_Stvor & vbNewLine & "Ширина (Bbi = " & Bbi(pN_Stvor).ToString & ") должна быть больше 1 метра"
            If Not Vbi(pN_Stvor) > 0 Then Danger_Stvor = Danger_Stvor & vbNewLine & "Скорость потока (Vbi = " & Vbi(pN_Stvor).ToString & ") не соответствует требованию Vbi>0"
            If Lci(pN_Stvor) = 0 Then Danger_Stvor = Danger_Stvor & vbNewLine & "Удаление морфоствора (Lci = " & Lci(pN_Stvor).ToString & ") от створа гидроузла не должно быть равно 0"
            ' Guarded by a non-zero point count, so a bank with no contours skips this
            ' brink-height check rather than comparing against an unfilled 0.
            If Not NumberOfZli(pN_Stvor) = 0 Then
                If Zli(pN_Stvor, 0) - Zbi(pN_Stvor) - HmLi(pN_Stvor) < 0 Then Danger_Stvor = Danger_Stvor & vbNewLine & "Левый берег: отметки горизонтали, уреза воды (Zbi= " & Zbi(pN_Stvor).ToString & ") и высоты бровки (HmLi = " & Format(HmLi(pN_Stvor), "0.00") & ") НЕ СГЛАСОВАНЫ (Zli(0) - Zbi - HmLi)"
            End If
            If Not NumberOfZri(pN_Stvor) = 0 Then
                If Zri(pN_Stvor, 0) - Zbi(pN_Stvor) - HmRi(pN_Stvor) < 0 Then Danger_Stvor = Danger_Stvor & vbNewLine & "Правый берег: отметки горизонтали, уреза воды (Zbi= " & Zbi(pN_Stvor).ToString & ") и высоты бровки (HmRi = " & Format(HmRi(pN_Stvor), "0.00") & ") НЕ СГЛАСОВАНЫ (Zri(0) - Zbi - HmRi)"
            End If
            ' Example: Hp = 3 gives 2 * 3 = 6, so any Hbi of 6.1 or more is reported.
            If Not (2 * Hp > Hbi(pN_Stvor) - 0.1) Then Danger_Stvor = Danger_Stvor & vbNewLine & "Нарушено требование математической модели 2Hp>(Hbi-0.1)." & vbNewLine & "где (Hp = " & Hp.ToString & ") глубина водохранилища у плотины в момент разрушения, (Hbi = " & Hbi(pN_Stvor).ToString & ") глубина реки в районе морфоствора " & (pN_Stvor + 1)

            If Not Danger_Stvor = "" Then
                ' A newline separates this section's block from text already in the box. The
                ' header is added only when this section produced messages.
                If Not frmInput.txtProverka.Text = "" Then
                    frmInput.txtProverka.Text = frmInput.txtProverka.Text & vbNewLine & "ВНИМАНИЕ! Ошибки по " & (pN_Stvor + 1) & " - створу:" & Danger_Stvor
                Else
                    frmInput.txtProverka.Text = "ВНИМАНИЕ! Ошибки по " & (pN_Stvor + 1) & " - створу:" & Danger_Stvor
                End If
            End If

        End Sub

        ''' <summary>
        ''' Scans the first pN_Nomber entries of row pN_Stvor and flags any entry that is less than
        ''' or equal to the one before it. For example, values 1, 3, 3 with count 3 fail at J = 2
        ''' and return True. A count of 0 or 1 never enters the loop and returns False. The loop
        ''' does not stop early; it only sets the result.
        ''' </summary>
        Private Function FunCheckMonotonyOfNumericSequence(ByVal ArrX(,) As Double, ByVal pN_Stvor As Integer, ByVal pN_Nomber As Integer) As Boolean
            Dim J As Integer = 1
            FunCheckMonotonyOfNumericSequence = False
            For J = 1 To pN_Nomber - 1
                If ArrX(pN_Stvor, J) <= ArrX(pN_Stvor, J - 1) Then FunCheckMonotonyOfNumericSequence = True
            Next J
        End Function
        ''' <summary>
        ''' Checks order across neighbouring sections. Lci must not decrease and Zbi must not
        ''' increase, so equal neighbours pass. For example, Lci of 5 then 4 reports section 2. Its
        ''' messages are appended to the text box without a leading separator, relying on each
        ''' message ending in vbNewLine.
        ''' </summary>
        Private Sub FuCheckSectiCascade()
            Dim i As Integer
            ' Reset, so the cascade's messages do not repeat the last section's block.
            Danger_Stvor = ""
            For i = 1 To NumberOfSect - 1
                If (Lci(i) < Lci(i - 1)) Then Danger_Stvor = Danger_Stvor & "Не соответствует требованиям монотонности удаления от гидроузла Lci = " & Lci(i) & " морфоствора № = " & (i + 1) & vbNewLine
            Next i
            ' Starts at i = 1 so that each section is compared with its predecessor i - 1. With
            ' one section or none, neither loop runs.
            For i = 1 To NumberOfSect - 1
                If Zbi(i) > Zbi(i - 1) Then Danger_Stvor = Danger_Stvor & "ВНИМАНИЕ! Не соответствует требованиям монотонности убывания отметка уреза воды Zbi = " & Zbi(i) & " морфоствора № = " & (i + 1) & vbNewLine
            Next i

            If Not Danger_Stvor = "" Then
                If Not frmInput.txtProverka.Text = "" Then
                    frmInput.txtProverka.Text = frmInput.txtProverka.Text & Danger_Stvor
                Else
                    frmInput.txtProverka.Text = Danger_Stvor
                End If
            End If
        End Sub

    End Class

End Module
