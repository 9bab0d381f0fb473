''' <summary>
''' The values that the check, the results screen and the reports share, and the start.
''' </summary>
Module modMain

    ' Гидроузел
    Public NumberOfSect As Integer
    Public Ww, Hw, Sw, Bw, Hb0, Bb0, Vb0, Hp, Ep, p, Zw, Nw As Double

    ' Настройки проекта
    Public DelHLz, DelHLvel, DelHRz, DelHRvel, T_izodat, Delta As Double

    ' Морфостворы: индекс 0 - первый створ
    Public Lci(), Zbi(), Hbi(), Bbi(), Vbi(), HmLi(), BpLi(), HmRi(), BpRi(), Kgm(), p_z01(), p_z02() As Double
    Public NumberOfZli(), NumberOfZri() As Integer
    Public Zli(,), Bli(,), pHi_l(,), Zri(,), Bri(,), pHi_p(,) As Double

    ' Результаты: индекс 0 - створ гидроузла
    Public Ki(), Tfi(), Tgi(), Txi(), pV_osi(), Qi(), Hi(), Hgi(), Zi(), Vi(), pMbi_l(), pMbi_p() As Double
    Public Hi_1_5(,), Hi_3(,) As Double

    Public perConStr, sConStr, Name_raschet, Danger_Stvor As String
    Public pGr_1, pHi_Gr_1, pGr_15, pGr_4 As Double
    Public prDelta(1) As Boolean

    ''' <summary>
    ''' Command line: the project database file, then the name of the data set.
    ''' </summary>
    Sub Main(ByVal args() As String)
        sConStr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & args(0)
        perConStr = sConStr
        Name_raschet = args(1)
        Application.EnableVisualStyles()
        Application.Run(frmInput)
    End Sub

End Module
