''' <summary>
''' Loading a data set (ClsRiverCheck2) and its check (ClsSectOfRiverCheck2) on small databases.
''' </summary>
Public Class CheckTests
    Implements IDisposable

    ''' <summary>
    ''' One row per section: a leading 0, the section's number, then Lci, Zbi, Hbi, Bbi, Vbi, HmLi,
    ''' BpLi, Kgm, p_z01, p_z02, HmRi and BpRi, the order Load_PutsEachValueWhereItBelongs reads
    ''' them back in, with section number 2 landing at index 1.
    ''' </summary>
    Private Const Sections As String = "INSERT INTO tabRiver_station_zn VALUES (0,1,5,105,3,80,1,2,60,1.2,40,45,2,50),(0,2,12,103,2.5,90,0.9,1.5,55,1.3,41,46,1.8,52);"

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseForms()
    End Sub

    <Fact>
    Sub Load_PutsEachValueWhereItBelongs()
        ' tabOtm_g rows: a leading 0, the section's number, the bank (0 left, 1 right), the
        ' contour's number, then its mark and distance; section 1's left contours come with
        ' distances 400, 120 and 250, so the load has to sort them.
        Make(Dam(2), Sections, "INSERT INTO tabOtm_g VALUES (0,1,0,1,115,400),(0,1,0,2,108,120),(0,1,0,3,111,250),(0,1,1,1,108,110),(0,1,1,2,110,230),(0,2,0,1,106,120),(0,2,0,2,109,250);")
        Dim Load As New ClsRiverCheck2

        Assert.Equal(2, NumberOfSect)
        Assert.Equal({10000000.0, 12, 2000000, 500, 4, 100, 1, 10, 0.5, 2, 120}, {Ww, Hw, Sw, Bw, Hb0, Bb0, Vb0, Hp, Ep, p, Zw})
        Assert.Equal({0.5, 0.6, 0.7, 0.8, 1, 0.1}, {DelHLz, DelHLvel, DelHRz, DelHRvel, T_izodat, Delta})
        Assert.Equal({12.0, 103, 2.5, 90, 0.9, 1.5, 55, 1.3, 41, 46, 1.8, 52}, {Lci(1), Zbi(1), Hbi(1), Bbi(1), Vbi(1), HmLi(1), BpLi(1), Kgm(1), p_z01(1), p_z02(1), HmRi(1), BpRi(1)})
        ' Sorted by distance, not by N_Otmetki.
        Assert.Equal({108.0, 111, 115}, {Zli(0, 0), Zli(0, 1), Zli(0, 2)})
        Assert.Equal({120.0, 250, 400}, {Bli(0, 0), Bli(0, 1), Bli(0, 2)})
        ' pHi_l is the contour's height above section 1's bed, whose water edge 105 less its depth
        ' 3 gives 102: 108 − 102 = 6, 111 − 102 = 9, 115 − 102 = 13.
        Assert.Equal({6.0, 9, 13}, {pHi_l(0, 0), pHi_l(0, 1), pHi_l(0, 2)})
        Assert.Equal({108.0, 110, 110, 230}, {Zri(0, 0), Zri(0, 1), Bri(0, 0), Bri(0, 1)})
        ' Counts per section: section 1 has three left and two right contours, section 2 has two
        ' left and none on the right.
        Assert.Equal({3, 2}, NumberOfZli)
        Assert.Equal({2, 0}, NumberOfZri)
    End Sub

    <Fact>
    Sub Load_BankWithNoContoursStillGetsOneColumn()
        Make(Dam(1), Sections, "INSERT INTO tabOtm_g VALUES (0,1,0,1,108,120),(0,1,0,2,111,250),(0,1,0,3,115,400);")
        Dim Load As New ClsRiverCheck2
        Dim Check As New ClsSectOfRiverCheck2

        Assert.Equal(0, NumberOfZri(0))
        ' With no contour on any right bank, Zri and Bri still have one column, and the check
        ' still reports the right bank of section 1 as short of contours.
        Assert.Equal(1, Zri.GetLength(1))
        Assert.Equal(1, Bri.GetLength(1))
        Assert.Contains("не менее трех горизонталей для правого берега 1-го створа", Forms.frmInput.txtProverka.Text)
    End Sub

    <Fact>
    Sub Load_FirstSectionWithoutARowIsStillChecked()
        Make(Dam(2), "INSERT INTO tabRiver_station_zn VALUES (0,2,12,103,2.5,90,0.9,1.5,55,1.3,41,46,1.8,52);",
             "INSERT INTO tabOtm_g VALUES (0,2,0,1,106,120),(0,2,0,2,109,250),(0,2,0,3,113,400);")
        Dim Load As New ClsRiverCheck2
        Dim Check As New ClsSectOfRiverCheck2

        Assert.Equal({106.0, 109, 113}, {Zli(1, 0), Zli(1, 1), Zli(1, 2)})
        ' Section 1 has no row, so its Lci stays 0, yet it is still checked and reported under
        ' section 1 while section 2's contours load at index 1.
        Assert.Contains("ВНИМАНИЕ! Ошибки по 1 - створу:", Forms.frmInput.txtProverka.Text)
        Assert.Contains("Удаление морфоствора (Lci = 0) от створа гидроузла не должно быть равно 0", Forms.frmInput.txtProverka.Text)
    End Sub

    <Fact>
    Sub Input_ShowsEachFaultDamFirstThenSectionsThenCascade()
        ' Ww = 0; section 1 lies below section 2 (Lci falls) and its left bank has two contours;
        ' section 2's first right contour is at the water edge.
        Make(Dam(2).Replace("10000000", "0"),
             "INSERT INTO tabRiver_station_zn VALUES (0,1,12,105,3,80,1,2,60,1.2,40,45,2,50),(0,2,5,103,3,90,1,2,60,1.2,40,45,2,50);",
             "INSERT INTO tabOtm_g VALUES (0,1,0,1,108,120),(0,1,0,2,111,250),(0,1,1,1,108,110),(0,1,1,2,110,230),(0,1,1,3,114,380)," &
             "(0,2,0,1,106,120),(0,2,0,2,109,250),(0,2,0,3,113,400),(0,2,1,1,103,110),(0,2,1,2,108,230),(0,2,1,3,112,380);")
        ' Showing the form runs frmInput_Load, which loads and checks the data set and fills
        ' txtProverka.
        Forms.frmInput.Show()
        Dim Text As String = Forms.frmInput.txtProverka.Text

        Dim Order() As Integer = {
            Text.IndexOf("ВНИМАНИЕ! Ошибки по гидроузлу:"),
            Text.IndexOf("Ошибка ввода объема водохранилища: Ww = 0"),
            Text.IndexOf("ВНИМАНИЕ! Ошибки по 1 - створу:"),
            Text.IndexOf("не менее трех горизонталей для левого берега 1-го створа"),
            Text.IndexOf("ВНИМАНИЕ! Ошибки по 2 - створу:"),
            Text.IndexOf("Отметка уреза воды (Zbi = 103) с отметкой 1-й горизонтали по правому берегу (Z1Ri = 103) НЕ СОГЛАСОВАНА!"),
            Text.IndexOf("Правый берег: отметки горизонтали, уреза воды (Zbi= 103) и высоты бровки (HmRi = 2,00) НЕ СГЛАСОВАНЫ"),
            Text.IndexOf("монотонности удаления от гидроузла Lci = 5 морфоствора № = 2")}
        ' The dam's block must open the text; IndexOf gives −1 for a missing message, which breaks
        ' the rising order below, so every message has to be present as well as in its place.
        Assert.Equal(0, Order(0))
        For i As Integer = 1 To Order.Length - 1
            Assert.True(Order(i) > Order(i - 1), "message " & i & " out of place in:" & vbNewLine & Text)
        Next
    End Sub

    ''' <summary>Loads the example data set, whose check passes, for a rule to break.</summary>
    Private Function CheckExample(ByVal breakRule As Action) As String
        Make(IO.File.ReadAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "db", "example.sql")))
        Dim Load As New ClsRiverCheck2
        ' The rule is broken after the load and before the check, so the check sees the changed
        ' shared values; a change made before the load would be overwritten by it.
        breakRule()
        Dim Check As New ClsSectOfRiverCheck2
        Return Forms.frmInput.txtProverka.Text
    End Function

    <Fact>
    Sub DamRules()
        ' A passing check leaves txtProverka empty; frmInput_Load writes its no-errors message
        ' only in that case.
        Assert.Equal("", CheckExample(Sub()
                                      End Sub))

        Dim Text As String = CheckExample(Sub()
                                              Hb0 = 3
                                              p = 10
                                              Sw = 7000000
                                          End Sub)
        ' Hb0/Hp = 3/10 = 0,3, below 0,375; p = 10 is not below Hp = 10; Nw = 10 · 7000000 /
        ' 10000000 = 7, above 6.
        Assert.Contains("Условие Hb0/Hp > 0.375 (Hb0 = 3, Hp = 10,00) не выполняется!", Text)
        Assert.Contains("Hp = 10 должна быть больше высоты порога бреши P= 10", Text)
        Assert.Contains("Показатель Nw = Hp*Sw/Ww = 7 должен находиться в интервале [1,1;6].", Text)

        ' With Bb0 = 0, Bw / Bb0 has no finite logarithm, so Ki(0) is reported as not assessable
        ' beside the width error.
        Text = CheckExample(Sub() Bb0 = 0)
        Assert.Contains("Ошибка ввода ширины реки в нижнем бьефе гидроузла: Bb0 = 0", Text)
        Assert.Contains("Ki(0) = Math.Log(Bw / Bb0) / Math.Log(Hp / Hb0) не может быть оценен", Text)
    End Sub

    <Fact>
    Sub SectionRules()
        Dim Text As String = CheckExample(Sub()
                                              Kgm(1) = 1.8
                                              Bbi(1) = 0.5
                                              Vbi(1) = 0
                                              Zli(1, 2) = Zli(1, 1)
                                              Bri(1, 0) = 90
                                              p_z01(1) = 0
                                          End Sub)
        ' Index 1 is section 2, so every fault lands in its block and section 1 reports none.
        Assert.StartsWith("ВНИМАНИЕ! Ошибки по 2 - створу:", Text)
        Assert.Contains("(Kgm = 1,8) не может выходить за диапозон 1÷1,7.", Text)
        Assert.Contains("Ширина (Bbi = 0,5) должна быть больше 1 метра", Text)
        Assert.Contains("Скорость потока (Vbi = 0) не соответствует требованию Vbi>0", Text)
        Assert.Contains("Отметки горизонталей левого берега между собой НЕ СОГЛАСОВАНЫ.", Text)
        Assert.Contains("(B1Ri = 90) не соответствует требованию (B1Ri > (z0-i-2 + BpRi))", Text)
        Assert.Contains("Удаление от фарватера z0-2-Л = 0!", Text)
        Assert.DoesNotContain("Ошибки по 1 - створу", Text)
    End Sub

    <Fact>
    Sub CascadeRules()
        ' Equal distances pass; a rising water edge does not. The last section's own block is
        ' not repeated by the cascade's.
        Dim Text As String = CheckExample(Sub()
                                              Lci(2) = Lci(1)
                                              Zbi(2) = 104
                                              Kgm(3) = 2
                                          End Sub)
        Assert.DoesNotContain("монотонности удаления", Text)
        ' Zbi rising from section 2's 103 to 104 at index 2 is reported for section № 3, as the
        ' last message in the text.
        Assert.EndsWith("ВНИМАНИЕ! Не соответствует требованиям монотонности убывания отметка уреза воды Zbi = 104 морфоствора № = 3" & vbNewLine, Text)
        ' Splitting on the message gives one more piece than it has occurrences, so this demands
        ' exactly one.
        Assert.Equal(1, Text.Split({"(Kgm = 2)"}, StringSplitOptions.None).Length - 1)
    End Sub

End Class
