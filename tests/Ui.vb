Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the program's forms as a user would: the camera stand-in's settings in the environment,
''' controls found by name, clicks through them, the message loop pumped while events arrive.
''' tests/run.sh starts them with HOME in a fresh folder, where Mono keeps the settings.
''' </summary>
Public Module Ui
    ''' <summary>Sets the stand-in's settings (pairs of name and value) and opens Main.</summary>
    Public Function StartMain(ByVal Cameras As String, ParamArray Settings() As String) As Main
        For Each Name As String In {"LORSARIA7_CARD_KB", "LORSARIA7_BATTERY", "LORSARIA7_AF_FAIL", "LORSARIA7_BUSY_MS"}
            Environment.SetEnvironmentVariable(Name, Nothing)
        Next
        Environment.SetEnvironmentVariable("LORSARIA7_CAMERAS", Cameras)
        For i As Integer = 0 To Settings.Length - 1 Step 2
            Environment.SetEnvironmentVariable(Settings(i), Settings(i + 1))
        Next
        Dim Frm As New Main
        Frm.Show()
        Pump(100)
        Return Frm
    End Function

    ''' <summary>A new empty folder.</summary>
    Public Function NewFolder() As String
        Dim Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(Folder)
        Return Folder
    End Function

    ''' <summary>Stores a camera's destination folder as the program does, the viewer off.</summary>
    Public Sub Configure(ByVal Serial As Integer, ByVal Folder As String)
        Dim Cfg As New RegistryConfig(Main.RegistrySectionBase & "\" & Serial)
        Cfg.DestinationFolder = Folder
        Cfg.ViewImageMode = RegistryConfig.eViewImageMode.DoNotShow
        Cfg.Save()
    End Sub

    ''' <summary>Puts an xdg-open on PATH that only logs what it is given; returns the log's path.</summary>
    Public Function LoggingViewer() As String
        Dim Viewer As String = NewFolder()
        File.WriteAllText(Path.Combine(Viewer, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" >> " & Viewer & "/opened" & vbLf)
        Process.Start("chmod", "+x " & Path.Combine(Viewer, "xdg-open")).WaitForExit()
        Environment.SetEnvironmentVariable("PATH", Viewer & ":" & Environment.GetEnvironmentVariable("PATH"))
        Return Path.Combine(Viewer, "opened")
    End Function

    Public Function Ctl(Of T As Control)(ByVal Frm As Form, ByVal Name As String) As T
        Return CType(Frm.Controls.Find(Name, True)(0), T)
    End Function

    Public Function MenuItem(ByVal Frm As Form, ByVal Name As String) As ToolStripMenuItem
        For Each Top As ToolStripMenuItem In Ctl(Of MenuStrip)(Frm, "MS1").Items
            If Top.Name = Name Then Return Top
            For Each Item As ToolStripItem In Top.DropDownItems
                If Item.Name = Name Then Return CType(Item, ToolStripMenuItem)
            Next
        Next
        Return Nothing
    End Function

    Public Function Text(ByVal Frm As Form, ByVal Name As String) As String
        Return Ctl(Of Control)(Frm, Name).Text
    End Function

    Public Function Enabled(ByVal Frm As Form, ByVal Name As String) As Boolean
        Return Ctl(Of Control)(Frm, Name).Enabled
    End Function

    ''' <summary>The notification or error line under the display, "" when hidden.</summary>
    Public Function Message(ByVal Frm As Form) As String
        Dim Lbl As Label = Ctl(Of Label)(Frm, "PBLabel")
        Return If(Lbl.Visible, Lbl.Text, "")
    End Function

    ''' <summary>A user's click: only on an enabled control.</summary>
    Public Sub Click(ByVal Frm As Form, ByVal Name As String)
        Dim C As Control = Ctl(Of Control)(Frm, Name)
        Assert.True(C.Enabled, Name & " is disabled")
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(C, {EventArgs.Empty})
        Pump(20)
    End Sub

    ''' <summary>A right-click: the control's context menu opens on it.</summary>
    Public Sub RightClick(ByVal C As Control)
        Dim WM_CONTEXTMENU As Integer = &H7B
        GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(C, {System.Windows.Forms.Message.Create(C.Handle, WM_CONTEXTMENU, C.Handle, New IntPtr(-1))})
        Pump(20)
    End Sub

    ''' <summary>Clicks a setting on the display, then a change button the given number of times.</summary>
    Public Sub Change(ByVal Frm As Form, ByVal Setting As String, ByVal Button As String, Optional ByVal Times As Integer = 1)
        Click(Frm, Setting)
        For i As Integer = 1 To Times
            Click(Frm, Button)
        Next
    End Sub

    ''' <summary>The state of First, Left, Right and Last, e.g. "0011".</summary>
    Public Function Buttons(ByVal Frm As Form) As String
        Dim S As String = ""
        For Each Name As String In {"BtnFirst", "BtnLeft", "BtnRight", "BtnLast"}
            S &= If(Enabled(Frm, Name), "1", "0")
        Next
        Return S
    End Function

    ''' <summary>True when the display draws its black selection frame beside the control.</summary>
    Public Function Framed(ByVal Frm As Form, ByVal Name As String) As Boolean
        Dim Panel As Panel = Ctl(Of Panel)(Frm, "DisplayPanel")
        Dim C As Control = Ctl(Of Control)(Frm, Name)
        Dim Border As Integer = (Panel.Width - Panel.ClientSize.Width) \ 2
        Using Bmp As New Drawing.Bitmap(Panel.Width, Panel.Height)
            Panel.DrawToBitmap(Bmp, New Drawing.Rectangle(0, 0, Panel.Width, Panel.Height))
            Dim Px As Drawing.Color = Bmp.GetPixel(C.Left - 2 + Border, C.Top + C.Height \ 2 + Border)
            Return Px.R = 0 AndAlso Px.G = 0 AndAlso Px.B = 0
        End Using
    End Function

    ''' <summary>Clicks Shoot and pumps until the shot's events have been handled.</summary>
    Public Sub Shoot(ByVal Frm As Form)
        Click(Frm, "BtnShoot")
        Assert.True(WaitFor(Function() Enabled(Frm, "BtnShoot") OrElse (Message(Frm) <> "" AndAlso Not Message(Frm).StartsWith("Image saved"))), "the shot did not end")
        Pump(300)
    End Sub

    Public Sub Pump(ByVal Milliseconds As Integer)
        Dim Until As DateTime = DateTime.Now.AddMilliseconds(Milliseconds)
        Do
            Application.DoEvents()
            Thread.Sleep(5)
        Loop While DateTime.Now < Until
    End Sub

    Public Function WaitFor(ByVal Condition As Func(Of Boolean), Optional ByVal Milliseconds As Integer = 5000) As Boolean
        Dim Until As DateTime = DateTime.Now.AddMilliseconds(Milliseconds)
        Do
            Application.DoEvents()
            If Condition() Then Return True
            Thread.Sleep(5)
        Loop While DateTime.Now < Until
        Return False
    End Function

    ''' <summary>
    ''' Runs Action on the next form whose type name contains TypeName once it shows, from a timer
    ''' of the message loop that a modal dialog keeps running.
    ''' </summary>
    Public Sub WhenShown(ByVal TypeName As String, ByVal Action As Action(Of Form))
        Dim Tmr As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler Tmr.Tick, Sub()
                                 For Each F As Form In Application.OpenForms
                                     If F.GetType().Name.Contains(TypeName) AndAlso F.Visible Then
                                         Tmr.Stop()
                                         Action(F)
                                         Exit For
                                     End If
                                 Next
                             End Sub
        Tmr.Start()
    End Sub

    ''' <summary>Closes the next message box and gives back its text.</summary>
    Public Function AnswerMessageBox() As Func(Of String)
        Dim Shown As String = Nothing
        WhenShown("MessageBox", Sub(F)
                                    Shown = CStr(F.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(F))
                                    F.Close()
                                End Sub)
        Return Function() Shown
    End Function
End Module
