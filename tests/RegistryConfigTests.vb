''' <summary>
''' Saves every RegistryConfig field under one section and reads them back through a new instance.
''' It then checks that a section never saved still gives the defaults.
''' </summary>
Public Class RegistryConfigTests
    <Fact>
    Public Sub SaveComesBackForItsSectionOnly()
        Dim Cfg As New RegistryConfig("Tests\1")
        Cfg.DestinationFolder = "D:\Photos\"
        Cfg.ImagePrefix = "P_"
        Cfg.NumberOfDigits = 6
        Cfg.ViewImageMode = RegistryConfig.eViewImageMode.DoNotShow
        Cfg.JPEGOnly = False
        Cfg.AllowBULB = True
        Cfg.Save()

        Dim Again As New RegistryConfig("Tests\1")
        ' The trailing backslash given to DestinationFolder is gone on reading back.
        Assert.Equal("D:\Photos", Again.DestinationFolder)
        Assert.Equal("P_", Again.ImagePrefix)
        Assert.Equal(6, Again.NumberOfDigits)
        Assert.Equal(RegistryConfig.eViewImageMode.DoNotShow, Again.ViewImageMode)
        Assert.False(Again.JPEGOnly)
        Assert.True(Again.AllowBULB)

        Dim Other As New RegistryConfig("Tests\2")
        ' Tests\2 was never saved, so each value here is a default.
        Assert.EndsWith("LorsaRia", Other.DestinationFolder)
        Assert.Equal("IMG_", Other.ImagePrefix)
        Assert.Equal(4, Other.NumberOfDigits)
        Assert.Equal(RegistryConfig.eViewImageMode.DefaultImageViewer, Other.ViewImageMode)
        Assert.True(Other.JPEGOnly)
        Assert.False(Other.AllowBULB)
    End Sub
End Class
