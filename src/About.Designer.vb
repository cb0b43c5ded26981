<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class About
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(About))
        Me.BtnOk = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.LblVersion = New System.Windows.Forms.Label()
        Me.LblUsedMemory = New System.Windows.Forms.Label()
        Me.LblCameraName = New System.Windows.Forms.Label()
        Me.LblSerialNumber = New System.Windows.Forms.Label()
        Me.LblOwner = New System.Windows.Forms.Label()
        Me.LblFWVersion = New System.Windows.Forms.Label()
        Me.LblURL = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.LblCameraType = New System.Windows.Forms.Label()
        Me.CMSCopy = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MICopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.CMSCopy.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtnOk
        '
        Me.BtnOk.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.BtnOk.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnOk.Location = New System.Drawing.Point(147, 261)
        Me.BtnOk.Name = "BtnOk"
        Me.BtnOk.Size = New System.Drawing.Size(82, 38)
        Me.BtnOk.TabIndex = 0
        Me.BtnOk.Text = "OK"
        Me.BtnOk.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(369, 38)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "FenteNia"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(5, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(367, 20)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Canon EOS Utility replacement for Windows 7"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(40, 100)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(279, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Library version ..................................................................." & _
            ""
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(40, 120)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(279, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Used memory ...................................................................."
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(40, 180)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(279, 13)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Camera serial number ........................................................"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(40, 200)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(279, 13)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "Camera owner ..................................................................."
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(40, 140)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(279, 13)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "Camera name ...................................................................."
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(40, 220)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(279, 13)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "Camera firmware release ..................................................."
        '
        'LblVersion
        '
        Me.LblVersion.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblVersion.AutoSize = True
        Me.LblVersion.ContextMenuStrip = Me.CMSCopy
        Me.LblVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblVersion.Location = New System.Drawing.Point(325, 100)
        Me.LblVersion.Name = "LblVersion"
        Me.LblVersion.Size = New System.Drawing.Size(11, 13)
        Me.LblVersion.TabIndex = 9
        Me.LblVersion.Text = "-"
        Me.LblVersion.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LblUsedMemory
        '
        Me.LblUsedMemory.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblUsedMemory.AutoSize = True
        Me.LblUsedMemory.ContextMenuStrip = Me.CMSCopy
        Me.LblUsedMemory.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblUsedMemory.Location = New System.Drawing.Point(325, 120)
        Me.LblUsedMemory.Name = "LblUsedMemory"
        Me.LblUsedMemory.Size = New System.Drawing.Size(11, 13)
        Me.LblUsedMemory.TabIndex = 10
        Me.LblUsedMemory.Text = "-"
        Me.LblUsedMemory.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LblCameraName
        '
        Me.LblCameraName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblCameraName.AutoSize = True
        Me.LblCameraName.ContextMenuStrip = Me.CMSCopy
        Me.LblCameraName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblCameraName.Location = New System.Drawing.Point(325, 140)
        Me.LblCameraName.Name = "LblCameraName"
        Me.LblCameraName.Size = New System.Drawing.Size(11, 13)
        Me.LblCameraName.TabIndex = 11
        Me.LblCameraName.Text = "-"
        Me.LblCameraName.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LblSerialNumber
        '
        Me.LblSerialNumber.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblSerialNumber.AutoSize = True
        Me.LblSerialNumber.ContextMenuStrip = Me.CMSCopy
        Me.LblSerialNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblSerialNumber.Location = New System.Drawing.Point(325, 180)
        Me.LblSerialNumber.Name = "LblSerialNumber"
        Me.LblSerialNumber.Size = New System.Drawing.Size(11, 13)
        Me.LblSerialNumber.TabIndex = 12
        Me.LblSerialNumber.Text = "-"
        Me.LblSerialNumber.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LblOwner
        '
        Me.LblOwner.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblOwner.AutoSize = True
        Me.LblOwner.ContextMenuStrip = Me.CMSCopy
        Me.LblOwner.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblOwner.Location = New System.Drawing.Point(325, 200)
        Me.LblOwner.Name = "LblOwner"
        Me.LblOwner.Size = New System.Drawing.Size(11, 13)
        Me.LblOwner.TabIndex = 13
        Me.LblOwner.Text = "-"
        Me.LblOwner.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LblFWVersion
        '
        Me.LblFWVersion.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblFWVersion.AutoSize = True
        Me.LblFWVersion.ContextMenuStrip = Me.CMSCopy
        Me.LblFWVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblFWVersion.Location = New System.Drawing.Point(325, 220)
        Me.LblFWVersion.Name = "LblFWVersion"
        Me.LblFWVersion.Size = New System.Drawing.Size(11, 13)
        Me.LblFWVersion.TabIndex = 14
        Me.LblFWVersion.Text = "-"
        Me.LblFWVersion.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LblURL
        '
        Me.LblURL.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblURL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblURL.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.LblURL.Location = New System.Drawing.Point(42, 65)
        Me.LblURL.Name = "LblURL"
        Me.LblURL.Size = New System.Drawing.Size(292, 15)
        Me.LblURL.TabIndex = 15
        Me.LblURL.Text = "http://www.photo-site.example/LorsaRia7"
        Me.LblURL.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(40, 160)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(279, 13)
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "Camera type ......................................................................"
        '
        'LblCameraType
        '
        Me.LblCameraType.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblCameraType.AutoSize = True
        Me.LblCameraType.ContextMenuStrip = Me.CMSCopy
        Me.LblCameraType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblCameraType.Location = New System.Drawing.Point(325, 160)
        Me.LblCameraType.Name = "LblCameraType"
        Me.LblCameraType.Size = New System.Drawing.Size(11, 13)
        Me.LblCameraType.TabIndex = 17
        Me.LblCameraType.Text = "-"
        Me.LblCameraType.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CMSCopy
        '
        Me.CMSCopy.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MICopy})
        Me.CMSCopy.Name = "CMSCopy"
        Me.CMSCopy.Size = New System.Drawing.Size(145, 26)
        '
        'MICopy
        '
        Me.MICopy.Name = "MICopy"
        Me.MICopy.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.MICopy.Size = New System.Drawing.Size(144, 22)
        Me.MICopy.Text = "Copy"
        '
        'About
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.CancelButton = Me.BtnOk
        Me.ClientSize = New System.Drawing.Size(377, 311)
        Me.ControlBox = False
        Me.Controls.Add(Me.LblCameraType)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.LblURL)
        Me.Controls.Add(Me.LblFWVersion)
        Me.Controls.Add(Me.LblOwner)
        Me.Controls.Add(Me.LblSerialNumber)
        Me.Controls.Add(Me.LblCameraName)
        Me.Controls.Add(Me.LblUsedMemory)
        Me.Controls.Add(Me.LblVersion)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.BtnOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "About"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "About"
        Me.CMSCopy.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BtnOk As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents LblVersion As System.Windows.Forms.Label
    Friend WithEvents LblUsedMemory As System.Windows.Forms.Label
    Friend WithEvents LblCameraName As System.Windows.Forms.Label
    Friend WithEvents LblSerialNumber As System.Windows.Forms.Label
    Friend WithEvents LblOwner As System.Windows.Forms.Label
    Friend WithEvents LblFWVersion As System.Windows.Forms.Label
    Friend WithEvents LblURL As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents LblCameraType As System.Windows.Forms.Label
    Friend WithEvents CMSCopy As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents MICopy As System.Windows.Forms.ToolStripMenuItem
End Class
