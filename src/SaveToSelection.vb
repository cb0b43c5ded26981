''' <summary>
''' Modal dialog that copies a RegistryConfig's values into its controls, shows itself, and on OK
''' writes the edited values back into that same object and saves them. Cancel closes without
''' touching the object. The chosen view mode is tracked in ViewOption by the radio-button handler,
''' which also enables or clears the JPEG-only checkbox. The caller must pass a loaded config to
''' ShowSelection, since the OK handler writes through the stored reference.
''' </summary>
Public Class SaveToSelection

    ''' <summary>
    ''' Set only by RBViewX_CheckedChanged, and copied into the config on OK.
    ''' </summary>
    Private ViewOption As Integer

    Private gRegConfig As RegistryConfig

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

    Public Sub ShowSelection(ByVal Parent As Form, ByRef RegConfig As RegistryConfig)
        ' Keeps the caller's object, so the OK handler's edits show up in it as well as in the
        ' registry.
        gRegConfig = RegConfig
        TxtDestinationFolder.Text = RegConfig.DestinationFolder
        TxtFilePrefix.Text = RegConfig.ImagePrefix
        ' NUDDigits allows 1 to 6, so a stored 8 shows as 6 and a stored 0 as 1.
        Try
            NUDDigits.Value = Math.Min(Math.Max(CDec(RegConfig.NumberOfDigits), NUDDigits.Minimum), NUDDigits.Maximum)
        Catch ex As Exception
            ' Do nothing
        End Try
        ' Appends the mode value to find the radio button by name, so mode 1 finds "RBView1". A
        ' stored mode with no matching button, such as 5, falls back to RBView0.
        Dim myRBView As RadioButton = CType(GB2.Controls("RBView" & RegConfig.ViewImageMode), RadioButton)
        If IsNothing(myRBView) Then
            RBView0.Checked = True
        Else
            myRBView.Checked = True
        End If
        ' Checking the radio button above runs the CheckedChanged handler first, which enables the
        ' checkbox for mode 1. Only then is the stored JPEGOnly value applied, so the handler does
        ' not overwrite it.
        Select Case RegConfig.ViewImageMode
            Case RegistryConfig.eViewImageMode.DefaultImageViewer
                CkDefaultViewJPGOnly.Checked = RegConfig.JPEGOnly
        End Select
        Call Me.ShowDialog(Parent)
    End Sub

    Private Sub BtnBrowse_Click(sender As Object, e As EventArgs) Handles BtnBrowse.Click
        Using MyFBD As New System.Windows.Forms.FolderBrowserDialog
            MyFBD.SelectedPath = TxtDestinationFolder.Text
            If System.Windows.Forms.DialogResult.OK = MyFBD.ShowDialog() Then
                TxtDestinationFolder.Text = MyFBD.SelectedPath
            End If
        End Using
    End Sub

    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles BtnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub BtnOK_Click(sender As Object, e As EventArgs) Handles BtnOK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        gRegConfig.DestinationFolder = TxtDestinationFolder.Text
        gRegConfig.ImagePrefix = TxtFilePrefix.Text
        gRegConfig.NumberOfDigits = Convert.ToInt32(NUDDigits.Value)
        ' AllowBULB is not edited in this dialog, so Save rewrites whatever value the object
        ' already holds.
        gRegConfig.ViewImageMode = ViewOption
        ' When "do not show" is selected, the handler has already cleared this box, so JPEGOnly is
        ' saved as False.
        gRegConfig.JPEGOnly = CkDefaultViewJPGOnly.Checked
        Call gRegConfig.Save()
        Me.Close()
    End Sub

    Private Sub RBViewX_CheckedChanged(sender As Object, e As EventArgs) Handles RBView0.CheckedChanged, RBView1.CheckedChanged
        ' Both buttons raise this event when the selection moves. Acting only for the newly
        ' checked sender runs the logic once per change.
        If sender.checked = True Then
            If RBView0.Checked Then ViewOption = RegistryConfig.eViewImageMode.DoNotShow
            If RBView1.Checked Then
                ViewOption = RegistryConfig.eViewImageMode.DefaultImageViewer
                CkDefaultViewJPGOnly.Enabled = True
            Else
                CkDefaultViewJPGOnly.Enabled = False
                CkDefaultViewJPGOnly.Checked = False
            End If

        End If
    End Sub
End Class
