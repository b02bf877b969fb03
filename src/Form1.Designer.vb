Partial Class Form1
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker
        Me.Ver_Text = New System.Windows.Forms.Label
        Me.MSComm1 = New System.IO.Ports.SerialPort(Me.components)
        Me.CH_Name = New System.Windows.Forms.ComboBox
        Me.RX_Freq = New System.Windows.Forms.TextBox
        Me.TX_Freq = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Simp_Rb = New System.Windows.Forms.RadioButton
        Me.Semi_Rb = New System.Windows.Forms.RadioButton
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.SetValue = New System.Windows.Forms.TabPage
        Me.GroupBox15 = New System.Windows.Forms.GroupBox
        Me.Temp_UpLow = New System.Windows.Forms.ComboBox
        Me.RESET_SW = New System.Windows.Forms.Button
        Me.GroupBox14 = New System.Windows.Forms.GroupBox
        Me.Tone_Margin = New System.Windows.Forms.ComboBox
        Me.GroupBox12 = New System.Windows.Forms.GroupBox
        Me.Temp_Low_Tm = New System.Windows.Forms.ComboBox
        Me.GroupBox11 = New System.Windows.Forms.GroupBox
        Me.Vox_Low_Tm = New System.Windows.Forms.ComboBox
        Me.GroupBox10 = New System.Windows.Forms.GroupBox
        Me.Vib_Set = New System.Windows.Forms.ComboBox
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.Temp_Set = New System.Windows.Forms.ComboBox
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.Vox_Sens = New System.Windows.Forms.ComboBox
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.Mg_Set = New System.Windows.Forms.ComboBox
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.Sound_Vol = New System.Windows.Forms.ComboBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.Tx_Count = New System.Windows.Forms.ComboBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Comp_Set = New System.Windows.Forms.ComboBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Ind_Number = New System.Windows.Forms.ComboBox
        Me.READ_SW = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.GROUP_Freq = New System.Windows.Forms.TextBox
        Me.GR_Name = New System.Windows.Forms.ComboBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.CH_Sub_Name = New System.Windows.Forms.TextBox
        Me.WRITE_SW = New System.Windows.Forms.Button
        Me.CombSound = New System.Windows.Forms.TabPage
        Me.Button1 = New System.Windows.Forms.Button
        Me.Label54 = New System.Windows.Forms.Label
        Me.txtWriteMax = New System.Windows.Forms.TextBox
        Me.Label52 = New System.Windows.Forms.Label
        Me.txtWritePer = New System.Windows.Forms.TextBox
        Me.txtWriteNow = New System.Windows.Forms.TextBox
        Me.Label177 = New System.Windows.Forms.Label
        Me.ProgWriteBar = New System.Windows.Forms.ProgressBar
        Me.Label176 = New System.Windows.Forms.Label
        Me.cmdWriteSound = New System.Windows.Forms.Button
        Me.txtSound001 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtSound003 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtSound002 = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label53 = New System.Windows.Forms.Label
        Me.txtMemoryMax = New System.Windows.Forms.TextBox
        Me.txtMemoryNow = New System.Windows.Forms.TextBox
        Me.Label51 = New System.Windows.Forms.Label
        Me.txtMemoryPer = New System.Windows.Forms.TextBox
        Me.ProgMemoryBar = New System.Windows.Forms.ProgressBar
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.SOUND_OpenFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.COM_Set = New System.Windows.Forms.ComboBox
        Me.TabControl1.SuspendLayout()
        Me.SetValue.SuspendLayout()
        Me.GroupBox15.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.CombSound.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Ver_Text
        '
        Me.Ver_Text.AutoSize = True
        Me.Ver_Text.BackColor = System.Drawing.SystemColors.Window
        Me.Ver_Text.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Ver_Text.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Ver_Text.Location = New System.Drawing.Point(472, 8)
        Me.Ver_Text.Name = "Ver_Text"
        Me.Ver_Text.Size = New System.Drawing.Size(61, 12)
        Me.Ver_Text.TabIndex = 27
        Me.Ver_Text.Text = "              "
        Me.Ver_Text.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'MSComm1
        '
        Me.MSComm1.ReadTimeout = 500
        '
        'CH_Name
        '
        Me.CH_Name.BackColor = System.Drawing.SystemColors.Window
        Me.CH_Name.Cursor = System.Windows.Forms.Cursors.Default
        Me.CH_Name.FormattingEnabled = True
        Me.CH_Name.Location = New System.Drawing.Point(72, 20)
        Me.CH_Name.Name = "CH_Name"
        Me.CH_Name.Size = New System.Drawing.Size(48, 20)
        Me.CH_Name.TabIndex = 2
        '
        'RX_Freq
        '
        Me.RX_Freq.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RX_Freq.Location = New System.Drawing.Point(160, 44)
        Me.RX_Freq.Multiline = True
        Me.RX_Freq.Name = "RX_Freq"
        Me.RX_Freq.Size = New System.Drawing.Size(80, 20)
        Me.RX_Freq.TabIndex = 28
        Me.RX_Freq.TabStop = False
        '
        'TX_Freq
        '
        Me.TX_Freq.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TX_Freq.Location = New System.Drawing.Point(160, 20)
        Me.TX_Freq.Multiline = True
        Me.TX_Freq.Name = "TX_Freq"
        Me.TX_Freq.ShortcutsEnabled = False
        Me.TX_Freq.Size = New System.Drawing.Size(80, 20)
        Me.TX_Freq.TabIndex = 150
        Me.TX_Freq.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(136, SOUND_STATE_BIT)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(19, 12)
        Me.Label1.TabIndex = 30
        Me.Label1.Text = "TX"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(136, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(20, 12)
        Me.Label2.TabIndex = 31
        Me.Label2.Text = "RX"
        '
        'Simp_Rb
        '
        Me.Simp_Rb.AutoSize = True
        Me.Simp_Rb.Location = New System.Drawing.Point(8, SOUND_STATE_BIT)
        Me.Simp_Rb.Name = "Simp_Rb"
        Me.Simp_Rb.Size = New System.Drawing.Size(47, 16)
        Me.Simp_Rb.TabIndex = 0
        Me.Simp_Rb.TabStop = True
        Me.Simp_Rb.Text = "単信"
        Me.Simp_Rb.UseVisualStyleBackColor = True
        '
        'Semi_Rb
        '
        Me.Semi_Rb.AutoSize = True
        Me.Semi_Rb.Location = New System.Drawing.Point(8, 48)
        Me.Semi_Rb.Name = "Semi_Rb"
        Me.Semi_Rb.Size = New System.Drawing.Size(59, 16)
        Me.Semi_Rb.TabIndex = 1
        Me.Semi_Rb.TabStop = True
        Me.Semi_Rb.Text = "半複信"
        Me.Semi_Rb.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.AllowDrop = True
        Me.TabControl1.Controls.Add(Me.SetValue)
        Me.TabControl1.Controls.Add(Me.CombSound)
        Me.TabControl1.Location = New System.Drawing.Point(8, SOUND_STATE_BIT)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(528, 328)
        Me.TabControl1.TabIndex = 100
        Me.TabControl1.TabStop = False
        '
        'SetValue
        '
        Me.SetValue.Controls.Add(Me.GroupBox15)
        Me.SetValue.Controls.Add(Me.RESET_SW)
        Me.SetValue.Controls.Add(Me.GroupBox14)
        Me.SetValue.Controls.Add(Me.GroupBox12)
        Me.SetValue.Controls.Add(Me.GroupBox11)
        Me.SetValue.Controls.Add(Me.GroupBox10)
        Me.SetValue.Controls.Add(Me.GroupBox9)
        Me.SetValue.Controls.Add(Me.GroupBox8)
        Me.SetValue.Controls.Add(Me.GroupBox7)
        Me.SetValue.Controls.Add(Me.GroupBox6)
        Me.SetValue.Controls.Add(Me.GroupBox5)
        Me.SetValue.Controls.Add(Me.GroupBox4)
        Me.SetValue.Controls.Add(Me.GroupBox3)
        Me.SetValue.Controls.Add(Me.READ_SW)
        Me.SetValue.Controls.Add(Me.GroupBox2)
        Me.SetValue.Controls.Add(Me.GroupBox1)
        Me.SetValue.Controls.Add(Me.WRITE_SW)
        Me.SetValue.Location = New System.Drawing.Point(4, 22)
        Me.SetValue.Name = "SetValue"
        Me.SetValue.Padding = New System.Windows.Forms.Padding(3)
        Me.SetValue.Size = New System.Drawing.Size(520, 302)
        Me.SetValue.TabIndex = 0
        Me.SetValue.Text = "設定値"
        Me.SetValue.UseVisualStyleBackColor = True
        '
        'GroupBox15
        '
        Me.GroupBox15.Controls.Add(Me.Temp_UpLow)
        Me.GroupBox15.Location = New System.Drawing.Point(264, 192)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(124, 48)
        Me.GroupBox15.TabIndex = 102
        Me.GroupBox15.TabStop = False
        Me.GroupBox15.Text = "温度上下設定"
        '
        'Temp_UpLow
        '
        Me.Temp_UpLow.FormattingEnabled = True
        Me.Temp_UpLow.Location = New System.Drawing.Point(64, 16)
        Me.Temp_UpLow.Name = "Temp_UpLow"
        Me.Temp_UpLow.Size = New System.Drawing.Size(48, 20)
        Me.Temp_UpLow.TabIndex = 14
        '
        'RESET_SW
        '
        Me.RESET_SW.Location = New System.Drawing.Point(264, 72)
        Me.RESET_SW.Name = "RESET_SW"
        Me.RESET_SW.Size = New System.Drawing.Size(128, 50)
        Me.RESET_SW.TabIndex = 100
        Me.RESET_SW.Text = "Reset"
        Me.RESET_SW.UseVisualStyleBackColor = True
        '
        'GroupBox14
        '
        Me.GroupBox14.Controls.Add(Me.Tone_Margin)
        Me.GroupBox14.Location = New System.Drawing.Point(392, 248)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(124, 48)
        Me.GroupBox14.TabIndex = 50
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "トーンマージン設定"
        '
        'Tone_Margin
        '
        Me.Tone_Margin.FormattingEnabled = True
        Me.Tone_Margin.Location = New System.Drawing.Point(64, 16)
        Me.Tone_Margin.Name = "Tone_Margin"
        Me.Tone_Margin.Size = New System.Drawing.Size(48, 20)
        Me.Tone_Margin.TabIndex = 14
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.Temp_Low_Tm)
        Me.GroupBox12.Location = New System.Drawing.Point(392, 192)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(124, 48)
        Me.GroupBox12.TabIndex = 48
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "温度低速時間設定"
        '
        'Temp_Low_Tm
        '
        Me.Temp_Low_Tm.FormattingEnabled = True
        Me.Temp_Low_Tm.Location = New System.Drawing.Point(64, 16)
        Me.Temp_Low_Tm.Name = "Temp_Low_Tm"
        Me.Temp_Low_Tm.Size = New System.Drawing.Size(48, 20)
        Me.Temp_Low_Tm.TabIndex = 13
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.Vox_Low_Tm)
        Me.GroupBox11.Location = New System.Drawing.Point(392, 136)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(124, 48)
        Me.GroupBox11.TabIndex = 47
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "VOX低速時間設定"
        '
        'Vox_Low_Tm
        '
        Me.Vox_Low_Tm.FormattingEnabled = True
        Me.Vox_Low_Tm.Location = New System.Drawing.Point(64, 16)
        Me.Vox_Low_Tm.Name = "Vox_Low_Tm"
        Me.Vox_Low_Tm.Size = New System.Drawing.Size(48, 20)
        Me.Vox_Low_Tm.TabIndex = 12
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.Vib_Set)
        Me.GroupBox10.Location = New System.Drawing.Point(264, 248)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(124, 48)
        Me.GroupBox10.TabIndex = 46
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "振動感度設定"
        '
        'Vib_Set
        '
        Me.Vib_Set.FormattingEnabled = True
        Me.Vib_Set.Location = New System.Drawing.Point(64, 16)
        Me.Vib_Set.Name = "Vib_Set"
        Me.Vib_Set.Size = New System.Drawing.Size(48, 20)
        Me.Vib_Set.TabIndex = 11
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.Temp_Set)
        Me.GroupBox9.Location = New System.Drawing.Point(264, 136)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(124, 48)
        Me.GroupBox9.TabIndex = 45
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "温度設定"
        '
        'Temp_Set
        '
        Me.Temp_Set.FormattingEnabled = True
        Me.Temp_Set.Location = New System.Drawing.Point(56, 16)
        Me.Temp_Set.Name = "Temp_Set"
        Me.Temp_Set.Size = New System.Drawing.Size(56, 20)
        Me.Temp_Set.TabIndex = 10
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.Vox_Sens)
        Me.GroupBox8.Location = New System.Drawing.Point(136, 248)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(124, 48)
        Me.GroupBox8.TabIndex = 44
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "VOX感度設定"
        '
        'Vox_Sens
        '
        Me.Vox_Sens.FormattingEnabled = True
        Me.Vox_Sens.Location = New System.Drawing.Point(64, 16)
        Me.Vox_Sens.Name = "Vox_Sens"
        Me.Vox_Sens.Size = New System.Drawing.Size(48, 20)
        Me.Vox_Sens.TabIndex = 9
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.Mg_Set)
        Me.GroupBox7.Location = New System.Drawing.Point(136, 192)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(124, 48)
        Me.GroupBox7.TabIndex = 42
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "マイク音量設定"
        '
        'Mg_Set
        '
        Me.Mg_Set.FormattingEnabled = True
        Me.Mg_Set.Location = New System.Drawing.Point(64, 16)
        Me.Mg_Set.Name = "Mg_Set"
        Me.Mg_Set.Size = New System.Drawing.Size(48, 20)
        Me.Mg_Set.TabIndex = 8
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Sound_Vol)
        Me.GroupBox6.Location = New System.Drawing.Point(136, 136)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(124, 48)
        Me.GroupBox6.TabIndex = 41
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "ガイダンス音量設定"
        '
        'Sound_Vol
        '
        Me.Sound_Vol.FormattingEnabled = True
        Me.Sound_Vol.Location = New System.Drawing.Point(56, 16)
        Me.Sound_Vol.Name = "Sound_Vol"
        Me.Sound_Vol.Size = New System.Drawing.Size(56, 20)
        Me.Sound_Vol.TabIndex = 7
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Tx_Count)
        Me.GroupBox5.Location = New System.Drawing.Point(8, 248)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(124, 48)
        Me.GroupBox5.TabIndex = 40
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "送信回数設定"
        '
        'Tx_Count
        '
        Me.Tx_Count.FormattingEnabled = True
        Me.Tx_Count.Location = New System.Drawing.Point(72, 16)
        Me.Tx_Count.Name = "Tx_Count"
        Me.Tx_Count.Size = New System.Drawing.Size(48, 20)
        Me.Tx_Count.TabIndex = 6
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Comp_Set)
        Me.GroupBox4.Location = New System.Drawing.Point(8, 192)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(124, 48)
        Me.GroupBox4.TabIndex = 39
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "コンパンダ設定"
        '
        'Comp_Set
        '
        Me.Comp_Set.FormattingEnabled = True
        Me.Comp_Set.Location = New System.Drawing.Point(72, 16)
        Me.Comp_Set.Name = "Comp_Set"
        Me.Comp_Set.Size = New System.Drawing.Size(48, 20)
        Me.Comp_Set.TabIndex = 5
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Ind_Number)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 136)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(124, 48)
        Me.GroupBox3.TabIndex = 38
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "個体番号設定"
        '
        'Ind_Number
        '
        Me.Ind_Number.FormattingEnabled = True
        Me.Ind_Number.Location = New System.Drawing.Point(72, 16)
        Me.Ind_Number.Name = "Ind_Number"
        Me.Ind_Number.Size = New System.Drawing.Size(48, 20)
        Me.Ind_Number.TabIndex = 4
        '
        'READ_SW
        '
        Me.READ_SW.Location = New System.Drawing.Point(264, 16)
        Me.READ_SW.Name = "READ_SW"
        Me.READ_SW.Size = New System.Drawing.Size(128, 50)
        Me.READ_SW.TabIndex = 99
        Me.READ_SW.Text = "Read"
        Me.READ_SW.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.GROUP_Freq)
        Me.GroupBox2.Controls.Add(Me.GR_Name)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 80)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(249, 48)
        Me.GroupBox2.TabIndex = 36
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "グループ設定"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(120, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 12)
        Me.Label3.TabIndex = 37
        Me.Label3.Text = "TX/RX"
        '
        'GROUP_Freq
        '
        Me.GROUP_Freq.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GROUP_Freq.Location = New System.Drawing.Point(160, 16)
        Me.GROUP_Freq.Multiline = True
        Me.GROUP_Freq.Name = "GROUP_Freq"
        Me.GROUP_Freq.Size = New System.Drawing.Size(80, 20)
        Me.GROUP_Freq.TabIndex = 37
        Me.GROUP_Freq.TabStop = False
        '
        'GR_Name
        '
        Me.GR_Name.FormattingEnabled = True
        Me.GR_Name.Location = New System.Drawing.Point(72, 16)
        Me.GR_Name.Name = "GR_Name"
        Me.GR_Name.Size = New System.Drawing.Size(48, 20)
        Me.GR_Name.TabIndex = 3
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CH_Sub_Name)
        Me.GroupBox1.Controls.Add(Me.Semi_Rb)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.TX_Freq)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.RX_Freq)
        Me.GroupBox1.Controls.Add(Me.CH_Name)
        Me.GroupBox1.Controls.Add(Me.Simp_Rb)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(249, 72)
        Me.GroupBox1.TabIndex = 35
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "チャンネル設定"
        '
        'CH_Sub_Name
        '
        Me.CH_Sub_Name.Location = New System.Drawing.Point(72, 44)
        Me.CH_Sub_Name.Name = "CH_Sub_Name"
        Me.CH_Sub_Name.Size = New System.Drawing.Size(48, 19)
        Me.CH_Sub_Name.TabIndex = 38
        Me.CH_Sub_Name.TabStop = False
        '
        'WRITE_SW
        '
        Me.WRITE_SW.Location = New System.Drawing.Point(408, 16)
        Me.WRITE_SW.Name = "WRITE_SW"
        Me.WRITE_SW.Size = New System.Drawing.Size(96, 104)
        Me.WRITE_SW.TabIndex = 98
        Me.WRITE_SW.Text = "Write"
        Me.WRITE_SW.UseVisualStyleBackColor = True
        '
        'CombSound
        '
        Me.CombSound.Controls.Add(Me.Button1)
        Me.CombSound.Controls.Add(Me.Label54)
        Me.CombSound.Controls.Add(Me.txtWriteMax)
        Me.CombSound.Controls.Add(Me.Label52)
        Me.CombSound.Controls.Add(Me.txtWritePer)
        Me.CombSound.Controls.Add(Me.txtWriteNow)
        Me.CombSound.Controls.Add(Me.Label177)
        Me.CombSound.Controls.Add(Me.ProgWriteBar)
        Me.CombSound.Controls.Add(Me.Label176)
        Me.CombSound.Controls.Add(Me.cmdWriteSound)
        Me.CombSound.Controls.Add(Me.txtSound001)
        Me.CombSound.Controls.Add(Me.Label4)
        Me.CombSound.Controls.Add(Me.txtSound003)
        Me.CombSound.Controls.Add(Me.Label5)
        Me.CombSound.Controls.Add(Me.txtSound002)
        Me.CombSound.Controls.Add(Me.Label6)
        Me.CombSound.Controls.Add(Me.Label53)
        Me.CombSound.Controls.Add(Me.txtMemoryMax)
        Me.CombSound.Controls.Add(Me.txtMemoryNow)
        Me.CombSound.Controls.Add(Me.Label51)
        Me.CombSound.Controls.Add(Me.txtMemoryPer)
        Me.CombSound.Controls.Add(Me.ProgMemoryBar)
        Me.CombSound.Location = New System.Drawing.Point(4, 22)
        Me.CombSound.Name = "CombSound"
        Me.CombSound.Size = New System.Drawing.Size(520, 302)
        Me.CombSound.TabIndex = 1
        Me.CombSound.Text = "組み合せ音声"
        Me.CombSound.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button1.Location = New System.Drawing.Point(412, 128)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(100, 48)
        Me.Button1.TabIndex = 10000
        Me.Button1.Text = "Reset"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(438, 271)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(17, 12)
        Me.Label54.TabIndex = 1015
        Me.Label54.Text = "／"
        '
        'txtWriteMax
        '
        Me.txtWriteMax.Location = New System.Drawing.Point(456, 268)
        Me.txtWriteMax.Name = "txtWriteMax"
        Me.txtWriteMax.Size = New System.Drawing.Size(55, 19)
        Me.txtWriteMax.TabIndex = 1014
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(359, 271)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(11, 12)
        Me.Label52.TabIndex = 1013
        Me.Label52.Text = "%"
        '
        'txtWritePer
        '
        Me.txtWritePer.Location = New System.Drawing.Point(328, 268)
        Me.txtWritePer.Name = "txtWritePer"
        Me.txtWritePer.Size = New System.Drawing.Size(25, 19)
        Me.txtWritePer.TabIndex = 1011
        '
        'txtWriteNow
        '
        Me.txtWriteNow.Location = New System.Drawing.Point(377, 268)
        Me.txtWriteNow.Name = "txtWriteNow"
        Me.txtWriteNow.Size = New System.Drawing.Size(55, 19)
        Me.txtWriteNow.TabIndex = 1012
        '
        'Label177
        '
        Me.Label177.AutoSize = True
        Me.Label177.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label177.Location = New System.Drawing.Point(16, 232)
        Me.Label177.Name = "Label177"
        Me.Label177.Size = New System.Drawing.Size(139, SOUND_STATE_BIT)
        Me.Label177.TabIndex = 1010
        Me.Label177.Text = "Progress Bar"
        '
        'ProgWriteBar
        '
        Me.ProgWriteBar.Location = New System.Drawing.Point(40, 264)
        Me.ProgWriteBar.Name = "ProgWriteBar"
        Me.ProgWriteBar.Size = New System.Drawing.Size(280, 31)
        Me.ProgWriteBar.TabIndex = 1009
        '
        'Label176
        '
        Me.Label176.AutoSize = True
        Me.Label176.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label176.Location = New System.Drawing.Point(16, 160)
        Me.Label176.Name = "Label176"
        Me.Label176.Size = New System.Drawing.Size(130, SOUND_STATE_BIT)
        Me.Label176.TabIndex = 1008
        Me.Label176.Text = "Memory Bar"
        '
        'cmdWriteSound
        '
        Me.cmdWriteSound.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdWriteSound.Location = New System.Drawing.Point(412, 16)
        Me.cmdWriteSound.Name = "cmdWriteSound"
        Me.cmdWriteSound.Size = New System.Drawing.Size(100, 96)
        Me.cmdWriteSound.TabIndex = 1007
        Me.cmdWriteSound.Text = "Write"
        Me.cmdWriteSound.UseVisualStyleBackColor = True
        '
        'txtSound001
        '
        Me.txtSound001.AllowDrop = True
        Me.txtSound001.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtSound001.Location = New System.Drawing.Point(40, 16)
        Me.txtSound001.Name = "txtSound001"
        Me.txtSound001.Size = New System.Drawing.Size(360, 31)
        Me.txtSound001.TabIndex = 1001
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(8, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(22, SOUND_STATE_BIT)
        Me.Label4.TabIndex = 1002
        Me.Label4.Text = "1"
        '
        'txtSound003
        '
        Me.txtSound003.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtSound003.Location = New System.Drawing.Point(40, 112)
        Me.txtSound003.Name = "txtSound003"
        Me.txtSound003.Size = New System.Drawing.Size(360, 31)
        Me.txtSound003.TabIndex = 1006
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(8, 68)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(22, SOUND_STATE_BIT)
        Me.Label5.TabIndex = 1003
        Me.Label5.Text = "2"
        '
        'txtSound002
        '
        Me.txtSound002.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtSound002.Location = New System.Drawing.Point(40, 64)
        Me.txtSound002.Name = "txtSound002"
        Me.txtSound002.Size = New System.Drawing.Size(360, 31)
        Me.txtSound002.TabIndex = 1005
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.Location = New System.Drawing.Point(8, 116)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(22, SOUND_STATE_BIT)
        Me.Label6.TabIndex = 1004
        Me.Label6.Text = "3"
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(437, 199)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(17, 12)
        Me.Label53.TabIndex = 143
        Me.Label53.Text = "／"
        '
        'txtMemoryMax
        '
        Me.txtMemoryMax.Location = New System.Drawing.Point(455, 196)
        Me.txtMemoryMax.Name = "txtMemoryMax"
        Me.txtMemoryMax.Size = New System.Drawing.Size(55, 19)
        Me.txtMemoryMax.TabIndex = 9999
        '
        'txtMemoryNow
        '
        Me.txtMemoryNow.Location = New System.Drawing.Point(376, 196)
        Me.txtMemoryNow.Name = "txtMemoryNow"
        Me.txtMemoryNow.Size = New System.Drawing.Size(55, 19)
        Me.txtMemoryNow.TabIndex = 8888
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(358, 199)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(11, 12)
        Me.Label51.TabIndex = 138
        Me.Label51.Text = "%"
        '
        'txtMemoryPer
        '
        Me.txtMemoryPer.Location = New System.Drawing.Point(328, 196)
        Me.txtMemoryPer.Name = "txtMemoryPer"
        Me.txtMemoryPer.Size = New System.Drawing.Size(25, 19)
        Me.txtMemoryPer.TabIndex = 7777
        '
        'ProgMemoryBar
        '
        Me.ProgMemoryBar.Location = New System.Drawing.Point(39, 192)
        Me.ProgMemoryBar.Name = "ProgMemoryBar"
        Me.ProgMemoryBar.Size = New System.Drawing.Size(281, 31)
        Me.ProgMemoryBar.TabIndex = 132
        '
        'SOUND_OpenFileDialog
        '
        Me.SOUND_OpenFileDialog.FileName = "SOUND_OpenFileDialog"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(545, 26)
        Me.MenuStrip1.TabIndex = 201
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(68, 22)
        Me.ToolStripMenuItem1.Text = "ファイル"
        '
        'COM_Set
        '
        Me.COM_Set.FormattingEnabled = True
        Me.COM_Set.Location = New System.Drawing.Point(472, 22)
        Me.COM_Set.Name = "COM_Set"
        Me.COM_Set.Size = New System.Drawing.Size(64, 20)
        Me.COM_Set.TabIndex = SOUND_MAX_NUMBER
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(545, 361)
        Me.Controls.Add(Me.COM_Set)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Ver_Text)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Name = "Form1"
        Me.Text = "APT-Writer(DK-PN02)"
        Me.TabControl1.ResumeLayout(False)
        Me.SetValue.ResumeLayout(False)
        Me.GroupBox15.ResumeLayout(False)
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.CombSound.ResumeLayout(False)
        Me.CombSound.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
