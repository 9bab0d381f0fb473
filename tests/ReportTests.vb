Imports System.Reflection

''' <summary>The report dialog and the reports it saves, on the example data set.</summary>
Public Class ReportTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseForms()
    End Sub

    ''' <summary>
    ''' Searches every folder under otchet/Тест and demands exactly one match, so a file left by an
    ''' earlier run would fail the test; hence the folder is deleted before and after saving.
    ''' </summary>
    Private Shared Function Saved(ByVal pattern As String) As String
        Dim Files() As String = IO.Directory.GetFiles(IO.Path.Combine(Application.StartupPath, "otchet", "Тест"), pattern, IO.SearchOption.AllDirectories)
        Assert.Single(Files)
        Return Files(0)
    End Function

    <Fact>
    Sub Reports_SaveTheExampleIntoTheirFolders()
        Dim Output As frmOutput = OpenExample()
        Dim Root As String = IO.Path.Combine(Application.StartupPath, "otchet", "Тест")
        If IO.Directory.Exists(Root) Then IO.Directory.Delete(Root, True)
        Dim Otchet As New clsOtchet
        ' The reports take the data set's name from here; every file and folder Saved looks for
        ' carries Тест.
        Otchet.PrsName_raschet = Name_raschet
        Otchet.prOtchet_Folder()
        Otchet.prOtchet_GU()
        Otchet.prOtchet_Izodats_doc()
        Otchet.prOtchet_Izodats_xls()
        Otchet.prOt_St_N(2)
        Otchet.postr_grfProfil(1)
        Otchet.prOtchet_Morfostvor_N(1)

        Dim GU As String = IO.File.ReadAllText(Saved("otchet_GU_Тест_*.docx"))
        Assert.Contains("Объем водохранилища при НПУ Ww, м3" & vbTab & "10000000" & vbCrLf, GU)
        ' The GU report holds one tab-separated row per section; this one is section 2 at 12 km.
        Assert.Contains(vbCrLf & "2" & vbTab & "12" & vbTab & "1,2" & vbTab & "2" & vbTab & "12" & vbTab & "6" & vbTab & "5" & vbTab & "106" & vbTab & "3" & vbTab & "350" & vbTab & "330" & vbCrLf, GU)

        ' The Word and Excel isoline files hold the same rows of the same lists.
        Dim Doc As String = IO.File.ReadAllText(Saved("Izodats_Тест_*.docx"))
        Assert.Contains("Правый берег" & vbCrLf & "Изодата глубины в створе" & vbCrLf & "N_stvora" & vbTab & "hi_p" & vbTab & "Ri_p" & vbCrLf, Doc)
        Assert.Contains("N_stvora" & vbTab & "Tfz_p" & vbTab & "Ri_p" & vbCrLf, Doc)
        Assert.Contains("Номер створа" & vbTab & "Изодата скорости течения в направлении левого берега, м/с" & vbTab & "Удаление от форватера в направлении левого берега, м" & vbCrLf & "1" & vbTab & "1" & vbTab & "260" & vbCrLf, Doc)
        Dim Xls() As String = IO.File.ReadAllLines(Saved("Izodats_Тест_*.xlsx"))
        Assert.Equal("Левый берег", Xls(0))
        ' Xls(0) is the sheet name the stub writes first, so Xls(5) is the sheet's fifth row:
        ' section 1's depth 3 m at 220 m, speed 1 m/s at 260 m, drying 12 h at 200 m and actual
        ' drying 15 h at 210 m, each list three columns with an empty one between.
        Assert.Equal(String.Join(vbTab, "1", "3", "220", "", "1", "1", "260", "", "1", "12", "200", "", "1", "15", "210"), Xls(5))
        Assert.Contains("Правый берег", Xls)

        Dim Stvor As String = IO.File.ReadAllText(Saved("otchet_Stvor2_Тест_*.docx"))
        Assert.Contains("Отметка уреза воды Zbi, м" & vbTab & "103" & vbCrLf, Stvor)
        Assert.Contains("Горизонтали правого берега" & vbTab & "Zri, м" & vbTab & "Bri, м" & vbCrLf & "1" & vbTab & "106" & vbTab & "110" & vbCrLf, Stvor)
        Assert.Contains("Удаление изолинии глубины 3 м вправо, м" & vbTab & "180" & vbCrLf, Stvor)
        ' The section report sits in its own folder, named after the data set and the section,
        ' followed by more text.
        Assert.StartsWith("Тест_МорфостворN2 ", IO.Path.GetFileName(IO.Path.GetDirectoryName(Saved("otchet_Stvor2_*"))))

        For Each Scheme As String In {"profil", "H", "B", "V"}
            ' Each image is only opened and measured, so any readable PNG passes.
            Using Image As Drawing.Image = Drawing.Image.FromFile(Saved("Stvor1_" & Scheme & "_Тест_*.png"))
                Assert.True(Image.Width > 0)
            End Using
        Next
        IO.Directory.Delete(Root, True)
    End Sub

    Private Shared Sub Click(ByVal box As CheckBox)
        ' CheckBox has no public click method; its protected OnClick flips Checked (with AutoCheck
        ' on) and raises Click as a user's click does, so handlers bound to Click run, which
        ' setting Checked would not do.
        GetType(CheckBox).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(box, {EventArgs.Empty})
    End Sub

    <Fact>
    Sub Dialog_TicksKeepTheirRulesAndBackReturns()
        Dim Output As frmOutput = OpenExample()
        Output.btnOtchet.PerformClick()
        Dim Dialog As frmSaveOtchet = Forms.frmSaveOtchet
        Assert.False(Output.Visible)
        Assert.True(Dialog.Visible)
        Assert.False(Dialog.btnOtchet.Enabled)
        Dim Five() As CheckBox = {Dialog.CheckBox2, Dialog.CheckBox3, Dialog.CheckBox4, Dialog.CheckBox5, Dialog.CheckBox6}

        Click(Dialog.CheckBox1)
        Assert.All(Five, Sub(box) Assert.True(box.Checked))
        Assert.True(Dialog.btnOtchet.Enabled)

        ' Unticking one of the five clears CheckBox1; the button stays enabled while any box is
        ' ticked and is disabled once the other four are unticked too.
        Click(Dialog.CheckBox3)
        Assert.False(Dialog.CheckBox1.Checked)
        Assert.Equal(4, Five.Count(Function(box) box.Checked))
        Assert.True(Dialog.btnOtchet.Enabled)
        For Each Box As CheckBox In {Dialog.CheckBox2, Dialog.CheckBox4, Dialog.CheckBox5, Dialog.CheckBox6}
            Click(Box)
        Next
        Assert.False(Dialog.btnOtchet.Enabled)

        ' CheckBox1 stays clear until the fifth box is ticked.
        For Each Box As CheckBox In Five
            Assert.False(Dialog.CheckBox1.Checked)
            Click(Box)
            Assert.True(Dialog.btnOtchet.Enabled)
        Next
        Assert.True(Dialog.CheckBox1.Checked)

        Click(Dialog.CheckBox1)
        Assert.All(Five, Sub(box) Assert.False(box.Checked))
        Assert.False(Dialog.btnOtchet.Enabled)

        ' Button1 disposes the dialog and shows the results screen again.
        Dialog.Button1.PerformClick()
        Assert.True(Dialog.IsDisposed)
        Assert.True(Output.Visible)
    End Sub

End Class
