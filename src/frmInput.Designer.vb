<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInput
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
        Me.txtProverka = New System.Windows.Forms.TextBox
        Me.btnOutput = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'txtProverka
        '
        Me.txtProverka.Location = New System.Drawing.Point(12, 12)
        Me.txtProverka.Multiline = True
        Me.txtProverka.Name = "txtProverka"
        Me.txtProverka.ReadOnly = True
        Me.txtProverka.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtProverka.Size = New System.Drawing.Size(600, 380)
        Me.txtProverka.TabIndex = 0
        '
        'btnOutput
        '
        Me.btnOutput.Location = New System.Drawing.Point(465, 400)
        Me.btnOutput.Name = "btnOutput"
        Me.btnOutput.Size = New System.Drawing.Size(147, 34)
        Me.btnOutput.TabIndex = 1
        Me.btnOutput.Text = "Результаты>>"
        Me.btnOutput.UseVisualStyleBackColor = True
        '
        'frmInput
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(624, 446)
        Me.Controls.Add(Me.txtProverka)
        Me.Controls.Add(Me.btnOutput)
        Me.Name = "frmInput"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Проверка исходных данных"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtProverka As System.Windows.Forms.TextBox
    Friend WithEvents btnOutput As System.Windows.Forms.Button
End Class
