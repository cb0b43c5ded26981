<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SaveToSelection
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtDestinationFolder = New System.Windows.Forms.TextBox()
        Me.BtnBrowse = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtFilePrefix = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.NUDDigits = New System.Windows.Forms.NumericUpDown()
        Me.BtnOK = New System.Windows.Forms.Button()
        Me.BtnCancel = New System.Windows.Forms.Button()
        Me.GB1 = New System.Windows.Forms.GroupBox()
        Me.GB2 = New System.Windows.Forms.GroupBox()
        Me.CkDefaultViewJPGOnly = New System.Windows.Forms.CheckBox()
        Me.RBView1 = New System.Windows.Forms.RadioButton()
        Me.RBView0 = New System.Windows.Forms.RadioButton()
        CType(Me.NUDDigits, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB1.SuspendLayout()
        Me.GB2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Destination folder"
        '
        'TxtDestinationFolder
        '
        Me.TxtDestinationFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtDestinationFolder.Location = New System.Drawing.Point(6, 37)
        Me.TxtDestinationFolder.Name = "TxtDestinationFolder"
        Me.TxtDestinationFolder.Size = New System.Drawing.Size(372, 20)
        Me.TxtDestinationFolder.TabIndex = 1
        '
        'BtnBrowse
        '
        Me.BtnBrowse.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnBrowse.Location = New System.Drawing.Point(384, 34)
        Me.BtnBrowse.Name = "BtnBrowse"
        Me.BtnBrowse.Size = New System.Drawing.Size(32, 24)
        Me.BtnBrowse.TabIndex = 2
        Me.BtnBrowse.Text = "..."
        Me.BtnBrowse.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 66)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(51, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "File prefix"
        '
        'TxtFilePrefix
        '
        Me.TxtFilePrefix.Location = New System.Drawing.Point(95, 63)
        Me.TxtFilePrefix.Name = "TxtFilePrefix"
        Me.TxtFilePrefix.Size = New System.Drawing.Size(84, 20)
        Me.TxtFilePrefix.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 91)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(83, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Number of digits"
        '
        'NUDDigits
        '
        Me.NUDDigits.Location = New System.Drawing.Point(95, 89)
        Me.NUDDigits.Maximum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.NUDDigits.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUDDigits.Name = "NUDDigits"
        Me.NUDDigits.Size = New System.Drawing.Size(40, 20)
        Me.NUDDigits.TabIndex = 6
        Me.NUDDigits.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUDDigits.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'BtnOK
        '
        Me.BtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnOK.Location = New System.Drawing.Point(222, 296)
        Me.BtnOK.Name = "BtnOK"
        Me.BtnOK.Size = New System.Drawing.Size(91, 29)
        Me.BtnOK.TabIndex = 7
        Me.BtnOK.Text = "OK"
        Me.BtnOK.UseVisualStyleBackColor = True
        '
        'BtnCancel
        '
        Me.BtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnCancel.Location = New System.Drawing.Point(319, 296)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(91, 29)
        Me.BtnCancel.TabIndex = 8
        Me.BtnCancel.Text = "Cancel"
        Me.BtnCancel.UseVisualStyleBackColor = True
        '
        'GB1
        '
        Me.GB1.Controls.Add(Me.Label1)
        Me.GB1.Controls.Add(Me.TxtDestinationFolder)
        Me.GB1.Controls.Add(Me.BtnBrowse)
        Me.GB1.Controls.Add(Me.NUDDigits)
        Me.GB1.Controls.Add(Me.Label2)
        Me.GB1.Controls.Add(Me.Label3)
        Me.GB1.Controls.Add(Me.TxtFilePrefix)
        Me.GB1.Location = New System.Drawing.Point(6, 3)
        Me.GB1.Name = "GB1"
        Me.GB1.Size = New System.Drawing.Size(422, 122)
        Me.GB1.TabIndex = 9
        Me.GB1.TabStop = False
        Me.GB1.Text = "Save options..."
        '
        'GB2
        '
        Me.GB2.Controls.Add(Me.CkDefaultViewJPGOnly)
        Me.GB2.Controls.Add(Me.RBView1)
        Me.GB2.Controls.Add(Me.RBView0)
        Me.GB2.Location = New System.Drawing.Point(6, 131)
        Me.GB2.Name = "GB2"
        Me.GB2.Size = New System.Drawing.Size(422, 112)
        Me.GB2.TabIndex = 10
        Me.GB2.TabStop = False
        Me.GB2.Text = "After image has been downloaded from camera..."
        '
        'CkDefaultViewJPGOnly
        '
        Me.CkDefaultViewJPGOnly.AutoSize = True
        Me.CkDefaultViewJPGOnly.Location = New System.Drawing.Point(240, 47)
        Me.CkDefaultViewJPGOnly.Name = "CkDefaultViewJPGOnly"
        Me.CkDefaultViewJPGOnly.Size = New System.Drawing.Size(77, 17)
        Me.CkDefaultViewJPGOnly.TabIndex = 2
        Me.CkDefaultViewJPGOnly.Text = "JPEG Only"
        Me.CkDefaultViewJPGOnly.UseVisualStyleBackColor = True
        '
        'RBView1
        '
        Me.RBView1.AutoSize = True
        Me.RBView1.Location = New System.Drawing.Point(6, 46)
        Me.RBView1.Name = "RBView1"
        Me.RBView1.Size = New System.Drawing.Size(215, 17)
        Me.RBView1.TabIndex = 1
        Me.RBView1.TabStop = True
        Me.RBView1.Text = "... show image with default image viewer"
        Me.RBView1.UseVisualStyleBackColor = True
        '
        'RBView0
        '
        Me.RBView0.AutoSize = True
        Me.RBView0.Location = New System.Drawing.Point(6, 22)
        Me.RBView0.Name = "RBView0"
        Me.RBView0.Size = New System.Drawing.Size(87, 17)
        Me.RBView0.TabIndex = 0
        Me.RBView0.TabStop = True
        Me.RBView0.Text = "... do nothing"
        Me.RBView0.UseVisualStyleBackColor = True
        '
        'SaveToSelection
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnCancel
        Me.ClientSize = New System.Drawing.Size(434, 337)
        Me.Controls.Add(Me.GB2)
        Me.Controls.Add(Me.GB1)
        Me.Controls.Add(Me.BtnCancel)
        Me.Controls.Add(Me.BtnOK)
        Me.MaximizeBox = False
        Me.MinimumSize = New System.Drawing.Size(450, 205)
        Me.Name = "SaveToSelection"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Image Options"
        CType(Me.NUDDigits, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB1.ResumeLayout(False)
        Me.GB1.PerformLayout()
        Me.GB2.ResumeLayout(False)
        Me.GB2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtDestinationFolder As System.Windows.Forms.TextBox
    Friend WithEvents BtnBrowse As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtFilePrefix As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents NUDDigits As System.Windows.Forms.NumericUpDown
    Friend WithEvents BtnOK As System.Windows.Forms.Button
    Friend WithEvents BtnCancel As System.Windows.Forms.Button
    Friend WithEvents GB1 As System.Windows.Forms.GroupBox
    Friend WithEvents GB2 As System.Windows.Forms.GroupBox
    Friend WithEvents CkDefaultViewJPGOnly As System.Windows.Forms.CheckBox
    Friend WithEvents RBView1 As System.Windows.Forms.RadioButton
    Friend WithEvents RBView0 As System.Windows.Forms.RadioButton
End Class
