''' <summary>
''' Loads the data set and shows the result of its check in txtProverka.
''' </summary>
Public Class frmInput

    Private Sub frmInput_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim RiverCheck As New ClsRiverCheck2
        Dim SectCheck As New ClsSectOfRiverCheck2
        If txtProverka.Text = "" Then txtProverka.Text = "Ошибок в исходных данных не обнаружено."
    End Sub

    Private Sub btnOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOutput.Click
        frmOutput.Show()
    End Sub
End Class
