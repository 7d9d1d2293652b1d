<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.as_regions_GroupBox = New System.Windows.Forms.GroupBox
        Me.ToolStrip6 = New System.Windows.Forms.ToolStrip
        Me.as_region_info_Label = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator
        Me.as_regions_Surface = New EvraVan.CustomPanel
        Me.as_regions_VScrollBar = New System.Windows.Forms.VScrollBar
        Me.Button16 = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.as_playback_Surface = New EvraVan.CustomPanel
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.as_playback_Label = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.gotoFirstFrameButton = New System.Windows.Forms.ToolStripButton
        Me.gotoPrevFrameButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.playPauseButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.gotoNextFrameButton = New System.Windows.Forms.ToolStripButton
        Me.gotoLastFrameButton = New System.Windows.Forms.ToolStripButton
        Me.as_frame_list_GroupBox = New System.Windows.Forms.GroupBox
        Me.ToolStrip4 = New System.Windows.Forms.ToolStrip
        Me.as_selected_frame_Label = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.as_frames_Surface = New EvraVan.CustomPanel
        Me.as_frames_VScrollBar = New System.Windows.Forms.VScrollBar
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.as_slice_preset_Group = New System.Windows.Forms.GroupBox
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.as_slice_value_Group = New System.Windows.Forms.GroupBox
        Me.as_x_slice_value_Numeric = New System.Windows.Forms.NumericUpDown
        Me.Label18 = New System.Windows.Forms.Label
        Me.as_y_slice_value_Numeric = New System.Windows.Forms.NumericUpDown
        Me.Label19 = New System.Windows.Forms.Label
        Me.as_v_slice_Group = New System.Windows.Forms.GroupBox
        Me.Button21 = New System.Windows.Forms.Button
        Me.ToolStrip7 = New System.Windows.Forms.ToolStrip
        Me.ToolStripButton15 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator
        Me.as_atlas_HScrollBar = New System.Windows.Forms.HScrollBar
        Me.as_atlas_VScrollBar = New System.Windows.Forms.VScrollBar
        Me.as_atlas_Surface = New EvraVan.CustomPanel
        Me.as_animation_list_GroupBox = New System.Windows.Forms.GroupBox
        Me.offsetYText = New System.Windows.Forms.Label
        Me.offsetXText = New System.Windows.Forms.Label
        Me.offsetYBar = New System.Windows.Forms.TrackBar
        Me.speedText = New System.Windows.Forms.Label
        Me.offsetXBar = New System.Windows.Forms.TrackBar
        Me.speedBar = New System.Windows.Forms.TrackBar
        Me.Label5 = New System.Windows.Forms.Label
        Me.as_animation_loops_CheckBox = New System.Windows.Forms.CheckBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.ToolStrip8 = New System.Windows.Forms.ToolStrip
        Me.ToolStripButton16 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButton17 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButton18 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator
        Me.as_selected_animation_Label = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator
        Me.as_animations_List = New System.Windows.Forms.ListBox
        Me.as_animation_name_TextBox = New System.Windows.Forms.TextBox
        Me.as_Timer = New System.Windows.Forms.Timer(Me.components)
        Me.as_regions_GroupBox.SuspendLayout()
        Me.ToolStrip6.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.as_frame_list_GroupBox.SuspendLayout()
        Me.ToolStrip4.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.as_slice_preset_Group.SuspendLayout()
        Me.as_slice_value_Group.SuspendLayout()
        CType(Me.as_x_slice_value_Numeric, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.as_y_slice_value_Numeric, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.as_v_slice_Group.SuspendLayout()
        Me.ToolStrip7.SuspendLayout()
        Me.as_animation_list_GroupBox.SuspendLayout()
        CType(Me.offsetYBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.offsetXBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.speedBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip8.SuspendLayout()
        Me.SuspendLayout()
        '
        'OpenFileDialog1
        '
        '
        'SaveFileDialog1
        '
        '
        'as_regions_GroupBox
        '
        Me.as_regions_GroupBox.Controls.Add(Me.ToolStrip6)
        Me.as_regions_GroupBox.Controls.Add(Me.as_regions_Surface)
        Me.as_regions_GroupBox.Controls.Add(Me.as_regions_VScrollBar)
        Me.as_regions_GroupBox.Enabled = False
        Me.as_regions_GroupBox.Location = New System.Drawing.Point(440, 12)
        Me.as_regions_GroupBox.Name = "as_regions_GroupBox"
        Me.as_regions_GroupBox.Size = New System.Drawing.Size(296, 644)
        Me.as_regions_GroupBox.TabIndex = 13
        Me.as_regions_GroupBox.TabStop = False
        Me.as_regions_GroupBox.Text = "Texture Regions"
        '
        'ToolStrip6
        '
        Me.ToolStrip6.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip6.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.as_region_info_Label, Me.ToolStripSeparator10})
        Me.ToolStrip6.Location = New System.Drawing.Point(3, 17)
        Me.ToolStrip6.Name = "ToolStrip6"
        Me.ToolStrip6.Size = New System.Drawing.Size(290, 25)
        Me.ToolStrip6.TabIndex = 11
        Me.ToolStrip6.Text = "ToolStrip6"
        '
        'as_region_info_Label
        '
        Me.as_region_info_Label.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.as_region_info_Label.Name = "as_region_info_Label"
        Me.as_region_info_Label.Size = New System.Drawing.Size(24, 22)
        Me.as_region_info_Label.Text = "0/0"
        Me.as_region_info_Label.ToolTipText = "Region Count"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(6, 25)
        '
        'as_regions_Surface
        '
        Me.as_regions_Surface.BackColor = System.Drawing.SystemColors.ControlDark
        Me.as_regions_Surface.Location = New System.Drawing.Point(6, 45)
        Me.as_regions_Surface.Name = "as_regions_Surface"
        Me.as_regions_Surface.Size = New System.Drawing.Size(256, 593)
        Me.as_regions_Surface.TabIndex = 5
        '
        'as_regions_VScrollBar
        '
        Me.as_regions_VScrollBar.Enabled = False
        Me.as_regions_VScrollBar.LargeChange = 1
        Me.as_regions_VScrollBar.Location = New System.Drawing.Point(265, 42)
        Me.as_regions_VScrollBar.Maximum = 0
        Me.as_regions_VScrollBar.Name = "as_regions_VScrollBar"
        Me.as_regions_VScrollBar.Size = New System.Drawing.Size(26, 596)
        Me.as_regions_VScrollBar.TabIndex = 6
        '
        'Button16
        '
        Me.Button16.Location = New System.Drawing.Point(6, 20)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(58, 23)
        Me.Button16.TabIndex = 26
        Me.Button16.Text = "Vertical"
        Me.Button16.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.as_playback_Surface)
        Me.GroupBox1.Controls.Add(Me.ToolStrip1)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 332)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(268, 306)
        Me.GroupBox1.TabIndex = 104
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Playback"
        '
        'as_playback_Surface
        '
        Me.as_playback_Surface.BackColor = System.Drawing.SystemColors.ControlDark
        Me.as_playback_Surface.Location = New System.Drawing.Point(6, 45)
        Me.as_playback_Surface.Name = "as_playback_Surface"
        Me.as_playback_Surface.Size = New System.Drawing.Size(256, 256)
        Me.as_playback_Surface.TabIndex = 0
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.as_playback_Label, Me.ToolStripSeparator1, Me.gotoFirstFrameButton, Me.gotoPrevFrameButton, Me.ToolStripSeparator3, Me.playPauseButton, Me.ToolStripSeparator4, Me.gotoNextFrameButton, Me.gotoLastFrameButton})
        Me.ToolStrip1.Location = New System.Drawing.Point(3, 17)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(262, 25)
        Me.ToolStrip1.TabIndex = 102
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'as_playback_Label
        '
        Me.as_playback_Label.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.as_playback_Label.Name = "as_playback_Label"
        Me.as_playback_Label.Size = New System.Drawing.Size(24, 22)
        Me.as_playback_Label.Text = "0/0"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'gotoFirstFrameButton
        '
        Me.gotoFirstFrameButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.gotoFirstFrameButton.Image = CType(resources.GetObject("gotoFirstFrameButton.Image"), System.Drawing.Image)
        Me.gotoFirstFrameButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.gotoFirstFrameButton.Name = "gotoFirstFrameButton"
        Me.gotoFirstFrameButton.Size = New System.Drawing.Size(23, 22)
        Me.gotoFirstFrameButton.Text = "ToolStripButton2"
        Me.gotoFirstFrameButton.ToolTipText = "Go To First Frame"
        '
        'gotoPrevFrameButton
        '
        Me.gotoPrevFrameButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.gotoPrevFrameButton.Image = CType(resources.GetObject("gotoPrevFrameButton.Image"), System.Drawing.Image)
        Me.gotoPrevFrameButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.gotoPrevFrameButton.Name = "gotoPrevFrameButton"
        Me.gotoPrevFrameButton.Size = New System.Drawing.Size(23, 22)
        Me.gotoPrevFrameButton.Text = "ToolStripButton3"
        Me.gotoPrevFrameButton.ToolTipText = "Go To Previous Frame"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'playPauseButton
        '
        Me.playPauseButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.playPauseButton.Image = CType(resources.GetObject("playPauseButton.Image"), System.Drawing.Image)
        Me.playPauseButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.playPauseButton.Name = "playPauseButton"
        Me.playPauseButton.Size = New System.Drawing.Size(23, 22)
        Me.playPauseButton.Text = "ToolStripButton4"
        Me.playPauseButton.ToolTipText = "Play / Pause"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'gotoNextFrameButton
        '
        Me.gotoNextFrameButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.gotoNextFrameButton.Image = CType(resources.GetObject("gotoNextFrameButton.Image"), System.Drawing.Image)
        Me.gotoNextFrameButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.gotoNextFrameButton.Name = "gotoNextFrameButton"
        Me.gotoNextFrameButton.Size = New System.Drawing.Size(23, 22)
        Me.gotoNextFrameButton.Text = "ToolStripButton5"
        Me.gotoNextFrameButton.ToolTipText = "Go To Next Frame"
        '
        'gotoLastFrameButton
        '
        Me.gotoLastFrameButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.gotoLastFrameButton.Image = CType(resources.GetObject("gotoLastFrameButton.Image"), System.Drawing.Image)
        Me.gotoLastFrameButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.gotoLastFrameButton.Name = "gotoLastFrameButton"
        Me.gotoLastFrameButton.Size = New System.Drawing.Size(23, 22)
        Me.gotoLastFrameButton.Text = "ToolStripButton6"
        Me.gotoLastFrameButton.ToolTipText = "Go To Last Frame"
        '
        'as_frame_list_GroupBox
        '
        Me.as_frame_list_GroupBox.Controls.Add(Me.ToolStrip4)
        Me.as_frame_list_GroupBox.Controls.Add(Me.as_frames_Surface)
        Me.as_frame_list_GroupBox.Controls.Add(Me.as_frames_VScrollBar)
        Me.as_frame_list_GroupBox.Enabled = False
        Me.as_frame_list_GroupBox.Location = New System.Drawing.Point(1028, 12)
        Me.as_frame_list_GroupBox.Name = "as_frame_list_GroupBox"
        Me.as_frame_list_GroupBox.Size = New System.Drawing.Size(295, 644)
        Me.as_frame_list_GroupBox.TabIndex = 8
        Me.as_frame_list_GroupBox.TabStop = False
        Me.as_frame_list_GroupBox.Text = "Animation Frames"
        '
        'ToolStrip4
        '
        Me.ToolStrip4.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip4.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.as_selected_frame_Label, Me.ToolStripSeparator21, Me.ToolStripButton2, Me.ToolStripButton3, Me.ToolStripButton4, Me.ToolStripSeparator5, Me.ToolStripSeparator6})
        Me.ToolStrip4.Location = New System.Drawing.Point(3, 17)
        Me.ToolStrip4.Name = "ToolStrip4"
        Me.ToolStrip4.Size = New System.Drawing.Size(289, 25)
        Me.ToolStrip4.TabIndex = 98
        Me.ToolStrip4.Text = "ToolStrip4"
        '
        'as_selected_frame_Label
        '
        Me.as_selected_frame_Label.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.as_selected_frame_Label.Name = "as_selected_frame_Label"
        Me.as_selected_frame_Label.Size = New System.Drawing.Size(24, 22)
        Me.as_selected_frame_Label.Text = "0/0"
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton2.Text = "ToolStripButton2"
        Me.ToolStripButton2.ToolTipText = "Move Frame Up"
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton3.Text = "ToolStripButton3"
        Me.ToolStripButton3.ToolTipText = "Move Frame Down"
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton4.Image = CType(resources.GetObject("ToolStripButton4.Image"), System.Drawing.Image)
        Me.ToolStripButton4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton4.Name = "ToolStripButton4"
        Me.ToolStripButton4.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton4.Text = "ToolStripButton4"
        Me.ToolStripButton4.ToolTipText = "Delete Frame"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        '
        'as_frames_Surface
        '
        Me.as_frames_Surface.BackColor = System.Drawing.SystemColors.ControlDark
        Me.as_frames_Surface.Location = New System.Drawing.Point(6, 45)
        Me.as_frames_Surface.Name = "as_frames_Surface"
        Me.as_frames_Surface.Size = New System.Drawing.Size(256, 593)
        Me.as_frames_Surface.TabIndex = 2
        '
        'as_frames_VScrollBar
        '
        Me.as_frames_VScrollBar.LargeChange = 1
        Me.as_frames_VScrollBar.Location = New System.Drawing.Point(265, 45)
        Me.as_frames_VScrollBar.Maximum = 0
        Me.as_frames_VScrollBar.Name = "as_frames_VScrollBar"
        Me.as_frames_VScrollBar.Size = New System.Drawing.Size(26, 593)
        Me.as_frames_VScrollBar.TabIndex = 3
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.as_slice_preset_Group)
        Me.GroupBox7.Controls.Add(Me.as_slice_value_Group)
        Me.GroupBox7.Controls.Add(Me.as_v_slice_Group)
        Me.GroupBox7.Controls.Add(Me.ToolStrip7)
        Me.GroupBox7.Controls.Add(Me.as_atlas_HScrollBar)
        Me.GroupBox7.Controls.Add(Me.as_atlas_VScrollBar)
        Me.GroupBox7.Controls.Add(Me.as_atlas_Surface)
        Me.GroupBox7.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(422, 644)
        Me.GroupBox7.TabIndex = 8
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Texture Atlas"
        '
        'as_slice_preset_Group
        '
        Me.as_slice_preset_Group.Controls.Add(Me.ComboBox2)
        Me.as_slice_preset_Group.Enabled = False
        Me.as_slice_preset_Group.Location = New System.Drawing.Point(172, 589)
        Me.as_slice_preset_Group.Name = "as_slice_preset_Group"
        Me.as_slice_preset_Group.Size = New System.Drawing.Size(87, 49)
        Me.as_slice_preset_Group.TabIndex = 27
        Me.as_slice_preset_Group.TabStop = False
        Me.as_slice_preset_Group.Text = "Presets"
        '
        'ComboBox2
        '
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Items.AddRange(New Object() {"8x8", "16x16", "24x24", "32x32", "48x48", "64x64", "128x128", "256x256"})
        Me.ComboBox2.Location = New System.Drawing.Point(6, 21)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(75, 23)
        Me.ComboBox2.TabIndex = 1
        '
        'as_slice_value_Group
        '
        Me.as_slice_value_Group.Controls.Add(Me.as_x_slice_value_Numeric)
        Me.as_slice_value_Group.Controls.Add(Me.Label18)
        Me.as_slice_value_Group.Controls.Add(Me.as_y_slice_value_Numeric)
        Me.as_slice_value_Group.Controls.Add(Me.Label19)
        Me.as_slice_value_Group.Enabled = False
        Me.as_slice_value_Group.Location = New System.Drawing.Point(6, 589)
        Me.as_slice_value_Group.Name = "as_slice_value_Group"
        Me.as_slice_value_Group.Size = New System.Drawing.Size(160, 49)
        Me.as_slice_value_Group.TabIndex = 26
        Me.as_slice_value_Group.TabStop = False
        Me.as_slice_value_Group.Text = "Slice Values"
        '
        'as_x_slice_value_Numeric
        '
        Me.as_x_slice_value_Numeric.Location = New System.Drawing.Point(30, 19)
        Me.as_x_slice_value_Numeric.Maximum = New Decimal(New Integer() {256, 0, 0, 0})
        Me.as_x_slice_value_Numeric.Minimum = New Decimal(New Integer() {4, 0, 0, 0})
        Me.as_x_slice_value_Numeric.Name = "as_x_slice_value_Numeric"
        Me.as_x_slice_value_Numeric.Size = New System.Drawing.Size(45, 21)
        Me.as_x_slice_value_Numeric.TabIndex = 24
        Me.as_x_slice_value_Numeric.Value = New Decimal(New Integer() {64, 0, 0, 0})
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(6, 23)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(18, 15)
        Me.Label18.TabIndex = 25
        Me.Label18.Text = "X:"
        '
        'as_y_slice_value_Numeric
        '
        Me.as_y_slice_value_Numeric.Location = New System.Drawing.Point(104, 19)
        Me.as_y_slice_value_Numeric.Maximum = New Decimal(New Integer() {256, 0, 0, 0})
        Me.as_y_slice_value_Numeric.Minimum = New Decimal(New Integer() {4, 0, 0, 0})
        Me.as_y_slice_value_Numeric.Name = "as_y_slice_value_Numeric"
        Me.as_y_slice_value_Numeric.Size = New System.Drawing.Size(45, 21)
        Me.as_y_slice_value_Numeric.TabIndex = 24
        Me.as_y_slice_value_Numeric.Value = New Decimal(New Integer() {64, 0, 0, 0})
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(81, 23)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(17, 15)
        Me.Label19.TabIndex = 25
        Me.Label19.Text = "Y:"
        '
        'as_v_slice_Group
        '
        Me.as_v_slice_Group.Controls.Add(Me.Button21)
        Me.as_v_slice_Group.Controls.Add(Me.Button16)
        Me.as_v_slice_Group.Enabled = False
        Me.as_v_slice_Group.Location = New System.Drawing.Point(265, 589)
        Me.as_v_slice_Group.Name = "as_v_slice_Group"
        Me.as_v_slice_Group.Size = New System.Drawing.Size(151, 49)
        Me.as_v_slice_Group.TabIndex = 22
        Me.as_v_slice_Group.TabStop = False
        Me.as_v_slice_Group.Text = "Slice"
        '
        'Button21
        '
        Me.Button21.Location = New System.Drawing.Point(70, 20)
        Me.Button21.Name = "Button21"
        Me.Button21.Size = New System.Drawing.Size(75, 23)
        Me.Button21.TabIndex = 26
        Me.Button21.Text = "Horizontal"
        Me.Button21.UseVisualStyleBackColor = True
        '
        'ToolStrip7
        '
        Me.ToolStrip7.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip7.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton15, Me.ToolStripButton1, Me.ToolStripSeparator15})
        Me.ToolStrip7.Location = New System.Drawing.Point(3, 17)
        Me.ToolStrip7.Name = "ToolStrip7"
        Me.ToolStrip7.Size = New System.Drawing.Size(416, 25)
        Me.ToolStrip7.TabIndex = 1000
        Me.ToolStrip7.Text = "ToolStrip7"
        '
        'ToolStripButton15
        '
        Me.ToolStripButton15.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton15.Image = CType(resources.GetObject("ToolStripButton15.Image"), System.Drawing.Image)
        Me.ToolStripButton15.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton15.Name = "ToolStripButton15"
        Me.ToolStripButton15.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton15.Text = "ToolStripButton15"
        Me.ToolStripButton15.ToolTipText = "Load Texture Atlas"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(87, 22)
        Me.ToolStripButton1.Text = "Grid 64 x 64"
        Me.ToolStripButton1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolStripButton1.ToolTipText = "Cycle Grid Size"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(6, 25)
        '
        'as_atlas_HScrollBar
        '
        Me.as_atlas_HScrollBar.Enabled = False
        Me.as_atlas_HScrollBar.LargeChange = 1
        Me.as_atlas_HScrollBar.Location = New System.Drawing.Point(6, 560)
        Me.as_atlas_HScrollBar.Maximum = 0
        Me.as_atlas_HScrollBar.Name = "as_atlas_HScrollBar"
        Me.as_atlas_HScrollBar.Size = New System.Drawing.Size(384, 26)
        Me.as_atlas_HScrollBar.TabIndex = 14
        '
        'as_atlas_VScrollBar
        '
        Me.as_atlas_VScrollBar.Enabled = False
        Me.as_atlas_VScrollBar.LargeChange = 1
        Me.as_atlas_VScrollBar.Location = New System.Drawing.Point(393, 45)
        Me.as_atlas_VScrollBar.Maximum = 0
        Me.as_atlas_VScrollBar.Name = "as_atlas_VScrollBar"
        Me.as_atlas_VScrollBar.Size = New System.Drawing.Size(26, 512)
        Me.as_atlas_VScrollBar.TabIndex = 13
        '
        'as_atlas_Surface
        '
        Me.as_atlas_Surface.BackColor = System.Drawing.SystemColors.ControlDark
        Me.as_atlas_Surface.Enabled = False
        Me.as_atlas_Surface.Location = New System.Drawing.Point(6, 45)
        Me.as_atlas_Surface.Name = "as_atlas_Surface"
        Me.as_atlas_Surface.Size = New System.Drawing.Size(384, 512)
        Me.as_atlas_Surface.TabIndex = 12
        '
        'as_animation_list_GroupBox
        '
        Me.as_animation_list_GroupBox.Controls.Add(Me.GroupBox1)
        Me.as_animation_list_GroupBox.Controls.Add(Me.offsetYText)
        Me.as_animation_list_GroupBox.Controls.Add(Me.offsetXText)
        Me.as_animation_list_GroupBox.Controls.Add(Me.offsetYBar)
        Me.as_animation_list_GroupBox.Controls.Add(Me.speedText)
        Me.as_animation_list_GroupBox.Controls.Add(Me.offsetXBar)
        Me.as_animation_list_GroupBox.Controls.Add(Me.speedBar)
        Me.as_animation_list_GroupBox.Controls.Add(Me.Label5)
        Me.as_animation_list_GroupBox.Controls.Add(Me.as_animation_loops_CheckBox)
        Me.as_animation_list_GroupBox.Controls.Add(Me.Label4)
        Me.as_animation_list_GroupBox.Controls.Add(Me.Label1)
        Me.as_animation_list_GroupBox.Controls.Add(Me.ToolStrip8)
        Me.as_animation_list_GroupBox.Controls.Add(Me.as_animations_List)
        Me.as_animation_list_GroupBox.Controls.Add(Me.as_animation_name_TextBox)
        Me.as_animation_list_GroupBox.Enabled = False
        Me.as_animation_list_GroupBox.Location = New System.Drawing.Point(742, 12)
        Me.as_animation_list_GroupBox.Name = "as_animation_list_GroupBox"
        Me.as_animation_list_GroupBox.Size = New System.Drawing.Size(280, 644)
        Me.as_animation_list_GroupBox.TabIndex = 7
        Me.as_animation_list_GroupBox.TabStop = False
        Me.as_animation_list_GroupBox.Text = "Animations"
        '
        'offsetYText
        '
        Me.offsetYText.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.offsetYText.Location = New System.Drawing.Point(230, 286)
        Me.offsetYText.Name = "offsetYText"
        Me.offsetYText.Size = New System.Drawing.Size(32, 23)
        Me.offsetYText.TabIndex = 99
        Me.offsetYText.Text = "0"
        Me.offsetYText.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'offsetXText
        '
        Me.offsetXText.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.offsetXText.Location = New System.Drawing.Point(230, 258)
        Me.offsetXText.Name = "offsetXText"
        Me.offsetXText.Size = New System.Drawing.Size(32, 23)
        Me.offsetXText.TabIndex = 99
        Me.offsetXText.Text = "0"
        Me.offsetXText.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'offsetYBar
        '
        Me.offsetYBar.AutoSize = False
        Me.offsetYBar.LargeChange = 1
        Me.offsetYBar.Location = New System.Drawing.Point(55, 286)
        Me.offsetYBar.Maximum = 32
        Me.offsetYBar.Minimum = -32
        Me.offsetYBar.Name = "offsetYBar"
        Me.offsetYBar.Size = New System.Drawing.Size(169, 21)
        Me.offsetYBar.TabIndex = 103
        Me.offsetYBar.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'speedText
        '
        Me.speedText.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.speedText.Location = New System.Drawing.Point(230, 230)
        Me.speedText.Name = "speedText"
        Me.speedText.Size = New System.Drawing.Size(32, 23)
        Me.speedText.TabIndex = 99
        Me.speedText.Text = "0"
        Me.speedText.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'offsetXBar
        '
        Me.offsetXBar.AutoSize = False
        Me.offsetXBar.LargeChange = 1
        Me.offsetXBar.Location = New System.Drawing.Point(55, 258)
        Me.offsetXBar.Maximum = 32
        Me.offsetXBar.Minimum = -32
        Me.offsetXBar.Name = "offsetXBar"
        Me.offsetXBar.Size = New System.Drawing.Size(169, 21)
        Me.offsetXBar.TabIndex = 103
        Me.offsetXBar.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'speedBar
        '
        Me.speedBar.AutoSize = False
        Me.speedBar.LargeChange = 1
        Me.speedBar.Location = New System.Drawing.Point(55, 230)
        Me.speedBar.Maximum = 32
        Me.speedBar.Minimum = 1
        Me.speedBar.Name = "speedBar"
        Me.speedBar.Size = New System.Drawing.Size(169, 21)
        Me.speedBar.TabIndex = 103
        Me.speedBar.TickStyle = System.Windows.Forms.TickStyle.None
        Me.speedBar.Value = 1
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 290)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(48, 15)
        Me.Label5.TabIndex = 25
        Me.Label5.Text = "OffsetY:"
        '
        'as_animation_loops_CheckBox
        '
        Me.as_animation_loops_CheckBox.AutoSize = True
        Me.as_animation_loops_CheckBox.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.as_animation_loops_CheckBox.Location = New System.Drawing.Point(9, 311)
        Me.as_animation_loops_CheckBox.Name = "as_animation_loops_CheckBox"
        Me.as_animation_loops_CheckBox.Size = New System.Drawing.Size(63, 19)
        Me.as_animation_loops_CheckBox.TabIndex = 99
        Me.as_animation_loops_CheckBox.Text = "Loops:"
        Me.as_animation_loops_CheckBox.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 262)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(49, 15)
        Me.Label4.TabIndex = 25
        Me.Label4.Text = "OffsetX:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 234)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(46, 15)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "Speed:"
        '
        'ToolStrip8
        '
        Me.ToolStrip8.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip8.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton16, Me.ToolStripSeparator2, Me.ToolStripButton17, Me.ToolStripSeparator17, Me.ToolStripButton18, Me.ToolStripSeparator18, Me.as_selected_animation_Label, Me.ToolStripSeparator19})
        Me.ToolStrip8.Location = New System.Drawing.Point(3, 17)
        Me.ToolStrip8.Name = "ToolStrip8"
        Me.ToolStrip8.Size = New System.Drawing.Size(274, 25)
        Me.ToolStrip8.TabIndex = 98
        Me.ToolStrip8.Text = "ToolStrip8"
        '
        'ToolStripButton16
        '
        Me.ToolStripButton16.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton16.Image = CType(resources.GetObject("ToolStripButton16.Image"), System.Drawing.Image)
        Me.ToolStripButton16.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton16.Name = "ToolStripButton16"
        Me.ToolStripButton16.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton16.Text = "ToolStripButton16"
        Me.ToolStripButton16.ToolTipText = "Load Animations"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton17
        '
        Me.ToolStripButton17.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton17.Image = CType(resources.GetObject("ToolStripButton17.Image"), System.Drawing.Image)
        Me.ToolStripButton17.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton17.Name = "ToolStripButton17"
        Me.ToolStripButton17.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton17.Text = "ToolStripButton17"
        Me.ToolStripButton17.ToolTipText = "Save Animations"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton18
        '
        Me.ToolStripButton18.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton18.Image = CType(resources.GetObject("ToolStripButton18.Image"), System.Drawing.Image)
        Me.ToolStripButton18.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton18.Name = "ToolStripButton18"
        Me.ToolStripButton18.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton18.Text = "ToolStripButton18"
        Me.ToolStripButton18.ToolTipText = "Export Animations"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(6, 25)
        '
        'as_selected_animation_Label
        '
        Me.as_selected_animation_Label.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.as_selected_animation_Label.Name = "as_selected_animation_Label"
        Me.as_selected_animation_Label.Size = New System.Drawing.Size(36, 22)
        Me.as_selected_animation_Label.Text = "0/128"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(6, 25)
        '
        'as_animations_List
        '
        Me.as_animations_List.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.as_animations_List.FormattingEnabled = True
        Me.as_animations_List.ItemHeight = 15
        Me.as_animations_List.Location = New System.Drawing.Point(6, 45)
        Me.as_animations_List.Name = "as_animations_List"
        Me.as_animations_List.ScrollAlwaysVisible = True
        Me.as_animations_List.Size = New System.Drawing.Size(256, 154)
        Me.as_animations_List.TabIndex = 7
        '
        'as_animation_name_TextBox
        '
        Me.as_animation_name_TextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.as_animation_name_TextBox.Location = New System.Drawing.Point(6, 205)
        Me.as_animation_name_TextBox.Name = "as_animation_name_TextBox"
        Me.as_animation_name_TextBox.Size = New System.Drawing.Size(256, 21)
        Me.as_animation_name_TextBox.TabIndex = 6
        '
        'as_Timer
        '
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1335, 668)
        Me.Controls.Add(Me.as_frame_list_GroupBox)
        Me.Controls.Add(Me.as_animation_list_GroupBox)
        Me.Controls.Add(Me.as_regions_GroupBox)
        Me.Controls.Add(Me.GroupBox7)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(1351, 707)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(1351, 707)
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "EvraVan V1.0.0"
        Me.as_regions_GroupBox.ResumeLayout(False)
        Me.as_regions_GroupBox.PerformLayout()
        Me.ToolStrip6.ResumeLayout(False)
        Me.ToolStrip6.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.as_frame_list_GroupBox.ResumeLayout(False)
        Me.as_frame_list_GroupBox.PerformLayout()
        Me.ToolStrip4.ResumeLayout(False)
        Me.ToolStrip4.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.as_slice_preset_Group.ResumeLayout(False)
        Me.as_slice_value_Group.ResumeLayout(False)
        Me.as_slice_value_Group.PerformLayout()
        CType(Me.as_x_slice_value_Numeric, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.as_y_slice_value_Numeric, System.ComponentModel.ISupportInitialize).EndInit()
        Me.as_v_slice_Group.ResumeLayout(False)
        Me.ToolStrip7.ResumeLayout(False)
        Me.ToolStrip7.PerformLayout()
        Me.as_animation_list_GroupBox.ResumeLayout(False)
        Me.as_animation_list_GroupBox.PerformLayout()
        CType(Me.offsetYBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.offsetXBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.speedBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip8.ResumeLayout(False)
        Me.ToolStrip8.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents as_playback_Surface As EvraVan.CustomPanel
    Friend WithEvents as_animation_list_GroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents as_animation_name_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents as_animations_List As System.Windows.Forms.ListBox
    Friend WithEvents as_frame_list_GroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents as_frames_Surface As EvraVan.CustomPanel
    Friend WithEvents as_frames_VScrollBar As System.Windows.Forms.VScrollBar
    Friend WithEvents as_regions_GroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents as_regions_Surface As EvraVan.CustomPanel
    Friend WithEvents as_regions_VScrollBar As System.Windows.Forms.VScrollBar
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents as_atlas_HScrollBar As System.Windows.Forms.HScrollBar
    Friend WithEvents as_atlas_VScrollBar As System.Windows.Forms.VScrollBar
    Friend WithEvents as_atlas_Surface As EvraVan.CustomPanel
    Friend WithEvents ListBox3 As System.Windows.Forms.ListBox
    Friend WithEvents ToolStrip6 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStrip7 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton15 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStrip8 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton16 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton17 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton18 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents as_Timer As System.Windows.Forms.Timer
    Friend WithEvents as_region_info_Label As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents as_y_slice_value_Numeric As System.Windows.Forms.NumericUpDown
    Friend WithEvents as_x_slice_value_Numeric As System.Windows.Forms.NumericUpDown
    Friend WithEvents as_v_slice_Group As System.Windows.Forms.GroupBox
    Friend WithEvents Button16 As System.Windows.Forms.Button
    Friend WithEvents as_slice_value_Group As System.Windows.Forms.GroupBox
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents as_slice_preset_Group As System.Windows.Forms.GroupBox
    Friend WithEvents as_selected_animation_Label As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator19 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStrip4 As System.Windows.Forms.ToolStrip
    Friend WithEvents as_selected_frame_Label As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator21 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents as_playback_Label As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents speedBar As System.Windows.Forms.TrackBar
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents speedText As System.Windows.Forms.Label
    Friend WithEvents gotoFirstFrameButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents gotoPrevFrameButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents playPauseButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents gotoNextFrameButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents gotoLastFrameButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents offsetYText As System.Windows.Forms.Label
    Friend WithEvents offsetXText As System.Windows.Forms.Label
    Friend WithEvents offsetYBar As System.Windows.Forms.TrackBar
    Friend WithEvents offsetXBar As System.Windows.Forms.TrackBar
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents as_animation_loops_CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Button21 As System.Windows.Forms.Button
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator

End Class
