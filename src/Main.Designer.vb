<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Main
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main))
        Me.SS = New System.Windows.Forms.StatusStrip()
        Me.TSLOwner = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TSLPB = New System.Windows.Forms.ToolStripProgressBar()
        Me.DisplayPanel = New System.Windows.Forms.Panel()
        Me.LblColorTemp = New System.Windows.Forms.Label()
        Me.LblISO = New System.Windows.Forms.Label()
        Me.LblAperture = New System.Windows.Forms.Label()
        Me.LblShutterSpeed = New System.Windows.Forms.Label()
        Me.PBSaveTo = New System.Windows.Forms.PictureBox()
        Me.PBPictureQuality = New System.Windows.Forms.PictureBox()
        Me.PBMetering = New System.Windows.Forms.PictureBox()
        Me.PBWhiteBalance = New System.Windows.Forms.PictureBox()
        Me.PBModeDial = New System.Windows.Forms.PictureBox()
        Me.LblAvailableShot = New System.Windows.Forms.Label()
        Me.PBBattery = New System.Windows.Forms.PictureBox()
        Me.PBDriveMode = New System.Windows.Forms.PictureBox()
        Me.ILModeDial = New System.Windows.Forms.ImageList(Me.components)
        Me.ILWhiteBalance = New System.Windows.Forms.ImageList(Me.components)
        Me.ILMetering = New System.Windows.Forms.ImageList(Me.components)
        Me.ILPictureQuality = New System.Windows.Forms.ImageList(Me.components)
        Me.ILSaveTo = New System.Windows.Forms.ImageList(Me.components)
        Me.ILDriveMode = New System.Windows.Forms.ImageList(Me.components)
        Me.ILBattery = New System.Windows.Forms.ImageList(Me.components)
        Me.BtnFirst = New System.Windows.Forms.Button()
        Me.ILBtnBegin = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PBLabel = New System.Windows.Forms.Label()
        Me.PBWarning = New System.Windows.Forms.PictureBox()
        Me.BtnShoot = New System.Windows.Forms.Button()
        Me.ILBtnShoot = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.BtnRight = New System.Windows.Forms.Button()
        Me.ILBtnRight = New System.Windows.Forms.ImageList(Me.components)
        Me.BtnLeft = New System.Windows.Forms.Button()
        Me.ILBtnLeft = New System.Windows.Forms.ImageList(Me.components)
        Me.BtnLast = New System.Windows.Forms.Button()
        Me.ILBtnEnd = New System.Windows.Forms.ImageList(Me.components)
        Me.MS1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DestinationFolderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MIAllowBulbSelection = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TmrNotification = New System.Windows.Forms.Timer(Me.components)
        Me.TmrBusy = New System.Windows.Forms.Timer(Me.components)
        Me.SS.SuspendLayout()
        Me.DisplayPanel.SuspendLayout()
        CType(Me.PBSaveTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBPictureQuality, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBMetering, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBWhiteBalance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBModeDial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBBattery, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBDriveMode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.PBWarning, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.MS1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SS
        '
        Me.SS.AllowMerge = False
        Me.SS.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSLOwner, Me.TSLPB})
        Me.SS.Location = New System.Drawing.Point(0, 336)
        Me.SS.Name = "SS"
        Me.SS.ShowItemToolTips = True
        Me.SS.Size = New System.Drawing.Size(270, 22)
        Me.SS.SizingGrip = False
        Me.SS.TabIndex = 1
        Me.SS.Text = "StatusStrip1"
        '
        'TSLOwner
        '
        Me.TSLOwner.AutoSize = False
        Me.TSLOwner.Name = "TSLOwner"
        Me.TSLOwner.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.TSLOwner.Size = New System.Drawing.Size(110, 17)
        Me.TSLOwner.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TSLOwner.ToolTipText = "Camera Owner's name"
        '
        'TSLPB
        '
        Me.TSLPB.Name = "TSLPB"
        Me.TSLPB.Size = New System.Drawing.Size(155, 16)
        '
        'DisplayPanel
        '
        Me.DisplayPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(194, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.DisplayPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DisplayPanel.Controls.Add(Me.LblColorTemp)
        Me.DisplayPanel.Controls.Add(Me.LblISO)
        Me.DisplayPanel.Controls.Add(Me.LblAperture)
        Me.DisplayPanel.Controls.Add(Me.LblShutterSpeed)
        Me.DisplayPanel.Controls.Add(Me.PBSaveTo)
        Me.DisplayPanel.Controls.Add(Me.PBPictureQuality)
        Me.DisplayPanel.Controls.Add(Me.PBMetering)
        Me.DisplayPanel.Controls.Add(Me.PBWhiteBalance)
        Me.DisplayPanel.Controls.Add(Me.PBModeDial)
        Me.DisplayPanel.Location = New System.Drawing.Point(6, 9)
        Me.DisplayPanel.Name = "DisplayPanel"
        Me.DisplayPanel.Size = New System.Drawing.Size(257, 156)
        Me.DisplayPanel.TabIndex = 2
        '
        'LblColorTemp
        '
        Me.LblColorTemp.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblColorTemp.Location = New System.Drawing.Point(85, 51)
        Me.LblColorTemp.Name = "LblColorTemp"
        Me.LblColorTemp.Size = New System.Drawing.Size(77, 29)
        Me.LblColorTemp.TabIndex = 8
        Me.LblColorTemp.Tag = "13"
        Me.LblColorTemp.Text = "10000"
        Me.LblColorTemp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LblColorTemp.Visible = False
        '
        'LblISO
        '
        Me.LblISO.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblISO.Location = New System.Drawing.Point(177, 51)
        Me.LblISO.Name = "LblISO"
        Me.LblISO.Size = New System.Drawing.Size(66, 29)
        Me.LblISO.TabIndex = 7
        Me.LblISO.Tag = "3"
        Me.LblISO.Text = "1600"
        Me.LblISO.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LblISO.Visible = False
        '
        'LblAperture
        '
        Me.LblAperture.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblAperture.Location = New System.Drawing.Point(177, 12)
        Me.LblAperture.Name = "LblAperture"
        Me.LblAperture.Size = New System.Drawing.Size(67, 29)
        Me.LblAperture.TabIndex = 6
        Me.LblAperture.Tag = "2"
        Me.LblAperture.Text = "F/5.6"
        Me.LblAperture.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LblAperture.Visible = False
        '
        'LblShutterSpeed
        '
        Me.LblShutterSpeed.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblShutterSpeed.Location = New System.Drawing.Point(85, 12)
        Me.LblShutterSpeed.Margin = New System.Windows.Forms.Padding(0)
        Me.LblShutterSpeed.Name = "LblShutterSpeed"
        Me.LblShutterSpeed.Size = New System.Drawing.Size(77, 29)
        Me.LblShutterSpeed.TabIndex = 5
        Me.LblShutterSpeed.Tag = "1"
        Me.LblShutterSpeed.Text = "16000"
        Me.LblShutterSpeed.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LblShutterSpeed.Visible = False
        '
        'PBSaveTo
        '
        Me.PBSaveTo.Location = New System.Drawing.Point(187, 90)
        Me.PBSaveTo.Name = "PBSaveTo"
        Me.PBSaveTo.Size = New System.Drawing.Size(47, 29)
        Me.PBSaveTo.TabIndex = 4
        Me.PBSaveTo.TabStop = False
        '
        'PBPictureQuality
        '
        Me.PBPictureQuality.Location = New System.Drawing.Point(72, 90)
        Me.PBPictureQuality.Name = "PBPictureQuality"
        Me.PBPictureQuality.Size = New System.Drawing.Size(103, 29)
        Me.PBPictureQuality.TabIndex = 3
        Me.PBPictureQuality.TabStop = False
        Me.PBPictureQuality.Tag = "8"
        '
        'PBMetering
        '
        Me.PBMetering.Location = New System.Drawing.Point(15, 90)
        Me.PBMetering.Name = "PBMetering"
        Me.PBMetering.Size = New System.Drawing.Size(47, 29)
        Me.PBMetering.TabIndex = 2
        Me.PBMetering.TabStop = False
        Me.PBMetering.Tag = "5"
        '
        'PBWhiteBalance
        '
        Me.PBWhiteBalance.Location = New System.Drawing.Point(8, 51)
        Me.PBWhiteBalance.Name = "PBWhiteBalance"
        Me.PBWhiteBalance.Size = New System.Drawing.Size(61, 29)
        Me.PBWhiteBalance.TabIndex = 1
        Me.PBWhiteBalance.TabStop = False
        Me.PBWhiteBalance.Tag = "7"
        '
        'PBModeDial
        '
        Me.PBModeDial.Location = New System.Drawing.Point(10, 16)
        Me.PBModeDial.Name = "PBModeDial"
        Me.PBModeDial.Size = New System.Drawing.Size(56, 22)
        Me.PBModeDial.TabIndex = 0
        Me.PBModeDial.TabStop = False
        Me.PBModeDial.Tag = "0"
        '
        'LblAvailableShot
        '
        Me.LblAvailableShot.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblAvailableShot.Location = New System.Drawing.Point(107, 5)
        Me.LblAvailableShot.Name = "LblAvailableShot"
        Me.LblAvailableShot.Size = New System.Drawing.Size(61, 29)
        Me.LblAvailableShot.TabIndex = 10
        Me.LblAvailableShot.Text = "999"
        Me.LblAvailableShot.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LblAvailableShot.Visible = False
        '
        'PBBattery
        '
        Me.PBBattery.Location = New System.Drawing.Point(8, 9)
        Me.PBBattery.Name = "PBBattery"
        Me.PBBattery.Size = New System.Drawing.Size(34, 20)
        Me.PBBattery.TabIndex = 9
        Me.PBBattery.TabStop = False
        '
        'PBDriveMode
        '
        Me.PBDriveMode.Location = New System.Drawing.Point(70, 7)
        Me.PBDriveMode.Name = "PBDriveMode"
        Me.PBDriveMode.Size = New System.Drawing.Size(31, 24)
        Me.PBDriveMode.TabIndex = 8
        Me.PBDriveMode.TabStop = False
        Me.PBDriveMode.Tag = "11"
        '
        'ILModeDial
        '
        Me.ILModeDial.ImageStream = CType(resources.GetObject("ILModeDial.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ILModeDial.TransparentColor = System.Drawing.Color.Transparent
        Me.ILModeDial.Images.SetKeyName(0, "Auto.bmp")
        Me.ILModeDial.Images.SetKeyName(1, "P.bmp")
        Me.ILModeDial.Images.SetKeyName(2, "Tv.bmp")
        Me.ILModeDial.Images.SetKeyName(3, "Av.bmp")
        Me.ILModeDial.Images.SetKeyName(4, "M.bmp")
        Me.ILModeDial.Images.SetKeyName(5, "A-DEP.bmp")
        Me.ILModeDial.Images.SetKeyName(6, "Portrait.bmp")
        Me.ILModeDial.Images.SetKeyName(7, "Landscape.bmp")
        Me.ILModeDial.Images.SetKeyName(8, "Closeup.bmp")
        Me.ILModeDial.Images.SetKeyName(9, "Sports.bmp")
        Me.ILModeDial.Images.SetKeyName(10, "NightPortrait.bmp")
        Me.ILModeDial.Images.SetKeyName(11, "NoFlash.bmp")
        Me.ILModeDial.Images.SetKeyName(12, "Bulb.bmp")
        '
        'ILWhiteBalance
        '
        Me.ILWhiteBalance.ImageStream = CType(resources.GetObject("ILWhiteBalance.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ILWhiteBalance.TransparentColor = System.Drawing.Color.Transparent
        Me.ILWhiteBalance.Images.SetKeyName(0, "Automatic Black.bmp")
        Me.ILWhiteBalance.Images.SetKeyName(1, "DayLight Black.bmp")
        Me.ILWhiteBalance.Images.SetKeyName(2, "Cloudy Black.bmp")
        Me.ILWhiteBalance.Images.SetKeyName(3, "Tungsten Black.bmp")
        Me.ILWhiteBalance.Images.SetKeyName(4, "Fluorescent Black.bmp")
        Me.ILWhiteBalance.Images.SetKeyName(5, "Flash Black.bmp")
        Me.ILWhiteBalance.Images.SetKeyName(6, "Custom Black.bmp")
        Me.ILWhiteBalance.Images.SetKeyName(7, "Shade Black.bmp")
        Me.ILWhiteBalance.Images.SetKeyName(8, "K Black.bmp")
        Me.ILWhiteBalance.Images.SetKeyName(9, "Automatic Gray.bmp")
        Me.ILWhiteBalance.Images.SetKeyName(10, "DayLight Gray.bmp")
        Me.ILWhiteBalance.Images.SetKeyName(11, "Cloudy Gray.bmp")
        Me.ILWhiteBalance.Images.SetKeyName(12, "Tungsten Gray.bmp")
        Me.ILWhiteBalance.Images.SetKeyName(13, "Fluorescent Gray.bmp")
        Me.ILWhiteBalance.Images.SetKeyName(14, "Flash Gray.bmp")
        Me.ILWhiteBalance.Images.SetKeyName(15, "Custom Gray.bmp")
        Me.ILWhiteBalance.Images.SetKeyName(16, "Shade Gray.bmp")
        Me.ILWhiteBalance.Images.SetKeyName(17, "K Gray.bmp")
        '
        'ILMetering
        '
        Me.ILMetering.ImageStream = CType(resources.GetObject("ILMetering.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ILMetering.TransparentColor = System.Drawing.Color.Transparent
        Me.ILMetering.Images.SetKeyName(0, "Evaluative Black.bmp")
        Me.ILMetering.Images.SetKeyName(1, "Partial Black.bmp")
        Me.ILMetering.Images.SetKeyName(2, "CenterWeighted Black.bmp")
        Me.ILMetering.Images.SetKeyName(3, "Spot Black.bmp")
        Me.ILMetering.Images.SetKeyName(4, "Evaluative Gray.bmp")
        Me.ILMetering.Images.SetKeyName(5, "Partial Gray.bmp")
        Me.ILMetering.Images.SetKeyName(6, "CenterWeighted Gray.bmp")
        Me.ILMetering.Images.SetKeyName(7, "Spot Gray.bmp")
        '
        'ILPictureQuality
        '
        Me.ILPictureQuality.ImageStream = CType(resources.GetObject("ILPictureQuality.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ILPictureQuality.TransparentColor = System.Drawing.Color.Transparent
        Me.ILPictureQuality.Images.SetKeyName(0, "L Fine Black.bmp")
        Me.ILPictureQuality.Images.SetKeyName(1, "L Normal Black.bmp")
        Me.ILPictureQuality.Images.SetKeyName(2, "M Fine Black.bmp")
        Me.ILPictureQuality.Images.SetKeyName(3, "M Normal Black.bmp")
        Me.ILPictureQuality.Images.SetKeyName(4, "S Fine Black.bmp")
        Me.ILPictureQuality.Images.SetKeyName(5, "S Normal Black.bmp")
        Me.ILPictureQuality.Images.SetKeyName(6, "RAW+Lf Black.bmp")
        Me.ILPictureQuality.Images.SetKeyName(7, "RAW+Ln Black.bmp")
        Me.ILPictureQuality.Images.SetKeyName(8, "RAW+Mf Black.bmp")
        Me.ILPictureQuality.Images.SetKeyName(9, "RAW+Mn Black.bmp")
        Me.ILPictureQuality.Images.SetKeyName(10, "RAW+Sf Black.bmp")
        Me.ILPictureQuality.Images.SetKeyName(11, "RAW+Sn Black.bmp")
        Me.ILPictureQuality.Images.SetKeyName(12, "RAW Black.bmp")
        '
        'ILSaveTo
        '
        Me.ILSaveTo.ImageStream = CType(resources.GetObject("ILSaveTo.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ILSaveTo.TransparentColor = System.Drawing.Color.Transparent
        Me.ILSaveTo.Images.SetKeyName(0, "PC Only Black.bmp")
        Me.ILSaveTo.Images.SetKeyName(1, "PC+CF Black.bmp")
        Me.ILSaveTo.Images.SetKeyName(2, "PC+CF Error Black.bmp")
        '
        'ILDriveMode
        '
        Me.ILDriveMode.ImageStream = CType(resources.GetObject("ILDriveMode.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ILDriveMode.TransparentColor = System.Drawing.Color.Transparent
        Me.ILDriveMode.Images.SetKeyName(0, "Single.bmp")
        Me.ILDriveMode.Images.SetKeyName(1, "Continuous.bmp")
        Me.ILDriveMode.Images.SetKeyName(2, "SelfTimer.bmp")
        '
        'ILBattery
        '
        Me.ILBattery.ImageStream = CType(resources.GetObject("ILBattery.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ILBattery.TransparentColor = System.Drawing.Color.Transparent
        Me.ILBattery.Images.SetKeyName(0, "Full dark.bmp")
        Me.ILBattery.Images.SetKeyName(1, "Weak dark.bmp")
        '
        'BtnFirst
        '
        Me.BtnFirst.Enabled = False
        Me.BtnFirst.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.BtnFirst.FlatAppearance.BorderSize = 0
        Me.BtnFirst.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.BtnFirst.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.BtnFirst.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnFirst.ImageIndex = 0
        Me.BtnFirst.ImageList = Me.ILBtnBegin
        Me.BtnFirst.Location = New System.Drawing.Point(59, 171)
        Me.BtnFirst.Name = "BtnFirst"
        Me.BtnFirst.Size = New System.Drawing.Size(39, 39)
        Me.BtnFirst.TabIndex = 3
        Me.BtnFirst.Tag = "29"
        Me.BtnFirst.UseVisualStyleBackColor = False
        '
        'ILBtnBegin
        '
        Me.ILBtnBegin.ImageStream = CType(resources.GetObject("ILBtnBegin.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ILBtnBegin.TransparentColor = System.Drawing.Color.Transparent
        Me.ILBtnBegin.Images.SetKeyName(0, "Begin Normal.bmp")
        Me.ILBtnBegin.Images.SetKeyName(1, "Begin Clicked.bmp")
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.PBLabel)
        Me.Panel1.Controls.Add(Me.DisplayPanel)
        Me.Panel1.Controls.Add(Me.PBWarning)
        Me.Panel1.Controls.Add(Me.BtnShoot)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.BtnRight)
        Me.Panel1.Controls.Add(Me.BtnLeft)
        Me.Panel1.Controls.Add(Me.BtnLast)
        Me.Panel1.Controls.Add(Me.BtnFirst)
        Me.Panel1.Location = New System.Drawing.Point(0, 27)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(270, 310)
        Me.Panel1.TabIndex = 4
        '
        'PBLabel
        '
        Me.PBLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.PBLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PBLabel.Location = New System.Drawing.Point(40, 265)
        Me.PBLabel.Name = "PBLabel"
        Me.PBLabel.Size = New System.Drawing.Size(223, 42)
        Me.PBLabel.TabIndex = 7
        Me.PBLabel.Text = "Label1"
        Me.PBLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.PBLabel.Visible = False
        '
        'PBWarning
        '
        Me.PBWarning.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.PBWarning.Image = CType(resources.GetObject("PBWarning.Image"), System.Drawing.Image)
        Me.PBWarning.Location = New System.Drawing.Point(6, 265)
        Me.PBWarning.Name = "PBWarning"
        Me.PBWarning.Size = New System.Drawing.Size(34, 42)
        Me.PBWarning.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PBWarning.TabIndex = 6
        Me.PBWarning.TabStop = False
        Me.PBWarning.Visible = False
        '
        'BtnShoot
        '
        Me.BtnShoot.Enabled = False
        Me.BtnShoot.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.BtnShoot.FlatAppearance.BorderSize = 0
        Me.BtnShoot.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.BtnShoot.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.BtnShoot.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnShoot.ImageIndex = 0
        Me.BtnShoot.ImageList = Me.ILBtnShoot
        Me.BtnShoot.Location = New System.Drawing.Point(197, 206)
        Me.BtnShoot.Name = "BtnShoot"
        Me.BtnShoot.Size = New System.Drawing.Size(66, 66)
        Me.BtnShoot.TabIndex = 8
        Me.BtnShoot.Tag = "52"
        Me.BtnShoot.UseVisualStyleBackColor = False
        '
        'ILBtnShoot
        '
        Me.ILBtnShoot.ImageStream = CType(resources.GetObject("ILBtnShoot.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ILBtnShoot.TransparentColor = System.Drawing.Color.Transparent
        Me.ILBtnShoot.Images.SetKeyName(0, "Shoot Normal.bmp")
        Me.ILBtnShoot.Images.SetKeyName(1, "Shoot Clicked.bmp")
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(194, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Controls.Add(Me.PBDriveMode)
        Me.Panel2.Controls.Add(Me.LblAvailableShot)
        Me.Panel2.Controls.Add(Me.PBBattery)
        Me.Panel2.Location = New System.Drawing.Point(6, 218)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(177, 43)
        Me.Panel2.TabIndex = 7
        '
        'BtnRight
        '
        Me.BtnRight.Enabled = False
        Me.BtnRight.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.BtnRight.FlatAppearance.BorderSize = 0
        Me.BtnRight.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.BtnRight.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.BtnRight.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnRight.ImageIndex = 0
        Me.BtnRight.ImageList = Me.ILBtnRight
        Me.BtnRight.Location = New System.Drawing.Point(133, 169)
        Me.BtnRight.Name = "BtnRight"
        Me.BtnRight.Size = New System.Drawing.Size(43, 43)
        Me.BtnRight.TabIndex = 6
        Me.BtnRight.Tag = "33"
        Me.BtnRight.UseVisualStyleBackColor = False
        '
        'ILBtnRight
        '
        Me.ILBtnRight.ImageStream = CType(resources.GetObject("ILBtnRight.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ILBtnRight.TransparentColor = System.Drawing.Color.Transparent
        Me.ILBtnRight.Images.SetKeyName(0, "Right Normal.bmp")
        Me.ILBtnRight.Images.SetKeyName(1, "Right Clicked.bmp")
        '
        'BtnLeft
        '
        Me.BtnLeft.Enabled = False
        Me.BtnLeft.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.BtnLeft.FlatAppearance.BorderSize = 0
        Me.BtnLeft.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.BtnLeft.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.BtnLeft.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnLeft.ImageIndex = 0
        Me.BtnLeft.ImageList = Me.ILBtnLeft
        Me.BtnLeft.Location = New System.Drawing.Point(94, 169)
        Me.BtnLeft.Name = "BtnLeft"
        Me.BtnLeft.Size = New System.Drawing.Size(43, 43)
        Me.BtnLeft.TabIndex = 5
        Me.BtnLeft.Tag = "33"
        Me.BtnLeft.UseVisualStyleBackColor = False
        '
        'ILBtnLeft
        '
        Me.ILBtnLeft.ImageStream = CType(resources.GetObject("ILBtnLeft.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ILBtnLeft.TransparentColor = System.Drawing.Color.Transparent
        Me.ILBtnLeft.Images.SetKeyName(0, "Left Normal.bmp")
        Me.ILBtnLeft.Images.SetKeyName(1, "Left Clicked.bmp")
        '
        'BtnLast
        '
        Me.BtnLast.Enabled = False
        Me.BtnLast.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.BtnLast.FlatAppearance.BorderSize = 0
        Me.BtnLast.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.BtnLast.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.BtnLast.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnLast.ImageIndex = 0
        Me.BtnLast.ImageList = Me.ILBtnEnd
        Me.BtnLast.Location = New System.Drawing.Point(172, 171)
        Me.BtnLast.Name = "BtnLast"
        Me.BtnLast.Size = New System.Drawing.Size(39, 39)
        Me.BtnLast.TabIndex = 4
        Me.BtnLast.Tag = "29"
        Me.BtnLast.UseVisualStyleBackColor = False
        '
        'ILBtnEnd
        '
        Me.ILBtnEnd.ImageStream = CType(resources.GetObject("ILBtnEnd.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ILBtnEnd.TransparentColor = System.Drawing.Color.Transparent
        Me.ILBtnEnd.Images.SetKeyName(0, "End Normal.bmp")
        Me.ILBtnEnd.Images.SetKeyName(1, "End Clicked.bmp")
        '
        'MS1
        '
        Me.MS1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.OptionsToolStripMenuItem, Me.AboutToolStripMenuItem})
        Me.MS1.Location = New System.Drawing.Point(0, 0)
        Me.MS1.Name = "MS1"
        Me.MS1.Size = New System.Drawing.Size(270, 24)
        Me.MS1.TabIndex = 5
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DestinationFolderToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'DestinationFolderToolStripMenuItem
        '
        Me.DestinationFolderToolStripMenuItem.Name = "DestinationFolderToolStripMenuItem"
        Me.DestinationFolderToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.DestinationFolderToolStripMenuItem.Text = "Destination folder..."
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MIAllowBulbSelection})
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(61, 20)
        Me.OptionsToolStripMenuItem.Text = "Options"
        '
        'MIAllowBulbSelection
        '
        Me.MIAllowBulbSelection.CheckOnClick = True
        Me.MIAllowBulbSelection.Name = "MIAllowBulbSelection"
        Me.MIAllowBulbSelection.Size = New System.Drawing.Size(186, 22)
        Me.MIAllowBulbSelection.Text = "Allow BULB Selection"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(61, 20)
        Me.AboutToolStripMenuItem.Text = "About..."
        '
        'TmrNotification
        '
        Me.TmrNotification.Interval = 5000
        '
        'TmrBusy
        '
        Me.TmrBusy.Interval = 500
        '
        'Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(270, 358)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.SS)
        Me.Controls.Add(Me.MS1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Main"
        Me.Text = "ABUtilties"
        Me.SS.ResumeLayout(False)
        Me.SS.PerformLayout()
        Me.DisplayPanel.ResumeLayout(False)
        CType(Me.PBSaveTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBPictureQuality, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBMetering, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBWhiteBalance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBModeDial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBBattery, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBDriveMode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.PBWarning, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.MS1.ResumeLayout(False)
        Me.MS1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SS As System.Windows.Forms.StatusStrip
    Friend WithEvents DisplayPanel As System.Windows.Forms.Panel
    Friend WithEvents ILModeDial As System.Windows.Forms.ImageList
    Friend WithEvents PBModeDial As System.Windows.Forms.PictureBox
    Friend WithEvents ILWhiteBalance As System.Windows.Forms.ImageList
    Friend WithEvents PBWhiteBalance As System.Windows.Forms.PictureBox
    Friend WithEvents PBMetering As System.Windows.Forms.PictureBox
    Friend WithEvents ILMetering As System.Windows.Forms.ImageList
    Friend WithEvents ILPictureQuality As System.Windows.Forms.ImageList
    Friend WithEvents PBPictureQuality As System.Windows.Forms.PictureBox
    Friend WithEvents PBSaveTo As System.Windows.Forms.PictureBox
    Friend WithEvents ILSaveTo As System.Windows.Forms.ImageList
    Friend WithEvents LblShutterSpeed As System.Windows.Forms.Label
    Friend WithEvents LblAperture As System.Windows.Forms.Label
    Friend WithEvents LblISO As System.Windows.Forms.Label
    Friend WithEvents ILDriveMode As System.Windows.Forms.ImageList
    Friend WithEvents PBDriveMode As System.Windows.Forms.PictureBox
    Friend WithEvents PBBattery As System.Windows.Forms.PictureBox
    Friend WithEvents ILBattery As System.Windows.Forms.ImageList
    Friend WithEvents LblAvailableShot As System.Windows.Forms.Label
    Friend WithEvents BtnFirst As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents BtnLast As System.Windows.Forms.Button
    Friend WithEvents BtnLeft As System.Windows.Forms.Button
    Friend WithEvents BtnRight As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents BtnShoot As System.Windows.Forms.Button
    Friend WithEvents ILBtnShoot As System.Windows.Forms.ImageList
    Friend WithEvents ILBtnBegin As System.Windows.Forms.ImageList
    Friend WithEvents ILBtnLeft As System.Windows.Forms.ImageList
    Friend WithEvents ILBtnRight As System.Windows.Forms.ImageList
    Friend WithEvents ILBtnEnd As System.Windows.Forms.ImageList
    Friend WithEvents MS1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DestinationFolderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PBWarning As System.Windows.Forms.PictureBox
    Friend WithEvents PBLabel As System.Windows.Forms.Label
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MIAllowBulbSelection As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSLPB As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents TmrNotification As System.Windows.Forms.Timer
    Friend WithEvents TmrBusy As System.Windows.Forms.Timer
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSLOwner As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents LblColorTemp As System.Windows.Forms.Label

End Class
