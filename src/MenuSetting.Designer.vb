<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MenuSetting
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.NetPanel1 = New DravaNo.netPanel()
        Me.VEncodePanel1 = New DravaNo.vEncodePanel()
        Me.MotionPanel1 = New DravaNo.motionPanel()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Name = "TabControl1"
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.NetPanel1)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Text = "Rete"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.VEncodePanel1)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Text = "Codifica video"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.MotionPanel1)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Text = "Motion detection"
        '
        'NetPanel1
        '
        Me.NetPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NetPanel1.Name = "NetPanel1"
        '
        'VEncodePanel1
        '
        Me.VEncodePanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VEncodePanel1.Name = "VEncodePanel1"
        '
        'MotionPanel1
        '
        Me.MotionPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MotionPanel1.Name = "MotionPanel1"
        '
        'MenuSetting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(720, 350)
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "MenuSetting"
        Me.Text = "DravaNo"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents NetPanel1 As DravaNo.netPanel
    Friend WithEvents VEncodePanel1 As DravaNo.vEncodePanel
    Friend WithEvents MotionPanel1 As DravaNo.motionPanel

End Class
