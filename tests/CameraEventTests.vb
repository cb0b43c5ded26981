Public Class CameraEventTests
    ''' <summary>10 shots left: one shot makes the battery WEAK, which still lets the camera work.</summary>
    <Fact>
    Public Sub BatteryRunsDownToLowAndEmpty()
        Configure(5301, NewFolder())
        Dim Frm As Main = StartMain("350D:5301:Ann", "LORSARIA7_BATTERY", "10")
        Shoot(Frm)
        Assert.Equal("Image saved: IMG_0001.JPG", Message(Frm))
        Assert.True(Enabled(Frm, "BtnShoot"))
        Frm.Close()

        Frm = StartMain("350D:5301:Ann", "LORSARIA7_BATTERY", "3")
        Shoot(Frm)
        Assert.Equal("Low Battery!", Message(Frm))
        Assert.False(Enabled(Frm, "BtnShoot"))
        Click(Frm, "LblISO")
        Assert.Equal("0000", Buttons(Frm))
        Frm.Close()

        Frm = StartMain("350D:5301:Ann", "LORSARIA7_BATTERY", "1")
        Shoot(Frm)
        Assert.Equal("Camera disconnected", Message(Frm))
        Assert.False(Enabled(Frm, "BtnShoot"))
        Click(Frm, "LblISO")
        Assert.Equal("0000", Buttons(Frm))
        Frm.Close()
    End Sub

    <Fact>
    Public Sub FailedFocusAndSaveAreReported()
        Dim Folder As String = NewFolder()
        Configure(5302, Folder)
        Dim Frm As Main = StartMain("350D:5302:Ann", "LORSARIA7_AF_FAIL", "1")
        Shoot(Frm)
        Assert.Equal("AF failed", Message(Frm))
        Assert.True(Enabled(Frm, "BtnShoot"))
        Assert.Empty(Directory.GetFiles(Folder))
        Frm.Close()

        Frm = StartMain("350D:5302:Ann")
        Directory.Delete(Folder)
        Shoot(Frm)
        Assert.Equal("Image save failed", Message(Frm))
        Assert.True(Enabled(Frm, "BtnShoot"))
        Frm.Close()
    End Sub

    ''' <summary>
    ''' With RAW + JPEG, once the CR2 is saved the buttons work again while the camera still sends
    ''' the JPEG: a change then finds it busy, which locks Shoot and the buttons until it is free.
    ''' A camera busy at start locks them the same way.
    ''' </summary>
    <Fact>
    Public Sub ChangeWhileDownloadingFindsTheCameraBusy()
        Configure(5303, NewFolder())
        Dim Frm As Main = StartMain("350D:5303:Ann")
        Change(Frm, "PBPictureQuality", "BtnRight", 6)
        Click(Frm, "LblISO")
        Click(Frm, "BtnShoot")
        Assert.True(WaitFor(Function() Message(Frm) = "Image saved: IMG_0001.CR2"))
        Click(Frm, "BtnRight")
        Assert.Equal("400", Text(Frm, "LblISO"))
        Assert.False(Enabled(Frm, "BtnShoot"))
        Assert.Equal("0000", Buttons(Frm))
        Assert.True(WaitFor(Function() Message(Frm) = "Image saved: IMG_0001.JPG"))
        Assert.True(WaitFor(Function() Enabled(Frm, "BtnShoot")))
        Assert.Equal("1111", Buttons(Frm))
        Assert.True(WaitFor(Function() Message(Frm) = "", 6000))
        Frm.Close()

        ' Busy from the start: no setting can be selected until the camera is free.
        Frm = StartMain("350D:5303:Ann", "LORSARIA7_BUSY_MS", "1000")
        Assert.Equal("Camera is BUSY!", Message(Frm))
        Click(Frm, "PBModeDial")
        Assert.Equal("0000", Buttons(Frm))
        Assert.True(WaitFor(Function() Message(Frm) = ""))
        Click(Frm, "PBModeDial")
        Assert.Equal("1111", Buttons(Frm))
        Frm.Close()
    End Sub
End Class
