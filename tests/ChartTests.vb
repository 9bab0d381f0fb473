Imports ZedGraph

''' <summary>
''' The results screen on the example data set: its results, lists and the charts that clsOtchet
''' draws on it.
''' </summary>
Public Class ChartTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseForms()
    End Sub

    Private Shared Function Points(ByVal graph As ZedGraphControl, ByVal label As String) As String
        Dim Curve As CurveItem = graph.GraphPane.CurveList(label)
        Dim Text As New List(Of String)
        For k As Integer = 0 To Curve.Points.Count - 1
            Text.Add(Format(Curve.Points(k).X, "0.###") & ";" & Format(Curve.Points(k).Y, "0.###"))
        Next
        Return String.Join(" ", Text)
    End Function

    <Fact>
    Sub Open_ReadsResultsAndDrawsTimesCatastropheAndEvacuation()
        Dim Output As frmOutput = OpenExample()

        Assert.Equal({0.0, 0.4, 1.2, 3, 6}, Tfi)
        Assert.Equal({0.2, 1.0, 2, 4.5, 8}, Tgi)
        Assert.Equal({380.0, 360, 280, 260, 220, 210}, {pMbi_l(1), pMbi_p(1), Hi_1_5(0, 1), Hi_1_5(1, 1), Hi_3(0, 0), Hi_3(1, 0)})
        Assert.Equal(8, Output.dgvGlubina_l.Items.Count)
        Assert.Equal(8, Output.dgvOsush_fakt_p.Items.Count)
        Assert.Equal({"4", "1,5", "140"}, From s As ListViewItem.ListViewSubItem In Output.dgvGlubina_p.Items(7).SubItems Select s.Text)

        Assert.Equal("0;0 5;0,4 12;1,2 25;3 40;6", Points(Output.ZedGraph1, "фронт волны Тфi"))
        Assert.Equal("0;5 5;8 12;12 25;20 40;30", Points(Output.ZedGraph1, "хвост волны Тхi"))

        ' The front passes 1 h between 5 km (0,4 h) and 12 km (1,2 h), where the wave falls from
        ' 6 to 5 m: a quarter of the way back from 12 km it is 5,25 m high.
        Assert.Equal(10.25, pGr_1, 9)
        Assert.Equal(5.25, pHi_Gr_1, 9)
        Assert.Equal({True, True}, prDelta)
        Assert.Equal("Зона катастрофических разрушений на удалении 10,250км (10250 м): высота волны на линии добегания 1 час составляет 5,25 м." &
                     " Для уточнения высоты волны в границах зоны добегания 1 часа рекомендуется ввести дополнительные створы на удалениях от 9,225км (9225 м) до 10,250км (10250 м)" &
                     " и от 10,250км (10250 м) до 11,275км (11275 м).", Output.txtKatRazr.Text)

        ' 1,5 h between 12 and 25 km, 4 and 5 h between 25 and 40 km.
        Assert.Equal(25 - 13 / 1.2, pGr_15, 9)
        Assert.Equal(30.0, pGr_4, 9)
        Assert.Equal("0;1,5 " & Format(pGr_15, "0.###") & ";1,5", Points(Output.ZedGraph11, "I - экстренная_"))
        Assert.Equal(Format(pGr_15, "0.###") & ";4 30;4", Points(Output.ZedGraph11, "II - заблаговременная"))
        Assert.Equal("30;4 35;4", Points(Output.ZedGraph11, "III - при непосредственной угрозе"))
    End Sub

    <Fact>
    Sub CatastropheZone_WithoutItAndWithoutExtraSections()
        Dim Output As frmOutput = OpenExample()
        ' Sections at 10 and 14 km reached at 0,8 and 1,2 h: the 1-hour line at 12 km, where the
        ' wave (rising from 2 to 2,5 m) is 2,25 m high. A band of 30 % reaches both sections.
        NumberOfSect = 3
        Lci = {10.0, 14, 20}
        Tfi = {0, 0.8, 1.2, 2}
        Hgi = {8, 2, 2.5, 1}
        Delta = 0.3
        Dim Otchet As New clsOtchet
        Otchet.postr_grfZon_kat_razr()

        Assert.Equal(12.0, pGr_1, 9)
        Assert.Equal({False, False}, prDelta)
        Assert.Equal("Зона катастрофических разрушений отсутствует, т.к. глубина затопления на линии добегания волны за 1 час менее 3 метра и составляет 2,25 м.", Output.txtKatRazr.Text)
    End Sub

    <Fact>
    Sub FrontPassingBeforeTheFirstSection_IsPlacedFromTheDam()
        ' The front takes 6 h to the first section at 12 km: 1 h at 2 km, 1,5 h at 3 km, 4 h at
        ' 8 km and 5 h at 10 km.
        NumberOfSect = 3
        Lci = {12.0, 14, 20}
        Tfi = {0, 6, 7, 8}
        Hgi = {8, 2, 1.5, 1}
        Delta = 0.1
        Dim Otchet As New clsOtchet
        Otchet.postr_grfZon_kat_razr()
        Otchet.postr_grfTdob_zon()

        Assert.Equal(2.0, pGr_1, 9)
        Assert.Equal(7.0, pHi_Gr_1, 9)
        Assert.Equal({True, True}, prDelta)
        Assert.Equal("0;1,5 3;1,5", Points(Forms.frmOutput.ZedGraph11, "I - экстренная_"))
        Assert.Equal("3;4 8;4", Points(Forms.frmOutput.ZedGraph11, "II - заблаговременная"))
        Assert.Equal("8;4 10;4", Points(Forms.frmOutput.ZedGraph11, "III - при непосредственной угрозе"))
    End Sub

    <Fact>
    Sub Zones_OutlineEachTickedZoneAndTheFrontAtTheTimeGiven()
        Dim Output As frmOutput = OpenExample()
        Output.tabMain.SelectedTab = Output.tabZone
        Output.txtfrnVP.Text = "2"
        Output.CheckBox1.Checked = True
        Output.CheckBox2.Checked = True
        Output.CheckBox3.Checked = True

        Assert.Equal("0;400 5;380 12;350 25;300 40;250 40;-230 25;-280 12;-330 5;-360 0;-420", Points(Output.grafZone, "зона ВЗМ"))
        ' At the dam (Hi(0) = 10, Bb0 = 100): 0,85·(400 - 50) and 0,7·(400 - 50); downstream the
        ' 1,5 m and 3 m extents less z01 or z02.
        Assert.Equal("0;297,5 5;260 12;240 25;180 40;110 40;-95 25;-155 12;-215 5;-245 0;-314,5", Points(Output.grafZone, "зона ВКЗМ"))
        Assert.Equal("0;245 5;180 12;160 25;100 40;20 40;-5 25;-85 12;-135 5;-165 0;-259", Points(Output.grafZone, "зона КР"))
        ' 2 h lies between 12 km (1,2 h) and 25 km (3 h).
        Assert.Equal("17,778;-420 17,778;400", Points(Output.grafZone, "подход фронта на 2,000 ч"))

        Output.CheckBox1.Checked = False
        Output.txtfrnVP.Text = "4,5"
        Output.btnZone.PerformClick()
        Assert.Null(Output.grafZone.GraphPane.CurveList("зона ВЗМ"))
        Assert.Equal("32,5;-314,5 32,5;297,5", Points(Output.grafZone, "подход фронта на 4,500 ч"))

        ' 0,2 h lies between the dam (0 h) and 5 km (0,4 h).
        Output.txtfrnVP.Text = "0,2"
        Output.btnZone.PerformClick()
        Assert.Equal("2,5;-314,5 2,5;297,5", Points(Output.grafZone, "подход фронта на 0,200 ч"))
    End Sub

    <Fact>
    Sub Profile_DamThenSectionWithChannelParabolaAndGraphs()
        Dim Output As frmOutput = OpenExample()
        Assert.False(Output.tabGrafStvor.TabPages.Contains(Output.tabGrafStvor2))
        Assert.Contains("0;110", Points(Output.ZedGraph2, "Отметка дна реки в нижнем бьефе 110,0 м"))

        Output.nudStvor.Value = 1
        Assert.Equal(1, Output.tabGrafStvor.TabPages.IndexOf(Output.tabGrafStvor2))
        ' Contours of both banks, the brow markers, and the channel parabola through (-40; 105),
        ' (0; 102) and (45; 105): 102 + 3·(x/40)² on the left, 102 + 3·(x/45)² on the right.
        Dim Profile As String = Points(Output.ZedGraph2, "")
        Assert.StartsWith("-400;115 -400;115 -250;111 -120;108 -100;107 -40;107 -40;105 -38;104,708 ", Profile)
        Assert.Contains(" -20;102,75 ", Profile)
        Assert.Contains(" 0;102 0;102 2,25;102,008 ", Profile)
        Assert.EndsWith(" 45;105 45;107 95;107 110;108 230;110 380;114", Profile)
        Assert.Equal("0,4;3 1;7 8;3", Points(Output.grfGubina, ""))
        Assert.Equal("0,4;80 1;740 8;80", Points(Output.grfShirina, ""))
        Assert.Equal("0,4;1 1;3,5 8;1", Points(Output.grfSkorost, ""))
    End Sub

End Class
