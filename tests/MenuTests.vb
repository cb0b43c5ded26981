''' <summary>
''' Works the main window's menu items and their dialogs (the save destination dialog, the bulb
''' option and the About box), checking what each shows and what changes afterwards on the camera or
''' in the stored settings. Each dialog is modal, so PerformClick returns only once it closes.
''' WhenShown is therefore set up first, and its timer works the dialog from inside that modal loop.
''' Settings are stored per camera serial, so reopening Main with the same serial shows whether a
''' change was kept.
''' </summary>
Public Class MenuTests
    <Fact>
    Public Sub DestinationFolderIsShownStoredAndApplied()
        Dim Folder As String = NewFolder()
        Dim NewDestination As String = NewFolder()
        Configure(5401, Folder)
        Dim Frm As Main = StartMain("350D:5401:Ann")
        ' Configure stored Folder with the viewer turned off, so the dialog opens on that folder,
        ' the prefix IMG_, four digits and RBView0 checked.
        WhenShown("SaveToSelection", Sub(F)
                                         Assert.Equal(Folder, Text(F, "TxtDestinationFolder"))
                                         Assert.Equal("IMG_", Text(F, "TxtFilePrefix"))
                                         Assert.Equal(4D, Ctl(Of NumericUpDown)(F, "NUDDigits").Value)
                                         Assert.True(Ctl(Of RadioButton)(F, "RBView0").Checked)
                                         Ctl(Of TextBox)(F, "TxtDestinationFolder").Text = NewDestination
                                         Ctl(Of TextBox)(F, "TxtFilePrefix").Text = "NEW_"
                                         Ctl(Of NumericUpDown)(F, "NUDDigits").Value = 2
                                         Click(F, "BtnOK")
                                     End Sub)
        ' The call returns only after BtnOK has closed the dialog. Two digits turn the first
        ' number 1 into 01, hence NEW_01.JPG.
        MenuItem(Frm, "DestinationFolderToolStripMenuItem").PerformClick()
        Shoot(Frm)
        Assert.True(File.Exists(Path.Combine(NewDestination, "NEW_01.JPG")))
        Frm.Close()

        ' Kept for the next start; Cancel changes nothing.
        Frm = StartMain("350D:5401:Ann")
        WhenShown("SaveToSelection", Sub(F)
                                         Assert.Equal(NewDestination, Text(F, "TxtDestinationFolder"))
                                         Assert.Equal("NEW_", Text(F, "TxtFilePrefix"))
                                         Assert.Equal(2D, Ctl(Of NumericUpDown)(F, "NUDDigits").Value)
                                         Ctl(Of TextBox)(F, "TxtFilePrefix").Text = "OTHER_"
                                         Click(F, "BtnCancel")
                                     End Sub)
        ' Cancel leaves NEW_ and two digits in place, and after the restart the shot numbers on to
        ' 02 instead of starting again at 01.
        MenuItem(Frm, "DestinationFolderToolStripMenuItem").PerformClick()
        Shoot(Frm)
        Assert.True(File.Exists(Path.Combine(NewDestination, "NEW_02.JPG")))

        ' A prefix naming a folder that does not exist can't be used.
        WhenShown("SaveToSelection", Sub(F)
                                         Ctl(Of TextBox)(F, "TxtFilePrefix").Text = "missing\IMG_"
                                         Click(F, "BtnOK")
                                     End Sub)
        MenuItem(Frm, "DestinationFolderToolStripMenuItem").PerformClick()
        ' The dialog accepts OK as it is. The main window then disables Shoot, and its notice can
        ' take a while to appear, hence the longer wait.
        Assert.False(Enabled(Frm, "BtnShoot"))
        Assert.True(WaitFor(Function() Message(Frm) = "Destionation folder/filename is not valid", 6000))

        ' An empty folder can't be made: not valid either, and the next start says so too.
        WhenShown("SaveToSelection", Sub(F)
                                         ' The prefix goes back to a usable value, so only the
                                         ' empty folder makes the setting invalid.
                                         Ctl(Of TextBox)(F, "TxtDestinationFolder").Text = ""
                                         Ctl(Of TextBox)(F, "TxtFilePrefix").Text = "IMG_"
                                         Click(F, "BtnOK")
                                     End Sub)
        MenuItem(Frm, "DestinationFolderToolStripMenuItem").PerformClick()
        Frm.Close()
        ' The empty folder was stored even though it is invalid, so a fresh start with the same
        ' serial disables Shoot at once.
        Frm = StartMain("350D:5401:Ann")
        Assert.False(Enabled(Frm, "BtnShoot"))
        Assert.Equal("Destionation folder/filename is not valid", Message(Frm))
        Frm.Close()
    End Sub

    <Fact>
    Public Sub BulbSelectionIsOfferedTo350DAndKept()
        Dim Frm As Main = StartMain("5D:5411:Ben")
        Assert.False(MenuItem(Frm, "MIAllowBulbSelection").Enabled)
        Frm.Close()

        ' A 5D gets the item disabled. For the 350D, PerformClick below checks it, which shows it
        ' is enabled there.
        Frm = StartMain("350D:5412:Ann")
        Change(Frm, "PBModeDial", "BtnRight", 3)
        ' Three steps right of the start mode reach a mode whose shutter speed can be written.
        ' Without bulb allowed, BtnFirst stops at 30s.
        Change(Frm, "LblShutterSpeed", "BtnFirst")
        Assert.Equal("30s", Text(Frm, "LblShutterSpeed"))
        MenuItem(Frm, "MIAllowBulbSelection").PerformClick()
        Assert.True(MenuItem(Frm, "MIAllowBulbSelection").Checked)
        ' With bulb allowed, BULB comes before 30s, so BtnFirst now reaches it and the main window
        ' reports bulb mode.
        Click(Frm, "BtnFirst")
        Assert.Equal("BULB", Text(Frm, "LblShutterSpeed"))
        Assert.Equal("BULB Mode is set", Message(Frm))
        Frm.Close()

        Frm = StartMain("350D:5412:Ann")
        Assert.True(MenuItem(Frm, "MIAllowBulbSelection").Checked)
        Change(Frm, "PBModeDial", "BtnRight", 3)
        Change(Frm, "LblShutterSpeed", "BtnFirst")
        Assert.Equal("BULB", Text(Frm, "LblShutterSpeed"))
        Frm.Close()
    End Sub

    <Fact>
    Public Sub AboutShowsTheLibraryAndCameraAndCopies()
        Dim Frm As Main = StartMain("5D:5421:Ben")
        Dim Shown As New Dictionary(Of String, String)
        Dim Copied As String = Nothing
        ' The returned file collects whatever the system opener is given, one line per call.
        Dim Opened As String = LoggingViewer()
        WhenShown("About", Sub(F)
                               ' The texts are copied out while the modal box is open and checked
                               ' only after PerformClick returns.
                               For Each Name As String In {"LblVersion", "LblUsedMemory", "LblCameraName", "LblCameraType", "LblSerialNumber", "LblOwner", "LblFWVersion"}
                                   Shown(Name) = Text(F, Name)
                               Next
                               Dim Owner As Label = Ctl(Of Label)(F, "LblOwner")
                               RightClick(Owner)
                               ' The right-click opens the label's context menu, and its copy item
                               ' then puts the owner's text on the clipboard.
                               Owner.ContextMenuStrip.Items("MICopy").PerformClick()
                               Copied = Clipboard.GetText()
                               Click(F, "LblURL")
                               Click(F, "BtnOk")
                           End Sub)
        MenuItem(Frm, "AboutToolStripMenuItem").PerformClick()
        Assert.Equal("7.02.15", Shown("LblVersion"))
        ' Only the form of the memory figure is checked: a positive whole number followed by
        ' bytes.
        Assert.Matches("^[1-9][0-9]* bytes$", Shown("LblUsedMemory"))
        Assert.Equal("EOS 5D", Shown("LblCameraName"))
        Assert.Equal("5D", Shown("LblCameraType"))
        Assert.Equal("5421", Shown("LblSerialNumber"))
        Assert.Equal("Ben", Shown("LblOwner"))
        Assert.Equal("1.1.1", Shown("LblFWVersion"))
        Assert.Equal("Ben", Copied)
        ' The address goes to the system's browser.
        Assert.True(WaitFor(Function() File.Exists(Opened)))
        ' A single line means the address was handed over once, as one argument.
        Assert.Equal({"http://www.photo-site.example/LorsaRia7"}, File.ReadAllLines(Opened))
        Frm.Close()
    End Sub
End Class
