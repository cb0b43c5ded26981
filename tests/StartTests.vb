''' <summary>
''' Starts the program with no camera, one or two listed in LORSARIA7_CAMERAS, each given as model,
''' serial and owner. It checks which camera Main connects to, or that Main ends. The dialogs and
''' message boxes shown while Main starts are modal, so their handlers are set up before StartMain.
''' The last test runs the built program as its own process to check the /sn= argument.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub OneCameraShowsItsSettingsAndOwner()
        Dim Frm As Main = StartMain("350D:5001:Alice")
        ' The owner part of the camera entry appears in the status bar.
        Assert.Equal("Alice", Ctl(Of StatusStrip)(Frm, "SS").Items("TSLOwner").Text)
        Assert.Equal("400", Text(Frm, "LblISO"))
        Assert.Equal("291", Text(Frm, "LblAvailableShot"))
        Assert.True(Enabled(Frm, "BtnShoot"))
        Frm.Close()
    End Sub

    <Fact>
    Public Sub NoCameraSaysSoAndEnds()
        ' This is set up before StartMain, because the box appears while Main is still starting
        ' and blocks until it is answered.
        Dim Shown As Func(Of String) = AnswerMessageBox()
        ' " " lists no camera: .NET removes a variable that is set to "".
        Dim Frm As Main = StartMain(" ")
        Assert.Equal("No supported cameras found!", Shown())
        ' Answering the box closes Main, so the form is already disposed when StartMain returns.
        Assert.True(Frm.IsDisposed)
    End Sub

    <Fact>
    Public Sub TwoCamerasAskWhichOneOrEnd()
        Dim Serial As String = Nothing
        WhenShown("CameraSelection", Sub(F)
                                         Dim List As ListView = Ctl(Of ListView)(F, "LVCameras")
                                         Assert.Equal("EOS 5D", List.Items(1).Text)
                                         Assert.Equal("5012", List.Items(1).SubItems(1).Text)
                                         ' The second row is the 5D. Its Idx becomes
                                         ' SelectedIndex, and About then shows its serial, which
                                         ' confirms the connection.
                                         List.Items(1).Selected = True
                                         Click(F, "BtnOK")
                                     End Sub)
        Dim Frm As Main = StartMain("350D:5011:Ann,5D:5012:Ben")
        Assert.Equal("Ben", Ctl(Of StatusStrip)(Frm, "SS").Items("TSLOwner").Text)
        WhenShown("About", Sub(F)
                               Serial = Text(F, "LblSerialNumber")
                               F.Close()
                           End Sub)
        MenuItem(Frm, "AboutToolStripMenuItem").PerformClick()
        Assert.Equal("5012", Serial)
        Frm.Close()

        ' Cancel leaves no camera chosen, so Main closes itself during StartMain.
        WhenShown("CameraSelection", Sub(F) Click(F, "BtnCancel"))
        Frm = StartMain("350D:5011:Ann,5D:5012:Ben")
        Assert.True(Frm.IsDisposed)
    End Sub

    ''' <summary>The program itself, started with /sn=: it keeps its settings under that serial.</summary>
    <Fact>
    Public Sub SerialNumberArgumentConnectsToThatCamera()
        Dim Exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "FenteNia.exe")
        Dim Folders As String() = {Path.Combine(NewFolder(), "Ann"), Path.Combine(NewFolder(), "Ben")}
        ' The values go into the same section RegistryConfig reads for each serial. Neither folder
        ' exists yet, so the one the program creates shows which camera it used.
        SaveSetting("FenteNia", Main.RegistrySectionBase & "\5021", "DestinationFolder", Folders(0))
        SaveSetting("FenteNia", Main.RegistrySectionBase & "\5022", "DestinationFolder", Folders(1))
        Environment.SetEnvironmentVariable("LORSARIA7_CAMERAS", "350D:5021:Ann,5D:5022:Ben")
        ' Mono writes the settings to disk a moment later; the program must find them there.
        Dim Registry As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), ".mono", "registry")
        Assert.True(WaitFor(Function() Directory.GetFiles(Registry, "values.xml", SearchOption.AllDirectories).Any(Function(F) File.ReadAllText(F).Contains(Folders(1))), 10000))
        Using Program As Process = Run("mono", """" & Exe & """ /sn=5022")
            Assert.True(WaitFor(Function() Directory.Exists(Folders(1)), 20000), "camera 5022 not used")
            Assert.False(Directory.Exists(Folders(0)))
            Program.Kill()
        End Using

        ' An unknown serial: "Camera not found!", and the program ends once it is answered.
        Using Program As Process = Run("mono", """" & Exe & """ /sn=5029")
            ' Waits for a window titled exactly FenteNia and checks that the program is still
            ' running before Return answers it.
            Run("xdotool", "search --sync --name ^FenteNia$").WaitForExit(20000)
            Assert.False(Program.HasExited)
            Run("xdotool", "key Return").WaitForExit()
            Assert.True(Program.WaitForExit(10000), "the program did not end")
        End Using
    End Sub

    Private Function Run(ByVal Command As String, ByVal Arguments As String) As Process
        ' Without the shell, the command is looked up on PATH and started directly, and the
        ' returned Process lets the caller wait for it or kill it.
        Return Process.Start(New ProcessStartInfo(Command, Arguments) With {.UseShellExecute = False})
    End Function
End Class
