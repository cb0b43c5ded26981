Public Class CameraSelection

    ''' <summary>
    ''' The Idx of the chosen camera, the number that eConnectMode.ByIndex connects to.
    ''' </summary>
    Public SelectedIndex As UInt32

    Private gCameras As LorsaRia7.sCameraData()

    ''' <summary>
    ''' Lists one row per camera (name and serial number), selects the first and shows the dialog
    ''' modally. OK sets SelectedIndex; Cancel or closing gives DialogResult Cancel.
    ''' </summary>
    Public Sub ShowSelection(ByVal Cameras As LorsaRia7.sCameraData())
        gCameras = Cameras
        LVCameras.Items.Clear()
        For Each Cam As LorsaRia7.sCameraData In Cameras
            LVCameras.Items.Add(Cam.CameraName).SubItems.Add(Cam.SerialNumber.ToString)
        Next
        LVCameras.Items(0).Selected = True
        Call Me.ShowDialog()
    End Sub

    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles BtnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub BtnOK_Click(sender As Object, e As EventArgs) Handles BtnOK.Click
        If LVCameras.SelectedIndices.Count = 0 Then Exit Sub
        SelectedIndex = gCameras(LVCameras.SelectedIndices(0)).Idx
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
