<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOutput
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tabMain = New System.Windows.Forms.TabControl
        Me.tabTdob = New System.Windows.Forms.TabPage
        Me.ZedGraph1 = New ZedGraph.ZedGraphControl
        Me.tabZone = New System.Windows.Forms.TabPage
        Me.grafZone = New ZedGraph.ZedGraphControl
        Me.txtKatRazr = New System.Windows.Forms.TextBox
        Me.pnlZone = New System.Windows.Forms.Panel
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.CheckBox3 = New System.Windows.Forms.CheckBox
        Me.lblfrnVP = New System.Windows.Forms.Label
        Me.txtfrnVP = New System.Windows.Forms.TextBox
        Me.btnZone = New System.Windows.Forms.Button
        Me.tabEvak = New System.Windows.Forms.TabPage
        Me.ZedGraph11 = New ZedGraph.ZedGraphControl
        Me.tabStvor = New System.Windows.Forms.TabPage
        Me.tabGrafStvor = New System.Windows.Forms.TabControl
        Me.tabGrafStvor1 = New System.Windows.Forms.TabPage
        Me.ZedGraph2 = New ZedGraph.ZedGraphControl
        Me.tabGrafStvor2 = New System.Windows.Forms.TabPage
        Me.tlpGrafStvor2 = New System.Windows.Forms.TableLayoutPanel
        Me.grfGubina = New ZedGraph.ZedGraphControl
        Me.grfShirina = New ZedGraph.ZedGraphControl
        Me.grfSkorost = New ZedGraph.ZedGraphControl
        Me.pnlStvor = New System.Windows.Forms.Panel
        Me.lblStvor = New System.Windows.Forms.Label
        Me.nudStvor = New System.Windows.Forms.NumericUpDown
        Me.tabIzodat = New System.Windows.Forms.TabPage
        Me.tlpIzodat = New System.Windows.Forms.TableLayoutPanel
        Me.dgvGlubina_l = New System.Windows.Forms.ListView
        Me.dgvSkorost_l = New System.Windows.Forms.ListView
        Me.dgvOsush_l = New System.Windows.Forms.ListView
        Me.dgvOsush_fakt_l = New System.Windows.Forms.ListView
        Me.dgvGlubina_p = New System.Windows.Forms.ListView
        Me.dgvSkorost_p = New System.Windows.Forms.ListView
        Me.dgvOsush_p = New System.Windows.Forms.ListView
        Me.dgvOsush_fakt_p = New System.Windows.Forms.ListView
        Me.btnOtchet = New System.Windows.Forms.Button
        Me.tabMain.SuspendLayout()
        Me.tabZone.SuspendLayout()
        Me.pnlZone.SuspendLayout()
        Me.tabStvor.SuspendLayout()
        Me.tabGrafStvor.SuspendLayout()
        Me.tlpGrafStvor2.SuspendLayout()
        Me.pnlStvor.SuspendLayout()
        CType(Me.nudStvor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlpIzodat.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabMain
        '
        Me.tabMain.Controls.Add(Me.tabTdob)
        Me.tabMain.Controls.Add(Me.tabZone)
        Me.tabMain.Controls.Add(Me.tabEvak)
        Me.tabMain.Controls.Add(Me.tabStvor)
        Me.tabMain.Controls.Add(Me.tabIzodat)
        Me.tabMain.Location = New System.Drawing.Point(0, 0)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.Size = New System.Drawing.Size(1000, 650)
        Me.tabMain.Anchor = CType(15, System.Windows.Forms.AnchorStyles)
        '
        'tabTdob
        '
        Me.tabTdob.Controls.Add(Me.ZedGraph1)
        Me.tabTdob.Name = "tabTdob"
        Me.tabTdob.Text = "Время добегания"
        Me.ZedGraph1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ZedGraph1.Name = "ZedGraph1"
        '
        'tabZone
        '
        Me.tabZone.Controls.Add(Me.grafZone)
        Me.tabZone.Controls.Add(Me.txtKatRazr)
        Me.tabZone.Controls.Add(Me.pnlZone)
        Me.tabZone.Name = "tabZone"
        Me.tabZone.Text = "Зоны затопления"
        Me.grafZone.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grafZone.Name = "grafZone"
        Me.txtKatRazr.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.txtKatRazr.Multiline = True
        Me.txtKatRazr.Name = "txtKatRazr"
        Me.txtKatRazr.ReadOnly = True
        Me.txtKatRazr.Size = New System.Drawing.Size(990, 60)
        '
        'pnlZone
        '
        Me.pnlZone.Controls.Add(Me.CheckBox1)
        Me.pnlZone.Controls.Add(Me.CheckBox2)
        Me.pnlZone.Controls.Add(Me.CheckBox3)
        Me.pnlZone.Controls.Add(Me.lblfrnVP)
        Me.pnlZone.Controls.Add(Me.txtfrnVP)
        Me.pnlZone.Controls.Add(Me.btnZone)
        Me.pnlZone.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlZone.Name = "pnlZone"
        Me.pnlZone.Size = New System.Drawing.Size(990, 36)
        Me.CheckBox1.Location = New System.Drawing.Point(8, 8)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(90, 20)
        Me.CheckBox1.Text = "зона ВЗМ"
        Me.CheckBox2.Location = New System.Drawing.Point(104, 8)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(100, 20)
        Me.CheckBox2.Text = "зона ВКЗМ"
        Me.CheckBox3.Location = New System.Drawing.Point(210, 8)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(90, 20)
        Me.CheckBox3.Text = "зона КР"
        Me.lblfrnVP.Location = New System.Drawing.Point(310, 10)
        Me.lblfrnVP.Name = "lblfrnVP"
        Me.lblfrnVP.Size = New System.Drawing.Size(150, 20)
        Me.lblfrnVP.Text = "Время подхода фронта, ч"
        Me.txtfrnVP.Location = New System.Drawing.Point(465, 7)
        Me.txtfrnVP.Name = "txtfrnVP"
        Me.txtfrnVP.Size = New System.Drawing.Size(60, 20)
        Me.txtfrnVP.Text = "1,5"
        Me.btnZone.Location = New System.Drawing.Point(535, 5)
        Me.btnZone.Name = "btnZone"
        Me.btnZone.Size = New System.Drawing.Size(120, 25)
        Me.btnZone.Text = "Построить зоны"
        Me.btnZone.UseVisualStyleBackColor = True
        '
        'tabEvak
        '
        Me.tabEvak.Controls.Add(Me.ZedGraph11)
        Me.tabEvak.Name = "tabEvak"
        Me.tabEvak.Text = "Районы эвакуации"
        Me.ZedGraph11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ZedGraph11.Name = "ZedGraph11"
        '
        'tabStvor
        '
        Me.tabStvor.Controls.Add(Me.tabGrafStvor)
        Me.tabStvor.Controls.Add(Me.pnlStvor)
        Me.tabStvor.Name = "tabStvor"
        Me.tabStvor.Text = "Морфостворы"
        Me.tabGrafStvor.Controls.Add(Me.tabGrafStvor1)
        Me.tabGrafStvor.Controls.Add(Me.tabGrafStvor2)
        Me.tabGrafStvor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabGrafStvor.Name = "tabGrafStvor"
        Me.tabGrafStvor1.Controls.Add(Me.ZedGraph2)
        Me.tabGrafStvor1.Name = "tabGrafStvor1"
        Me.tabGrafStvor1.Text = "Профиль"
        Me.ZedGraph2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ZedGraph2.Name = "ZedGraph2"
        Me.tabGrafStvor2.Controls.Add(Me.tlpGrafStvor2)
        Me.tabGrafStvor2.Name = "tabGrafStvor2"
        Me.tabGrafStvor2.Text = "H, B, V"
        Me.tlpGrafStvor2.ColumnCount = 3
        Me.tlpGrafStvor2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.3!))
        Me.tlpGrafStvor2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.3!))
        Me.tlpGrafStvor2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.3!))
        Me.tlpGrafStvor2.Controls.Add(Me.grfGubina, 0, 0)
        Me.tlpGrafStvor2.Controls.Add(Me.grfShirina, 1, 0)
        Me.tlpGrafStvor2.Controls.Add(Me.grfSkorost, 2, 0)
        Me.tlpGrafStvor2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpGrafStvor2.Name = "tlpGrafStvor2"
        Me.tlpGrafStvor2.RowCount = 1
        Me.grfGubina.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grfGubina.Name = "grfGubina"
        Me.grfShirina.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grfShirina.Name = "grfShirina"
        Me.grfSkorost.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grfSkorost.Name = "grfSkorost"
        '
        'pnlStvor
        '
        Me.pnlStvor.Controls.Add(Me.lblStvor)
        Me.pnlStvor.Controls.Add(Me.nudStvor)
        Me.pnlStvor.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlStvor.Name = "pnlStvor"
        Me.pnlStvor.Size = New System.Drawing.Size(990, 36)
        Me.lblStvor.Location = New System.Drawing.Point(8, 10)
        Me.lblStvor.Name = "lblStvor"
        Me.lblStvor.Size = New System.Drawing.Size(250, 20)
        Me.lblStvor.Text = "Морфоствор (0 - створ гидроузла)"
        Me.nudStvor.Location = New System.Drawing.Point(260, 7)
        Me.nudStvor.Name = "nudStvor"
        Me.nudStvor.Size = New System.Drawing.Size(60, 20)
        '
        'tabIzodat
        '
        Me.tabIzodat.Controls.Add(Me.tlpIzodat)
        Me.tabIzodat.Name = "tabIzodat"
        Me.tabIzodat.Text = "Изодаты"
        Me.tlpIzodat.ColumnCount = 4
        Me.tlpIzodat.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpIzodat.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpIzodat.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpIzodat.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpIzodat.RowCount = 2
        Me.tlpIzodat.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpIzodat.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpIzodat.Controls.Add(Me.dgvGlubina_l, 0, 0)
        Me.tlpIzodat.Controls.Add(Me.dgvSkorost_l, 1, 0)
        Me.tlpIzodat.Controls.Add(Me.dgvOsush_l, 2, 0)
        Me.tlpIzodat.Controls.Add(Me.dgvOsush_fakt_l, 3, 0)
        Me.tlpIzodat.Controls.Add(Me.dgvGlubina_p, 0, 1)
        Me.tlpIzodat.Controls.Add(Me.dgvSkorost_p, 1, 1)
        Me.tlpIzodat.Controls.Add(Me.dgvOsush_p, 2, 1)
        Me.tlpIzodat.Controls.Add(Me.dgvOsush_fakt_p, 3, 1)
        Me.tlpIzodat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpIzodat.Name = "tlpIzodat"
        '
        'btnOtchet
        '
        Me.btnOtchet.Anchor = CType(10, System.Windows.Forms.AnchorStyles)
        Me.btnOtchet.Location = New System.Drawing.Point(845, 656)
        Me.btnOtchet.Name = "btnOtchet"
        Me.btnOtchet.Size = New System.Drawing.Size(147, 34)
        Me.btnOtchet.Text = "Отчеты>>"
        Me.btnOtchet.UseVisualStyleBackColor = True
        '
        'frmOutput
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 700)
        Me.Controls.Add(Me.tabMain)
        Me.Controls.Add(Me.btnOtchet)
        Me.Name = "frmOutput"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Результаты расчета волны прорыва"
        Me.tabMain.ResumeLayout(False)
        Me.tabZone.ResumeLayout(False)
        Me.tabZone.PerformLayout()
        Me.pnlZone.ResumeLayout(False)
        Me.pnlZone.PerformLayout()
        Me.tabStvor.ResumeLayout(False)
        Me.tabGrafStvor.ResumeLayout(False)
        Me.tlpGrafStvor2.ResumeLayout(False)
        Me.pnlStvor.ResumeLayout(False)
        CType(Me.nudStvor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlpIzodat.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabMain As System.Windows.Forms.TabControl
    Friend WithEvents tabTdob As System.Windows.Forms.TabPage
    Friend WithEvents ZedGraph1 As ZedGraph.ZedGraphControl
    Friend WithEvents tabZone As System.Windows.Forms.TabPage
    Friend WithEvents grafZone As ZedGraph.ZedGraphControl
    Friend WithEvents txtKatRazr As System.Windows.Forms.TextBox
    Friend WithEvents pnlZone As System.Windows.Forms.Panel
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents lblfrnVP As System.Windows.Forms.Label
    Friend WithEvents txtfrnVP As System.Windows.Forms.TextBox
    Friend WithEvents btnZone As System.Windows.Forms.Button
    Friend WithEvents tabEvak As System.Windows.Forms.TabPage
    Friend WithEvents ZedGraph11 As ZedGraph.ZedGraphControl
    Friend WithEvents tabStvor As System.Windows.Forms.TabPage
    Friend WithEvents tabGrafStvor As System.Windows.Forms.TabControl
    Friend WithEvents tabGrafStvor1 As System.Windows.Forms.TabPage
    Friend WithEvents ZedGraph2 As ZedGraph.ZedGraphControl
    Friend WithEvents tabGrafStvor2 As System.Windows.Forms.TabPage
    Friend WithEvents tlpGrafStvor2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents grfGubina As ZedGraph.ZedGraphControl
    Friend WithEvents grfShirina As ZedGraph.ZedGraphControl
    Friend WithEvents grfSkorost As ZedGraph.ZedGraphControl
    Friend WithEvents pnlStvor As System.Windows.Forms.Panel
    Friend WithEvents lblStvor As System.Windows.Forms.Label
    Friend WithEvents nudStvor As System.Windows.Forms.NumericUpDown
    Friend WithEvents tabIzodat As System.Windows.Forms.TabPage
    Friend WithEvents tlpIzodat As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents dgvGlubina_l As System.Windows.Forms.ListView
    Friend WithEvents dgvSkorost_l As System.Windows.Forms.ListView
    Friend WithEvents dgvOsush_l As System.Windows.Forms.ListView
    Friend WithEvents dgvOsush_fakt_l As System.Windows.Forms.ListView
    Friend WithEvents dgvGlubina_p As System.Windows.Forms.ListView
    Friend WithEvents dgvSkorost_p As System.Windows.Forms.ListView
    Friend WithEvents dgvOsush_p As System.Windows.Forms.ListView
    Friend WithEvents dgvOsush_fakt_p As System.Windows.Forms.ListView
    Friend WithEvents btnOtchet As System.Windows.Forms.Button
End Class
