''' <summary>
''' Shoots from the main window and follows the result: the files saved, the progress bar, the JPEG
''' handed to the system opener, and the modes that block Shoot.
''' </summary>
Public Class ShootTests
    ''' <summary>
    ''' RAW + L Fine saves IMG_0001.CR2, then IMG_0001.JPG. The viewer option is on with JPEG Only,
    ''' as by default: the JPEG alone goes to the system's viewer (a logging xdg-open on PATH).
    ''' </summary>
    <Fact>
    Public Sub ShootSavesTheImagesAndSaysSo()
        Dim Folder As String = NewFolder()
        Dim Opened As String = LoggingViewer()
        ' Unlike Configure, only the folder is set, so the viewer mode stays at its default and
        ' the JPEG is handed to the opener.
        Dim Cfg As New RegistryConfig(Main.RegistrySectionBase & "\5201")
        Cfg.DestinationFolder = Folder
        Cfg.Save()
        Dim Frm As Main = StartMain("350D:5201:Ann")
        Change(Frm, "PBPictureQuality", "BtnRight", 6)
        Dim Bar As ToolStripProgressBar = CType(Ctl(Of StatusStrip)(Frm, "SS").Items("TSLPB"), ToolStripProgressBar)
        Dim Progress As Integer = 0
        Click(Frm, "BtnShoot")
        Assert.False(Enabled(Frm, "BtnShoot"))
        Assert.True(WaitFor(Function()
                                ' The bar is read on every pump and the highest value is kept, as
                                ' only a reading taken during the download can show progress.
                                Progress = Math.Max(Progress, Bar.Value)
                                Return Message(Frm) = "Image saved: IMG_0001.JPG"
                            End Function))
        Assert.True(Progress > 0)
        Assert.Equal({"IMG_0001.CR2", "IMG_0001.JPG"}, Directory.GetFiles(Folder).Select(Function(F) Path.GetFileName(F)).OrderBy(Function(F) F))
        Assert.True(WaitFor(Function() Enabled(Frm, "BtnShoot")))
        Assert.True(WaitFor(Function() File.Exists(Opened)))
        Assert.Equal({Path.Combine(Folder, "IMG_0001.JPG")}, File.ReadAllLines(Opened))
        ' The notice clears itself after 5 s.
        Assert.True(WaitFor(Function() Message(Frm) = "", 6000))
        Frm.Close()
    End Sub

    <Fact>
    Public Sub BulbAndSelfTimerStopShooting()
        Dim Frm As Main = StartMain("350D:5202:Ann")
        ' Five steps right of the start mode reach bulb, which blocks Shoot. One step back clears
        ' the notice.
        Change(Frm, "PBModeDial", "BtnRight", 5)
        Assert.Equal("BULB Mode is set", Message(Frm))
        Assert.False(Enabled(Frm, "BtnShoot"))
        Click(Frm, "BtnLeft")
        Assert.Equal("", Message(Frm))
        ' The last drive mode is the self-timer, which also blocks Shoot.
        Change(Frm, "PBDriveMode", "BtnLast")
        Assert.Equal("Self-timer is active", Message(Frm))
        Assert.False(Enabled(Frm, "BtnShoot"))
        Frm.Close()
    End Sub
End Class
