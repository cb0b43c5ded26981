''' <summary>
''' Shows a modal about box whose right-aligned labels carry the library version, memory use and
''' camera details, read from a LorsaRia7 object. On load, every label on the form gets a
''' transparent background. Clicking the URL label opens its text with the associated program, and a
''' context-menu item copies the clicked label's text to the clipboard.
''' </summary>
Public Class About

    ''' <summary>
    ''' Keeps the right edge fixed if the width changes with the text: Left 100 and Width 50 give
    ''' edge 150, so a new width of 80 moves Left to 70.
    ''' </summary>
    Private Sub SetLabel(ByRef Lbl As Label, ByRef Txt As String)
        Dim iRight As Integer
        iRight=Lbl.left+Lbl.Width
        Lbl.text=Txt
        Lbl.left=iRight-Lbl.width
    End Sub
    Public Sub ShowAbout(ByRef Frm As Form, ByRef Camera as LorsaRia7)
        Dim vData() As Byte

        SetLabel(LblVersion, LorsaRia7.Version)
        SetLabel(LblUsedMemory, LorsaRia7.DbgUsedMemory()&" bytes")
        SetLabel(LblCameraName, Camera.CameraName)
        SetLabel(LblSerialNumber, Camera.SerialNumber.ToString)
        SetLabel(LblOwner, Camera.OwnerName)
        ' Any other camera type shows "????".
        Select Case Camera.CameraType
            Case LorsaRia7.eCameraType.ABCTYPE_350D
                SetLabel(LblCameraType, "350D")
            Case LorsaRia7.eCameraType.ABCTYPE_5D
                SetLabel(LblCameraType, "5D")
            Case Else
                SetLabel(LblCameraType, "????")
        End Select
        vData = Camera.FWVersion
        ' Joins the first three firmware bytes with dots, so {1,0,5} gives "1.0.5".
        SetLabel(LblFWVersion, vData(0).ToString() &"."& vData(1).ToString() &"."& vData(2))
        ShowDialog(Frm)
    End Sub

    Private Sub BtnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOk.Click
        Close()
    End Sub

    Private Sub LblURL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LblURL.Click
        AssociatedProgram.Open(sender.text)
    End Sub

    Private Sub About_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Obj As Object
        For Each Obj In Controls
            If TypeOf(Obj) Is Label Then
                Obj.BackColor=Color.Transparent
            End If
        Next
    End Sub

    Private Sub MICopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MICopy.Click
        Dim Lbl As Label
        ' The menu item's owner is the context menu, whose SourceControl is the label that was
        ' right-clicked.
        Lbl=CType(CType(sender.owner,Contextmenustrip).sourcecontrol,label)
        Try
            Clipboard.Clear()
            ' Keeps the text after exit and tries 10 times, 100 ms apart; any clipboard error is
            ' ignored.
            Clipboard.SetDataObject(Lbl.text, True, 10, 100)
        Catch
        End Try
    End Sub

End Class
