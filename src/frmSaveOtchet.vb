''' <summary>
''' Lets the user pick which reports to build, then builds them through one clsOtchet instance.
''' CheckBox2–6 each select one report group, and CheckBox1 is a select-all toggle kept in step with
''' them. The handlers keep btnOtchet enabled while any of the five is ticked. Button1 leaves for
''' frmOutput.
''' </summary>
Public Class frmSaveOtchet

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged

    End Sub

    ''' <summary>
    ''' CheckBox3–6 repeat this handler with their own box swapped in. Ticking a box ticks CheckBox1
    ''' once all five are ticked. Unticking disables btnOtchet only when none of the five remain
    ''' ticked.
    ''' </summary>
    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        If CheckBox2.Checked Then
            If CheckBox3.Checked And CheckBox4.Checked And CheckBox5.Checked And CheckBox6.Checked Then CheckBox1.Checked = True
            btnOtchet.Enabled = True
        Else
            ' Setting CheckBox1.Checked in code raises no Click event, so the other ticked boxes
            ' stay ticked.
            CheckBox1.Checked = False
            If CheckBox3.Checked = False And CheckBox4.Checked = False And CheckBox5.Checked = False And CheckBox6.Checked = False Then btnOtchet.Enabled = False
        End If
    End Sub


    Private Sub CheckBox3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckedChanged
        If CheckBox3.Checked Then
            If CheckBox2.Checked And CheckBox4.Checked And CheckBox5.Checked And CheckBox6.Checked Then CheckBox1.Checked = True
            btnOtchet.Enabled = True
        Else
            CheckBox1.Checked = False
            If CheckBox2.Checked = False And CheckBox4.Checked = False And CheckBox5.Checked = False And CheckBox6.Checked = False Then btnOtchet.Enabled = False
        End If
    End Sub

    Private Sub CheckBox4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox4.CheckedChanged
        If CheckBox4.Checked Then
            If CheckBox3.Checked And CheckBox2.Checked And CheckBox5.Checked And CheckBox6.Checked Then CheckBox1.Checked = True
            btnOtchet.Enabled = True
        Else
            CheckBox1.Checked = False
            If CheckBox3.Checked = False And CheckBox2.Checked = False And CheckBox5.Checked = False And CheckBox6.Checked = False Then btnOtchet.Enabled = False
        End If
    End Sub

    Private Sub CheckBox5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox5.CheckedChanged
        If CheckBox5.Checked Then
            If CheckBox3.Checked And CheckBox4.Checked And CheckBox2.Checked And CheckBox6.Checked Then CheckBox1.Checked = True
            btnOtchet.Enabled = True
        Else
            CheckBox1.Checked = False
            If CheckBox3.Checked = False And CheckBox4.Checked = False And CheckBox2.Checked = False And CheckBox6.Checked = False Then btnOtchet.Enabled = False
        End If
    End Sub

    Private Sub CheckBox6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox6.CheckedChanged
        If CheckBox6.Checked Then
            If CheckBox3.Checked And CheckBox4.Checked And CheckBox5.Checked And CheckBox2.Checked Then CheckBox1.Checked = True
            btnOtchet.Enabled = True
        Else
            CheckBox1.Checked = False
            If CheckBox3.Checked = False And CheckBox4.Checked = False And CheckBox5.Checked = False And CheckBox2.Checked = False Then btnOtchet.Enabled = False
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
        frmOutput.Show()
    End Sub
    Private Sub btnOtchet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOtchet.Click
        Dim Otchet As New clsOtchet
        Otchet.PrsName_raschet = Name_raschet
        Otchet.PrsConStr = sConStr
        ' Folder setup runs before any report, on the instance carrying the name and connection
        ' string set above.
        Otchet.prOtchet_Folder()
        If CheckBox4.Checked Then Otchet.prOtchet_GU()
        If CheckBox2.Checked Then Otchet.prOtchet_Izodats_doc()
        If CheckBox3.Checked Then Otchet.prOtchet_Izodats_xls()
        If CheckBox5.Checked Then
            Dim n As Integer = NumberOfSect
            ' Sections count from 1 here: NumberOfSect = 3 calls prOt_St_N for 1, 2 and 3, and 0
            ' calls nothing.
            For i As Integer = 1 To n
                If CheckBox5.Checked Then Otchet.prOt_St_N(i)
            Next
        End If
        If CheckBox6.Checked Then
            Dim n As Integer = NumberOfSect
            ' This loop starts at 0 and includes n, so NumberOfSect = 3 gives four passes and 0
            ' still gives one. On each pass, postr_grfProfil runs before prOtchet_Morfostvor_N.
            For i As Integer = 0 To n
                Otchet.postr_grfProfil(i)
                Otchet.prOtchet_Morfostvor_N(i)
            Next
        End If
        ' Shown only after every selected call returns; an exception from any call ends the
        ' handler first.
        MsgBox("Отчеты успешно созданы!", MsgBoxStyle.Information, "Информация")
    End Sub


    ''' <summary>
    ''' Reacts only to user clicks, with Checked already holding the new state. The five boxes
    ''' follow it, and their handlers then agree with it.
    ''' </summary>
    Private Sub CheckBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.Click
        If CheckBox1.Checked Then
            CheckBox2.Checked = True
            CheckBox3.Checked = True
            CheckBox4.Checked = True
            CheckBox5.Checked = True
            CheckBox6.Checked = True
            btnOtchet.Enabled = True
        Else
            CheckBox2.Checked = False
            CheckBox3.Checked = False
            CheckBox4.Checked = False
            CheckBox5.Checked = False
            CheckBox6.Checked = False
            btnOtchet.Enabled = False
        End If
    End Sub
End Class
