<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Monitor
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

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Monitor))
        Me.Panel_M1 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Pic_Stop_4 = New System.Windows.Forms.PictureBox()
        Me.Pic_Stop_24 = New System.Windows.Forms.PictureBox()
        Me.Pic_Stop_5 = New System.Windows.Forms.PictureBox()
        Me.Pic_Stop_23 = New System.Windows.Forms.PictureBox()
        Me.Pic_Stop_6 = New System.Windows.Forms.PictureBox()
        Me.Pic_Stop_7 = New System.Windows.Forms.PictureBox()
        Me.Pic_Stop_21 = New System.Windows.Forms.PictureBox()
        Me.Pic_Stop_8 = New System.Windows.Forms.PictureBox()
        Me.Pic_Stop_20 = New System.Windows.Forms.PictureBox()
        Me.Pic_Stop_9 = New System.Windows.Forms.PictureBox()
        Me.Pic_Stop_19 = New System.Windows.Forms.PictureBox()
        Me.Pic_Stop_10 = New System.Windows.Forms.PictureBox()
        Me.Pic_Stop_18 = New System.Windows.Forms.PictureBox()
        Me.Pic_Stop_11 = New System.Windows.Forms.PictureBox()
        Me.Pic_Stop_17 = New System.Windows.Forms.PictureBox()
        Me.Pic_Stop_12 = New System.Windows.Forms.PictureBox()
        Me.Pic_Stop_16 = New System.Windows.Forms.PictureBox()
        Me.Pic_Stop_13 = New System.Windows.Forms.PictureBox()
        Me.Pic_Stop_15 = New System.Windows.Forms.PictureBox()
        Me.Pic_Stop_14 = New System.Windows.Forms.PictureBox()
        Me.Pic_Stop_22 = New System.Windows.Forms.PictureBox()
        Me.Pic_Stop_1 = New System.Windows.Forms.PictureBox()
        Me.Button_G3 = New System.Windows.Forms.Button()
        Me.Panel_H1 = New System.Windows.Forms.Panel()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Button_G2 = New System.Windows.Forms.Button()
        Me.Button_Send = New System.Windows.Forms.Button()
        Me.Button_G1 = New System.Windows.Forms.Button()
        Me.Panel_H2 = New System.Windows.Forms.Panel()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Pic_View = New System.Windows.Forms.PictureBox()
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.PopupMenu_Panel = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Pic_Stop_2 = New System.Windows.Forms.PictureBox()
        Me.Pic_Stop_3 = New System.Windows.Forms.PictureBox()
        Me.Panel_M1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_Stop_4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_Stop_24, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_Stop_5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_Stop_23, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_Stop_6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_Stop_7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_Stop_21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_Stop_8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_Stop_20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_Stop_9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_Stop_19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_Stop_10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_Stop_18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_Stop_11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_Stop_17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_Stop_12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_Stop_16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_Stop_13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_Stop_15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_Stop_14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_Stop_22, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_Stop_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_H1.SuspendLayout()
        Me.Panel_H2.SuspendLayout()
        CType(Me.Pic_View, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PopupMenu_Panel.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.Pic_Stop_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_Stop_3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel_M1
        '
        Me.Panel_M1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel_M1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel_M1.Controls.Add(Me.TableLayoutPanel2)
        Me.Panel_M1.Controls.Add(Me.Button_G3)
        Me.Panel_M1.Controls.Add(Me.Panel_H1)
        Me.Panel_M1.Controls.Add(Me.Panel_H2)
        Me.Panel_M1.Controls.Add(Me.Pic_View)
        Me.Panel_M1.Location = New System.Drawing.Point(4, 39)
        Me.Panel_M1.Name = "Panel_M1"
        Me.Panel_M1.Size = New System.Drawing.Size(807, 524)
        Me.Panel_M1.TabIndex = 30
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.ColumnCount = 4
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.PictureBox1, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.PictureBox2, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Pic_Stop_4, 3, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Pic_Stop_24, 3, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.Pic_Stop_5, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Pic_Stop_23, 2, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.Pic_Stop_6, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Pic_Stop_7, 2, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Pic_Stop_21, 0, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.Pic_Stop_8, 3, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Pic_Stop_20, 3, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.Pic_Stop_9, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Pic_Stop_19, 2, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.Pic_Stop_10, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Pic_Stop_18, 1, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.Pic_Stop_11, 2, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Pic_Stop_17, 0, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.Pic_Stop_12, 3, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Pic_Stop_16, 3, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.Pic_Stop_13, 0, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.Pic_Stop_15, 2, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.Pic_Stop_14, 1, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.Pic_Stop_22, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Pic_Stop_1, 1, 5)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(348, 3)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 6
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(450, 516)
        Me.TableLayoutPanel2.TabIndex = 78
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.PictureBox1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox1.Location = New System.Drawing.Point(113, 1)
        Me.PictureBox1.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(111, 84)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 47
        Me.PictureBox1.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.PictureBox2.BackColor = System.Drawing.SystemColors.ControlDark
        Me.PictureBox2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox2.Location = New System.Drawing.Point(225, 1)
        Me.PictureBox2.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(111, 84)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 48
        Me.PictureBox2.TabStop = False
        '
        'Pic_Stop_4
        '
        Me.Pic_Stop_4.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Pic_Stop_4.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Pic_Stop_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pic_Stop_4.Location = New System.Drawing.Point(337, 1)
        Me.Pic_Stop_4.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        Me.Pic_Stop_4.Name = "Pic_Stop_4"
        Me.Pic_Stop_4.Size = New System.Drawing.Size(113, 84)
        Me.Pic_Stop_4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Pic_Stop_4.TabIndex = 49
        Me.Pic_Stop_4.TabStop = False
        '
        'Pic_Stop_24
        '
        Me.Pic_Stop_24.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Pic_Stop_24.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Pic_Stop_24.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pic_Stop_24.Location = New System.Drawing.Point(337, 428)
        Me.Pic_Stop_24.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        Me.Pic_Stop_24.Name = "Pic_Stop_24"
        Me.Pic_Stop_24.Size = New System.Drawing.Size(113, 85)
        Me.Pic_Stop_24.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Pic_Stop_24.TabIndex = 69
        Me.Pic_Stop_24.TabStop = False
        '
        'Pic_Stop_5
        '
        Me.Pic_Stop_5.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Pic_Stop_5.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Pic_Stop_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pic_Stop_5.Location = New System.Drawing.Point(1, 86)
        Me.Pic_Stop_5.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        Me.Pic_Stop_5.Name = "Pic_Stop_5"
        Me.Pic_Stop_5.Size = New System.Drawing.Size(111, 84)
        Me.Pic_Stop_5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Pic_Stop_5.TabIndex = 50
        Me.Pic_Stop_5.TabStop = False
        '
        'Pic_Stop_23
        '
        Me.Pic_Stop_23.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Pic_Stop_23.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Pic_Stop_23.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pic_Stop_23.Location = New System.Drawing.Point(225, 428)
        Me.Pic_Stop_23.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        Me.Pic_Stop_23.Name = "Pic_Stop_23"
        Me.Pic_Stop_23.Size = New System.Drawing.Size(111, 85)
        Me.Pic_Stop_23.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Pic_Stop_23.TabIndex = 68
        Me.Pic_Stop_23.TabStop = False
        '
        'Pic_Stop_6
        '
        Me.Pic_Stop_6.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Pic_Stop_6.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Pic_Stop_6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pic_Stop_6.Location = New System.Drawing.Point(113, 86)
        Me.Pic_Stop_6.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        Me.Pic_Stop_6.Name = "Pic_Stop_6"
        Me.Pic_Stop_6.Size = New System.Drawing.Size(111, 84)
        Me.Pic_Stop_6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Pic_Stop_6.TabIndex = 51
        Me.Pic_Stop_6.TabStop = False
        '
        'Pic_Stop_7
        '
        Me.Pic_Stop_7.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Pic_Stop_7.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Pic_Stop_7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pic_Stop_7.Location = New System.Drawing.Point(225, 86)
        Me.Pic_Stop_7.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        Me.Pic_Stop_7.Name = "Pic_Stop_7"
        Me.Pic_Stop_7.Size = New System.Drawing.Size(111, 84)
        Me.Pic_Stop_7.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Pic_Stop_7.TabIndex = 52
        Me.Pic_Stop_7.TabStop = False
        '
        'Pic_Stop_21
        '
        Me.Pic_Stop_21.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Pic_Stop_21.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Pic_Stop_21.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pic_Stop_21.Location = New System.Drawing.Point(1, 428)
        Me.Pic_Stop_21.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        Me.Pic_Stop_21.Name = "Pic_Stop_21"
        Me.Pic_Stop_21.Size = New System.Drawing.Size(111, 85)
        Me.Pic_Stop_21.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Pic_Stop_21.TabIndex = 66
        Me.Pic_Stop_21.TabStop = False
        '
        'Pic_Stop_8
        '
        Me.Pic_Stop_8.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Pic_Stop_8.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Pic_Stop_8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pic_Stop_8.Location = New System.Drawing.Point(337, 86)
        Me.Pic_Stop_8.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        Me.Pic_Stop_8.Name = "Pic_Stop_8"
        Me.Pic_Stop_8.Size = New System.Drawing.Size(113, 84)
        Me.Pic_Stop_8.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Pic_Stop_8.TabIndex = 53
        Me.Pic_Stop_8.TabStop = False
        '
        'Pic_Stop_20
        '
        Me.Pic_Stop_20.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Pic_Stop_20.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Pic_Stop_20.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pic_Stop_20.Location = New System.Drawing.Point(337, 341)
        Me.Pic_Stop_20.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        Me.Pic_Stop_20.Name = "Pic_Stop_20"
        Me.Pic_Stop_20.Size = New System.Drawing.Size(113, 84)
        Me.Pic_Stop_20.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Pic_Stop_20.TabIndex = 65
        Me.Pic_Stop_20.TabStop = False
        '
        'Pic_Stop_9
        '
        Me.Pic_Stop_9.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Pic_Stop_9.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Pic_Stop_9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pic_Stop_9.Location = New System.Drawing.Point(1, 171)
        Me.Pic_Stop_9.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        Me.Pic_Stop_9.Name = "Pic_Stop_9"
        Me.Pic_Stop_9.Size = New System.Drawing.Size(111, 84)
        Me.Pic_Stop_9.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Pic_Stop_9.TabIndex = 54
        Me.Pic_Stop_9.TabStop = False
        '
        'Pic_Stop_19
        '
        Me.Pic_Stop_19.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Pic_Stop_19.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Pic_Stop_19.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pic_Stop_19.Location = New System.Drawing.Point(225, 341)
        Me.Pic_Stop_19.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        Me.Pic_Stop_19.Name = "Pic_Stop_19"
        Me.Pic_Stop_19.Size = New System.Drawing.Size(111, 84)
        Me.Pic_Stop_19.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Pic_Stop_19.TabIndex = 64
        Me.Pic_Stop_19.TabStop = False
        '
        'Pic_Stop_10
        '
        Me.Pic_Stop_10.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Pic_Stop_10.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Pic_Stop_10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pic_Stop_10.Location = New System.Drawing.Point(113, 171)
        Me.Pic_Stop_10.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        Me.Pic_Stop_10.Name = "Pic_Stop_10"
        Me.Pic_Stop_10.Size = New System.Drawing.Size(111, 84)
        Me.Pic_Stop_10.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Pic_Stop_10.TabIndex = 55
        Me.Pic_Stop_10.TabStop = False
        '
        'Pic_Stop_18
        '
        Me.Pic_Stop_18.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Pic_Stop_18.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Pic_Stop_18.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pic_Stop_18.Location = New System.Drawing.Point(113, 341)
        Me.Pic_Stop_18.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        Me.Pic_Stop_18.Name = "Pic_Stop_18"
        Me.Pic_Stop_18.Size = New System.Drawing.Size(111, 84)
        Me.Pic_Stop_18.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Pic_Stop_18.TabIndex = 63
        Me.Pic_Stop_18.TabStop = False
        '
        'Pic_Stop_11
        '
        Me.Pic_Stop_11.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Pic_Stop_11.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Pic_Stop_11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pic_Stop_11.Location = New System.Drawing.Point(225, 171)
        Me.Pic_Stop_11.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        Me.Pic_Stop_11.Name = "Pic_Stop_11"
        Me.Pic_Stop_11.Size = New System.Drawing.Size(111, 84)
        Me.Pic_Stop_11.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Pic_Stop_11.TabIndex = 56
        Me.Pic_Stop_11.TabStop = False
        '
        'Pic_Stop_17
        '
        Me.Pic_Stop_17.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Pic_Stop_17.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Pic_Stop_17.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pic_Stop_17.Location = New System.Drawing.Point(1, 341)
        Me.Pic_Stop_17.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        Me.Pic_Stop_17.Name = "Pic_Stop_17"
        Me.Pic_Stop_17.Size = New System.Drawing.Size(111, 84)
        Me.Pic_Stop_17.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Pic_Stop_17.TabIndex = 62
        Me.Pic_Stop_17.TabStop = False
        '
        'Pic_Stop_12
        '
        Me.Pic_Stop_12.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Pic_Stop_12.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Pic_Stop_12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pic_Stop_12.Location = New System.Drawing.Point(337, 171)
        Me.Pic_Stop_12.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        Me.Pic_Stop_12.Name = "Pic_Stop_12"
        Me.Pic_Stop_12.Size = New System.Drawing.Size(113, 84)
        Me.Pic_Stop_12.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Pic_Stop_12.TabIndex = 57
        Me.Pic_Stop_12.TabStop = False
        '
        'Pic_Stop_16
        '
        Me.Pic_Stop_16.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Pic_Stop_16.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Pic_Stop_16.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pic_Stop_16.Location = New System.Drawing.Point(337, 256)
        Me.Pic_Stop_16.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        Me.Pic_Stop_16.Name = "Pic_Stop_16"
        Me.Pic_Stop_16.Size = New System.Drawing.Size(113, 84)
        Me.Pic_Stop_16.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Pic_Stop_16.TabIndex = 61
        Me.Pic_Stop_16.TabStop = False
        '
        'Pic_Stop_13
        '
        Me.Pic_Stop_13.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Pic_Stop_13.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Pic_Stop_13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pic_Stop_13.Location = New System.Drawing.Point(1, 256)
        Me.Pic_Stop_13.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        Me.Pic_Stop_13.Name = "Pic_Stop_13"
        Me.Pic_Stop_13.Size = New System.Drawing.Size(111, 84)
        Me.Pic_Stop_13.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Pic_Stop_13.TabIndex = 58
        Me.Pic_Stop_13.TabStop = False
        '
        'Pic_Stop_15
        '
        Me.Pic_Stop_15.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Pic_Stop_15.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Pic_Stop_15.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pic_Stop_15.Location = New System.Drawing.Point(225, 256)
        Me.Pic_Stop_15.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        Me.Pic_Stop_15.Name = "Pic_Stop_15"
        Me.Pic_Stop_15.Size = New System.Drawing.Size(111, 84)
        Me.Pic_Stop_15.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Pic_Stop_15.TabIndex = 60
        Me.Pic_Stop_15.TabStop = False
        '
        'Pic_Stop_14
        '
        Me.Pic_Stop_14.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Pic_Stop_14.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Pic_Stop_14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pic_Stop_14.Location = New System.Drawing.Point(113, 256)
        Me.Pic_Stop_14.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        Me.Pic_Stop_14.Name = "Pic_Stop_14"
        Me.Pic_Stop_14.Size = New System.Drawing.Size(111, 84)
        Me.Pic_Stop_14.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Pic_Stop_14.TabIndex = 59
        Me.Pic_Stop_14.TabStop = False
        '
        'Pic_Stop_22
        '
        Me.Pic_Stop_22.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Pic_Stop_22.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Pic_Stop_22.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pic_Stop_22.Location = New System.Drawing.Point(1, 1)
        Me.Pic_Stop_22.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        Me.Pic_Stop_22.Name = "Pic_Stop_22"
        Me.Pic_Stop_22.Size = New System.Drawing.Size(111, 84)
        Me.Pic_Stop_22.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Pic_Stop_22.TabIndex = 67
        Me.Pic_Stop_22.TabStop = False
        '
        'Pic_Stop_1
        '
        Me.Pic_Stop_1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Pic_Stop_1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Pic_Stop_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pic_Stop_1.Location = New System.Drawing.Point(113, 428)
        Me.Pic_Stop_1.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        Me.Pic_Stop_1.Name = "Pic_Stop_1"
        Me.Pic_Stop_1.Size = New System.Drawing.Size(111, 85)
        Me.Pic_Stop_1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Pic_Stop_1.TabIndex = 46
        Me.Pic_Stop_1.TabStop = False
        Me.Pic_Stop_1.Tag = ""
        '
        'Button_G3
        '
        Me.Button_G3.BackColor = System.Drawing.Color.LightPink
        Me.Button_G3.Location = New System.Drawing.Point(-2, -2)
        Me.Button_G3.Name = "Button_G3"
        Me.Button_G3.Size = New System.Drawing.Size(145, 31)
        Me.Button_G3.TabIndex = 77
        Me.Button_G3.Text = "Show Button"
        Me.Button_G3.UseVisualStyleBackColor = False
        '
        'Panel_H1
        '
        Me.Panel_H1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel_H1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel_H1.Controls.Add(Me.TextBox1)
        Me.Panel_H1.Controls.Add(Me.Button_G2)
        Me.Panel_H1.Controls.Add(Me.Button_Send)
        Me.Panel_H1.Controls.Add(Me.Button_G1)
        Me.Panel_H1.Location = New System.Drawing.Point(7, 301)
        Me.Panel_H1.Name = "Panel_H1"
        Me.Panel_H1.Size = New System.Drawing.Size(335, 86)
        Me.Panel_H1.TabIndex = 76
        '
        'TextBox1
        '
        Me.TextBox1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(15, 49)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(228, 22)
        Me.TextBox1.TabIndex = 77
        '
        'Button_G2
        '
        Me.Button_G2.BackColor = System.Drawing.SystemColors.Control
        Me.Button_G2.Location = New System.Drawing.Point(172, 8)
        Me.Button_G2.Name = "Button_G2"
        Me.Button_G2.Size = New System.Drawing.Size(145, 31)
        Me.Button_G2.TabIndex = 75
        Me.Button_G2.Text = "Hide Button"
        Me.Button_G2.UseVisualStyleBackColor = False
        '
        'Button_Send
        '
        Me.Button_Send.Location = New System.Drawing.Point(249, 45)
        Me.Button_Send.Name = "Button_Send"
        Me.Button_Send.Size = New System.Drawing.Size(67, 31)
        Me.Button_Send.TabIndex = 74
        Me.Button_Send.Text = "Send"
        Me.Button_Send.UseVisualStyleBackColor = True
        '
        'Button_G1
        '
        Me.Button_G1.BackColor = System.Drawing.SystemColors.Control
        Me.Button_G1.Location = New System.Drawing.Point(13, 8)
        Me.Button_G1.Name = "Button_G1"
        Me.Button_G1.Size = New System.Drawing.Size(145, 31)
        Me.Button_G1.TabIndex = 2
        Me.Button_G1.Text = "Start"
        Me.Button_G1.UseVisualStyleBackColor = False
        '
        'Panel_H2
        '
        Me.Panel_H2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel_H2.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Panel_H2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel_H2.Controls.Add(Me.Button5)
        Me.Panel_H2.Controls.Add(Me.Button2)
        Me.Panel_H2.Controls.Add(Me.Button1)
        Me.Panel_H2.Controls.Add(Me.Button3)
        Me.Panel_H2.Controls.Add(Me.Button9)
        Me.Panel_H2.Controls.Add(Me.Button4)
        Me.Panel_H2.Controls.Add(Me.Button8)
        Me.Panel_H2.Controls.Add(Me.Button7)
        Me.Panel_H2.Controls.Add(Me.Button6)
        Me.Panel_H2.Location = New System.Drawing.Point(7, 393)
        Me.Panel_H2.Name = "Panel_H2"
        Me.Panel_H2.Size = New System.Drawing.Size(335, 117)
        Me.Panel_H2.TabIndex = 75
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Button5.Image = CType(resources.GetObject("Button5.Image"), System.Drawing.Image)
        Me.Button5.Location = New System.Drawing.Point(141, 58)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(48, 45)
        Me.Button5.TabIndex = 7
        Me.Button5.Tag = "5"
        Me.Button5.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.LimeGreen
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(265, 58)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(48, 45)
        Me.Button2.TabIndex = 4
        Me.Button2.Tag = "2"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(77, 68)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(58, 35)
        Me.Button1.TabIndex = 3
        Me.Button1.Tag = "1"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.Yellow
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.Location = New System.Drawing.Point(15, 58)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(48, 45)
        Me.Button3.TabIndex = 5
        Me.Button3.Tag = "3"
        Me.Button3.UseVisualStyleBackColor = False
        '
        'Button9
        '
        Me.Button9.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Button9.Location = New System.Drawing.Point(255, 16)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(58, 35)
        Me.Button9.TabIndex = 11
        Me.Button9.Tag = "9"
        Me.Button9.UseVisualStyleBackColor = False
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Button4.Image = CType(resources.GetObject("Button4.Image"), System.Drawing.Image)
        Me.Button4.Location = New System.Drawing.Point(141, 7)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(48, 45)
        Me.Button4.TabIndex = 6
        Me.Button4.Tag = "4"
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Button8
        '
        Me.Button8.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Button8.Location = New System.Drawing.Point(15, 16)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(58, 35)
        Me.Button8.TabIndex = 10
        Me.Button8.Tag = "8"
        Me.Button8.UseVisualStyleBackColor = False
        '
        'Button7
        '
        Me.Button7.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Button7.Image = CType(resources.GetObject("Button7.Image"), System.Drawing.Image)
        Me.Button7.Location = New System.Drawing.Point(195, 16)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(48, 45)
        Me.Button7.TabIndex = 9
        Me.Button7.Tag = "7"
        Me.Button7.UseVisualStyleBackColor = False
        '
        'Button6
        '
        Me.Button6.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Button6.Image = CType(resources.GetObject("Button6.Image"), System.Drawing.Image)
        Me.Button6.Location = New System.Drawing.Point(87, 16)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(48, 45)
        Me.Button6.TabIndex = 8
        Me.Button6.Tag = "6"
        Me.Button6.UseVisualStyleBackColor = False
        '
        'Pic_View
        '
        Me.Pic_View.BackgroundImage = CType(resources.GetObject("Pic_View.BackgroundImage"), System.Drawing.Image)
        Me.Pic_View.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Pic_View.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pic_View.Location = New System.Drawing.Point(7, 28)
        Me.Pic_View.Name = "Pic_View"
        Me.Pic_View.Size = New System.Drawing.Size(320, 240)
        Me.Pic_View.TabIndex = 74
        Me.Pic_View.TabStop = False
        '
        'SaveFileDialog
        '
        Me.SaveFileDialog.DefaultExt = "png"
        Me.SaveFileDialog.Filter = "PNGファイル|*.png|全てのファイル|*.*"
        '
        'PopupMenu_Panel
        '
        Me.PopupMenu_Panel.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem1, Me.MenuItem2, Me.MenuItem3, Me.MenuItem4, Me.MenuItem5})
        Me.PopupMenu_Panel.Name = "ContextMenuStrip1"
        Me.PopupMenu_Panel.Size = New System.Drawing.Size(136, 114)
        Me.PopupMenu_Panel.Text = "名前を付けて保存．．．"
        '
        'MenuItem1
        '
        Me.MenuItem1.Name = "MenuItem1"
        Me.MenuItem1.Size = New System.Drawing.Size(135, 22)
        Me.MenuItem1.Text = "Save As..."
        '
        'MenuItem2
        '
        Me.MenuItem2.Name = "MenuItem2"
        Me.MenuItem2.Size = New System.Drawing.Size(135, 22)
        Me.MenuItem2.Text = "Copy"
        '
        'MenuItem3
        '
        Me.MenuItem3.Name = "MenuItem3"
        Me.MenuItem3.Size = New System.Drawing.Size(135, 22)
        Me.MenuItem3.Text = "Cut"
        '
        'MenuItem4
        '
        Me.MenuItem4.Name = "MenuItem4"
        Me.MenuItem4.Size = New System.Drawing.Size(135, 22)
        Me.MenuItem4.Text = "Clear"
        '
        'MenuItem5
        '
        Me.MenuItem5.Name = "MenuItem5"
        Me.MenuItem5.Size = New System.Drawing.Size(135, 22)
        Me.MenuItem5.Text = "All Clear"
        '
        'SerialPort1
        '
        Me.SerialPort1.BaudRate = 115200
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Pic_Stop_2, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(200, 100)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'Pic_Stop_2
        '
        Me.Pic_Stop_2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Pic_Stop_2.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Pic_Stop_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pic_Stop_2.Location = New System.Drawing.Point(51, 8)
        Me.Pic_Stop_2.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        Me.Pic_Stop_2.Name = "Pic_Stop_2"
        Me.Pic_Stop_2.Size = New System.Drawing.Size(49, 84)
        Me.Pic_Stop_2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Pic_Stop_2.TabIndex = 47
        Me.Pic_Stop_2.TabStop = False
        '
        'Pic_Stop_3
        '
        Me.Pic_Stop_3.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Pic_Stop_3.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Pic_Stop_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pic_Stop_3.Location = New System.Drawing.Point(225, 1)
        Me.Pic_Stop_3.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        Me.Pic_Stop_3.Name = "Pic_Stop_3"
        Me.Pic_Stop_3.Size = New System.Drawing.Size(111, 84)
        Me.Pic_Stop_3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Pic_Stop_3.TabIndex = 48
        Me.Pic_Stop_3.TabStop = False
        '
        'Form_Monitor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(815, 565)
        Me.Controls.Add(Me.Panel_M1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "Form_Monitor"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Form_Monitor"
        Me.Panel_M1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_Stop_4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_Stop_24, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_Stop_5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_Stop_23, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_Stop_6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_Stop_7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_Stop_21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_Stop_8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_Stop_20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_Stop_9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_Stop_19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_Stop_10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_Stop_18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_Stop_11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_Stop_17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_Stop_12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_Stop_16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_Stop_13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_Stop_15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_Stop_14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_Stop_22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_Stop_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_H1.ResumeLayout(False)
        Me.Panel_H1.PerformLayout()
        Me.Panel_H2.ResumeLayout(False)
        CType(Me.Pic_View, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PopupMenu_Panel.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.Pic_Stop_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_Stop_3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel_M1 As System.Windows.Forms.Panel
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents PopupMenu_Panel As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents MenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SerialPort1 As System.IO.Ports.SerialPort
    Friend WithEvents Pic_View As System.Windows.Forms.PictureBox
    Friend WithEvents Panel_H2 As System.Windows.Forms.Panel
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Panel_H1 As System.Windows.Forms.Panel
    Friend WithEvents Button_G2 As System.Windows.Forms.Button
    Friend WithEvents Button_Send As System.Windows.Forms.Button
    Friend WithEvents Button_G1 As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Button_G3 As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Pic_Stop_2 As System.Windows.Forms.PictureBox
    Friend WithEvents Pic_Stop_3 As System.Windows.Forms.PictureBox
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Pic_Stop_4 As System.Windows.Forms.PictureBox
    Friend WithEvents Pic_Stop_24 As System.Windows.Forms.PictureBox
    Friend WithEvents Pic_Stop_5 As System.Windows.Forms.PictureBox
    Friend WithEvents Pic_Stop_23 As System.Windows.Forms.PictureBox
    Friend WithEvents Pic_Stop_6 As System.Windows.Forms.PictureBox
    Friend WithEvents Pic_Stop_7 As System.Windows.Forms.PictureBox
    Friend WithEvents Pic_Stop_21 As System.Windows.Forms.PictureBox
    Friend WithEvents Pic_Stop_8 As System.Windows.Forms.PictureBox
    Friend WithEvents Pic_Stop_20 As System.Windows.Forms.PictureBox
    Friend WithEvents Pic_Stop_9 As System.Windows.Forms.PictureBox
    Friend WithEvents Pic_Stop_19 As System.Windows.Forms.PictureBox
    Friend WithEvents Pic_Stop_10 As System.Windows.Forms.PictureBox
    Friend WithEvents Pic_Stop_18 As System.Windows.Forms.PictureBox
    Friend WithEvents Pic_Stop_11 As System.Windows.Forms.PictureBox
    Friend WithEvents Pic_Stop_17 As System.Windows.Forms.PictureBox
    Friend WithEvents Pic_Stop_12 As System.Windows.Forms.PictureBox
    Friend WithEvents Pic_Stop_16 As System.Windows.Forms.PictureBox
    Friend WithEvents Pic_Stop_13 As System.Windows.Forms.PictureBox
    Friend WithEvents Pic_Stop_15 As System.Windows.Forms.PictureBox
    Friend WithEvents Pic_Stop_14 As System.Windows.Forms.PictureBox
    Friend WithEvents Pic_Stop_22 As System.Windows.Forms.PictureBox
    Friend WithEvents Pic_Stop_1 As System.Windows.Forms.PictureBox
End Class
