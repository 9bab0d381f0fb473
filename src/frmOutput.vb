''' <summary>
''' Results screen. The wave's results are read from the project database when it opens, and
''' clsOtchet draws them. Closing it ends the program.
''' </summary>
Public Class frmOutput

    Private Otchet As New clsOtchet

    Private Sub frmOutput_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SubRezultToParam()
        Otchet.PrsConStr = sConStr
        nudStvor.Maximum = NumberOfSect
        Otchet.postr_grfTdob()
        Otchet.postr_grfZon_kat_razr()
        Otchet.postr_grfTdob_zon()
        Otchet.postr_grfProfil(0)
    End Sub

    ''' <summary>
    ''' The eight isoline lists: the left bank's, then the right's, each by kind (depth, speed,
    ''' computed and actual drying time).
    ''' </summary>
    Friend ReadOnly Property IzodatLists() As ListView(,)
        Get
            Return New ListView(,) {{dgvGlubina_l, dgvSkorost_l, dgvOsush_l, dgvOsush_fakt_l}, {dgvGlubina_p, dgvSkorost_p, dgvOsush_p, dgvOsush_fakt_p}}
        End Get
    End Property

    ''' <summary>
    ''' tabRez_stvor holds one row per N_Stvor (0 for the dam); tabRez_izodat holds the isoline
    ''' rows, N_bereg 0 for the left bank and N_vid 0 to 3 for depth, speed, computed and actual
    ''' drying time.
    ''' </summary>
    Private Sub SubRezultToParam()
        Dim Lists(,) As ListView = IzodatLists
        Dim Vid() As String = {"Глубина, м", "Скорость, м/с", "Осушение расч., ч", "Осушение факт., ч"}
        Dim Bereg() As String = {"лев.", "прав."}
        For b As Integer = 0 To 1
            For v As Integer = 0 To 3
                Lists(b, v).Dock = DockStyle.Fill
                Lists(b, v).View = View.Details
                Lists(b, v).Columns.Add("N створа", 60)
                Lists(b, v).Columns.Add(Vid(v) & " (" & Bereg(b) & ")", 110)
                Lists(b, v).Columns.Add("Удаление, м", 80)
            Next
        Next

        Dim dbConnect As New OleDb.OleDbConnection(perConStr)
        dbConnect.Open()
        Dim dbCommand As New OleDb.OleDbCommand("SELECT * FROM tabRez_stvor where Id_rasch=0", dbConnect)
        Dim dbReader As OleDb.OleDbDataReader = dbCommand.ExecuteReader
        Dim i As Integer
        While dbReader.Read()
            i = dbReader.Item("N_Stvor")
            Tfi(i) = dbReader.Item("rez_Tfi")
            Tgi(i) = dbReader.Item("rez_Tgi")
            Txi(i) = dbReader.Item("rez_Txi")
            Hi(i) = dbReader.Item("rez_Hi")
            Hgi(i) = dbReader.Item("rez_Hgi")
            Zi(i) = dbReader.Item("rez_Zi")
            Vi(i) = dbReader.Item("rez_Vi")
            pMbi_l(i) = dbReader.Item("rez_Mbi_l")
            pMbi_p(i) = dbReader.Item("rez_Mbi_p")
            If i > 0 Then
                Hi_1_5(0, i - 1) = dbReader.Item("rez_H1_5_l")
                Hi_1_5(1, i - 1) = dbReader.Item("rez_H1_5_p")
                Hi_3(0, i - 1) = dbReader.Item("rez_H3_l")
                Hi_3(1, i - 1) = dbReader.Item("rez_H3_p")
            End If
        End While
        dbReader.Close()
        dbCommand.Dispose()

        dbCommand = New OleDb.OleDbCommand("SELECT * FROM tabRez_izodat where Id_rasch=0 order by N_bereg, N_vid, N_Stvor, Udal", dbConnect)
        dbReader = dbCommand.ExecuteReader
        While dbReader.Read()
            Lists(dbReader.Item("N_bereg"), dbReader.Item("N_vid")).Items.Add(New ListViewItem(New String() {dbReader.Item("N_Stvor").ToString, dbReader.Item("Znach").ToString, dbReader.Item("Udal").ToString}))
        End While
        dbReader.Close()
        dbCommand.Dispose()
        dbConnect.Close()
    End Sub

    Private Sub nudStvor_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudStvor.ValueChanged
        Otchet.postr_grfProfil(nudStvor.Value)
    End Sub

    Private Sub btnZone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZone.Click, CheckBox1.CheckedChanged, CheckBox2.CheckedChanged, CheckBox3.CheckedChanged
        Otchet.postr_grafZone()
    End Sub

    Private Sub btnOtchet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOtchet.Click
        frmSaveOtchet.Show()
        Me.Hide()
    End Sub

    Private Sub frmOutput_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Application.Exit()
    End Sub
End Class
