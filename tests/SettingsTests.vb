''' <summary>
''' Checks the settings on the main window's display against the camera: which ones can be selected
''' in each mode, how First, Left, Right and Last step through their values, and what the shots-left
''' figure shows. Buttons writes the four enabled states in that order as digits, and Framed tells
''' whether the display marks a setting as selected.
''' </summary>
Public Class SettingsTests
    <Fact>
    Public Sub WritableSettingsChangeOnTheCamera()
        Dim Frm As Main = StartMain("350D:5101:Ann")
        ' P: shutter speed and aperture are read-only, blank, and can't be selected.
        Assert.Equal("", Text(Frm, "LblShutterSpeed"))
        Assert.Equal("", Text(Frm, "LblAperture"))
        Click(Frm, "LblShutterSpeed")
        Assert.Equal("0000", Buttons(Frm))
        Assert.False(Framed(Frm, "LblShutterSpeed"))

        Click(Frm, "LblISO")
        Assert.True(Framed(Frm, "LblISO"))
        ' ISO 400 lies inside the list, so all four buttons work. At 100, the first value, only
        ' Right and Last remain.
        Assert.Equal("1111", Buttons(Frm))
        Click(Frm, "BtnFirst")
        Assert.Equal("100", Text(Frm, "LblISO"))
        Assert.Equal("0011", Buttons(Frm))
        Click(Frm, "BtnRight")
        Assert.Equal("200", Text(Frm, "LblISO"))
        Click(Frm, "BtnLast")
        Assert.Equal("1600", Text(Frm, "LblISO"))
        ' At 1600, the last value, only First and Left remain.
        Assert.Equal("1100", Buttons(Frm))
        Click(Frm, "BtnLeft")
        Assert.Equal("800", Text(Frm, "LblISO"))

        ' The mode dial decides what is writable: Auto leaves ISO "Auto", M opens the exposure.
        Change(Frm, "PBModeDial", "BtnFirst")
        Assert.Equal("Auto", Text(Frm, "LblISO"))
        Click(Frm, "LblISO")
        Assert.False(Framed(Frm, "LblISO"))
        ' BtnFirst put the dial on Auto, so four steps right land on M, where shutter speed and
        ' aperture both become writable.
        Change(Frm, "PBModeDial", "BtnRight", 4)
        Assert.Equal("125", Text(Frm, "LblShutterSpeed"))
        Assert.Equal("F/5.6", Text(Frm, "LblAperture"))
        Change(Frm, "LblShutterSpeed", "BtnLeft")
        Assert.Equal("100", Text(Frm, "LblShutterSpeed"))
        Change(Frm, "LblAperture", "BtnLast")
        Assert.Equal("F/22", Text(Frm, "LblAperture"))
        Frm.Close()
    End Sub

    <Fact>
    Public Sub WhiteBalanceKShowsTheColourTemperature()
        Dim Frm As Main = StartMain("350D:5102:Ann")
        Assert.Equal("", Text(Frm, "LblColorTemp"))
        Click(Frm, "LblColorTemp")
        Assert.Equal("0000", Buttons(Frm))
        ' The last white balance setting is the one with a colour temperature. It starts at 5200,
        ' and Right adds 100.
        Change(Frm, "PBWhiteBalance", "BtnLast")
        Assert.Equal("5200", Text(Frm, "LblColorTemp"))
        Change(Frm, "LblColorTemp", "BtnRight")
        Assert.Equal("5300", Text(Frm, "LblColorTemp"))
        Frm.Close()
    End Sub

    ''' <summary>The shots left show the quality: 3600 KB for L Fine, 1800 KB for L Normal.</summary>
    <Fact>
    Public Sub PictureQualityStepsToTheNextAndPrevious()
        Dim Frm As Main = StartMain("350D:5103:Ann")
        Change(Frm, "PBPictureQuality", "BtnLeft")
        ' 291 × 3600 KB and 582 × 1800 KB both come to 1,047,600 KB, so the same free card space
        ' explains both figures.
        Assert.Equal("291", Text(Frm, "LblAvailableShot"))
        Assert.Equal("0110", Buttons(Frm))
        Click(Frm, "BtnRight")
        Assert.Equal("582", Text(Frm, "LblAvailableShot"))
        Click(Frm, "BtnLeft")
        Assert.Equal("291", Text(Frm, "LblAvailableShot"))
        Frm.Close()
    End Sub

    <Fact>
    Public Sub SaveTargetSwitchesBetweenPCAndCard()
        Configure(5104, NewFolder())
        Dim Frm As Main = StartMain("350D:5104:Ann")
        Click(Frm, "PBSaveTo")
        Assert.True(Framed(Frm, "PBSaveTo"))
        ' The first target is the PC, so a shot leaves the card figure at 291. After Right, the
        ' next shot goes to the card and takes it to 290.
        Assert.Equal("0010", Buttons(Frm))
        Shoot(Frm)
        Assert.Equal("291", Text(Frm, "LblAvailableShot"))
        Click(Frm, "BtnRight")
        Assert.Equal("0100", Buttons(Frm))
        Shoot(Frm)
        Assert.Equal("290", Text(Frm, "LblAvailableShot"))
        Click(Frm, "BtnLeft")
        Assert.Equal("0010", Buttons(Frm))
        Frm.Close()

        ' Without a card nothing is left to shoot on it, and both targets can still be chosen.
        Frm = StartMain("350D:5104:Ann", "LORSARIA7_CARD_KB", "0")
        Assert.Equal("0", Text(Frm, "LblAvailableShot"))
        Change(Frm, "PBSaveTo", "BtnRight")
        Assert.Equal("0100", Buttons(Frm))
        Frm.Close()
    End Sub
End Class
