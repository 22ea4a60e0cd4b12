<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Main
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolButton_Monitor = New System.Windows.Forms.ToolStripButton()
        Me.ToolButton_Capture = New System.Windows.Forms.ToolStripButton()
        Me.ToolButton_Memory = New System.Windows.Forms.ToolStripButton()
        Me.ToolCombo_Memory = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolButton_Install = New System.Windows.Forms.ToolStripButton()
        Me.Panel_Page = New System.Windows.Forms.Panel()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolButton_Monitor, Me.ToolButton_Capture, Me.ToolButton_Memory, Me.ToolCombo_Memory, Me.ToolButton_Install})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(815, 25)
        Me.ToolStrip1.TabIndex = 0
        '
        'ToolButton_Monitor
        '
        Me.ToolButton_Monitor.Name = "ToolButton_Monitor"
        Me.ToolButton_Monitor.Text = "Monitor"
        '
        'ToolButton_Capture
        '
        Me.ToolButton_Capture.Name = "ToolButton_Capture"
        Me.ToolButton_Capture.Text = "Capture"
        '
        'ToolButton_Memory
        '
        Me.ToolButton_Memory.Name = "ToolButton_Memory"
        Me.ToolButton_Memory.Text = "Memory"
        '
        'ToolCombo_Memory
        '
        Me.ToolCombo_Memory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ToolCombo_Memory.Name = "ToolCombo_Memory"
        Me.ToolCombo_Memory.Size = New System.Drawing.Size(300, 25)
        '
        'ToolButton_Install
        '
        Me.ToolButton_Install.Name = "ToolButton_Install"
        Me.ToolButton_Install.Text = "Install"
        '
        'Panel_Page
        '
        Me.Panel_Page.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Page.Name = "Panel_Page"
        Me.Panel_Page.TabIndex = 1
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolLabel1})
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(815, 22)
        Me.StatusStrip1.TabIndex = 2
        '
        'ToolLabel1
        '
        Me.ToolLabel1.Name = "ToolLabel1"
        '
        'Form_Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(815, 612)
        Me.Controls.Add(Me.Panel_Page)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "Form_Main"
        Me.Text = "Splicer Data Explorer"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolButton_Monitor As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolButton_Capture As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolButton_Memory As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolCombo_Memory As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolButton_Install As System.Windows.Forms.ToolStripButton
    Friend WithEvents Panel_Page As System.Windows.Forms.Panel
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolLabel1 As System.Windows.Forms.ToolStripStatusLabel
End Class
