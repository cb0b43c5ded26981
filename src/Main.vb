Imports System.IO
Imports FenteNia.LorsaRia7

Public Class Main
    Private Delegate Sub DlgInvokeCameraEvent(ByRef CameraEvent As sEvent)

    Private WithEvents Camera As LorsaRia7

    ''' <summary>
    ''' Writable flags indexed by eImgSetting, replaced on every UpdateParameters call that gets
    ''' past its error check; all False until the first such call.
    ''' </summary>
    Private EnabledControls(eImgSetting.ABC_IMGSETTING_COLOR_TEMPERATURE) As Boolean
    ''' <summary>
    ''' Indexed by eImgSetting value. Each control's designer Tag holds the same number (mode dial
    ''' 0, shutter 1 ... colour temperature 13), and ModifiableItems_Click reads it back, so slot,
    ''' Tag and enum must stay aligned. Nothing marks settings that have no control here.
    ''' </summary>
    Private ControlArray As Control()
    Public Const RegistrySectionBase As String = "LorsaRia7"
    Private RegConfig As RegistryConfig
    Private SaveDataValid As Boolean

    ''' <summary>
    ''' SelectedControlIdx is either one of these markers or an eImgSetting value, which indexes
    ''' ControlArray and EnabledControls.
    ''' </summary>
    Private Const cSELIDX_NONE As Integer = -99
    Private Const cSELIDX_SAVETO As Integer = -1
    Private SelectedControlIdx As Integer = cSELIDX_NONE

    Private Enum eMySaveTo
        PCOnly = 0
        PCandCF = 1
    End Enum
    Private CurrentSaveTo As eMySaveTo

    ' generic flags
    Private gIgnoreButtonClicks As Boolean
    Private gShutterOpen As Boolean
    Private gCameraDisconnected As Boolean

    ' Notification area of the screen
    Private gNotificationMsg As String = Nothing


#Region "Form Entry/Exit"
    Private Sub Main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim CameraIndex As UInt32
        Dim CameraMode As eConnectMode
        Dim CameraInfo As sCameraData()

        ' define the ControlArray (the controls to show when a parameter has been selected)
        ControlArray = {PBModeDial, LblShutterSpeed, LblAperture, LblISO, _
                        Nothing, PBMetering, Nothing, PBWhiteBalance, PBPictureQuality, _
                        Nothing, Nothing, PBDriveMode, Nothing, LblColorTemp}

        ' assign a single event handler for all shot parameter change
        AddHandler BtnFirst.Click, AddressOf Button_Click
        AddHandler BtnLeft.Click, AddressOf Button_Click
        AddHandler BtnRight.Click, AddressOf Button_Click
        AddHandler BtnLast.Click, AddressOf Button_Click
        AddHandler BtnShoot.Click, AddressOf Button_Click

        ' check if camera serial number has been specified at start
        If Command.Length > 4 AndAlso Command.Substring(0, 4).ToLower = "/sn=" Then
            ' On a parse failure CameraIndex stays 0. In this mode the number is the serial, not a
            ' list index. The "/sn=" test ignores case and needs at least one character after it.
            UInt32.TryParse(Command.Substring(4), CameraIndex)
            CameraMode = eConnectMode.BySerialNumber
        Else
            CameraInfo = LorsaRia7.GetConnectedCameras()
            ' Nothing means no supported camera was found.
            If IsNothing(CameraInfo) Then
                Me.Show()
                MsgBox("No supported cameras found!", vbExclamation)
                Me.Close()
                Exit Sub
            End If
            If CameraInfo.Length = 1 Then
                CameraMode = eConnectMode.FirstAvailable
            Else
                CameraSelection.ShowSelection(CameraInfo)
                If CameraSelection.DialogResult <> Windows.Forms.DialogResult.OK Then
                    Me.Close()
                    Exit Sub
                End If
                CameraMode = eConnectMode.ByIndex
                CameraIndex = CameraSelection.SelectedIndex
            End If
        End If

        Try
            ' Any exception here is reported as camera not found.
            Camera = New LorsaRia7(CameraMode, CameraIndex)
        Catch
            MsgBox("Camera not found!", vbExclamation)
            Me.Close()
            Exit Sub
        End Try

        ' Ask camera to block until MessageQueue has emptied before 
        ' returning control
        Camera.Options = eOptions.HANDLE_THREAD_BUSY

        ' show camera owner name in StatusStrip
        TSLOwner.Text = Camera.OwnerName

        ' This must run after Options is assigned above. When BULB is allowed it ORs BULB_IN_LIST
        ' into Options, and a later plain assignment would clear it again.
        LoadRegistryConfig()
        ' The save target is not stored, so every start begins with PC only.
        CurrentSaveTo = eMySaveTo.PCOnly
        UpdateSaveTo()
        UpdateBattery(Camera.BatteryStatus)
        UpdateParameters()
        UpdateAllButtonsStatus()
    End Sub


    ' invokes the appropriate event information in

    Private Sub Camera_CameraEvent(ByRef CameraEvent As sEvent) Handles Camera.CameraEvent
        Dim args() As Object = {CameraEvent}
        ' Invoke runs the handler on the UI thread and blocks until it returns. A ByRef argument
        ' does not come back through Invoke, so the event travels in an array and is copied back
        ' below; that is how Handled reaches the camera.
        Me.Invoke(New DlgInvokeCameraEvent(AddressOf InvokeCameraEvent), args)
        ' Without this copy the Handled flag set in InvokeCameraEvent would be lost.
        CameraEvent = args(0)
    End Sub

    Private Sub InvokeCameraEvent(ByRef CameraEvent As sEvent)
        Dim SavedFile As String
        ' Every event is marked handled, including IDs not listed below.
        CameraEvent.Handled = True
        Select Case CameraEvent.EventID

            Case eEventID.ABC_EVENT_SETTINGS_CHANGED
                UpdateParameters()
                UpdateShootingStatus()

            Case eEventID.ABC_EVENT_BATTERY_STATUS_CHANGED
                UpdateBattery(CameraEvent.EventSize)
                ' lock the app in case the battery becomes SHUTDOWN
                If CameraEvent.EventSize <= eBatteryStatus.ABC_BATTERY_LOW Then
                    ' Camera disabled due to battery status
                    ShowNotification("Low Battery!", False)
                    ' Nothing in this form resets gCameraDisconnected, so after a low battery
                    ' report shooting and setting changes stay disabled until restart.
                    gCameraDisconnected = True
                    UpdateAllButtonsStatus()
                End If

            Case eEventID.ABC_EVENT_JPG_READY, eEventID.ABC_EVENT_CR2_READY
                ' shooting has completed; start now downloading image
                gIgnoreButtonClicks = True
                CameraEvent.Handled = True

            Case eEventID.ABC_EVENT_JPG_SAVED, eEventID.ABC_EVENT_CR2_SAVED
                ' image has been saved
                SavedFile = LorsaRia7.GetTextForEvent(CameraEvent)
                ShowNotification("Image saved: " & Path.GetFileName(SavedFile), True)
                ' display image if so desired
                Select Case RegConfig.ViewImageMode
                    Case RegistryConfig.eViewImageMode.DefaultImageViewer
                        ' With JPEGOnly set, only JPEG saves are opened; a raw save is opened only
                        ' when JPEGOnly is off.
                        If (Not RegConfig.JPEGOnly) Or CameraEvent.EventID = eEventID.ABC_EVENT_JPG_SAVED Then
                            ' Opens the file with the program the shell associates with its
                            ' type. Any failure, such as no association, is ignored so the
                            ' saved notice still stands.
                            AssociatedProgram.Open(SavedFile)
                        End If
                End Select
                ' reenable all buttons
                gIgnoreButtonClicks = False
                gShutterOpen = False
                TSLPB.Value = 0
                UpdateAllButtonsStatus()

            Case eEventID.ABC_EVENT_JPG_SAVE_FAILED, eEventID.ABC_EVENT_CR2_SAVE_FAILED
                ' something went wrong
                ShowNotification("Image save failed", True)
                gIgnoreButtonClicks = False
                TSLPB.Value = 0
                gShutterOpen = False
                UpdateAllButtonsStatus()

            Case eEventID.ABC_EVENT_AF_FAILED
                ' AutoFocus has failed
                ShowNotification("AF failed", True)
                gIgnoreButtonClicks = False
                TSLPB.Value = 0
                gShutterOpen = False
                UpdateAllButtonsStatus()

            Case eEventID.ABC_EVENT_DOWNLOADING
                ' during the downnload of the image show the progress
                If CameraEvent.EventSize <> 100 Then
                    ' Stepping one above the target and then back down makes the bar draw the new
                    ' value at once instead of animating toward it. At 100 the extra step is
                    ' skipped, because 101 would exceed the default Maximum of 100 and throw.
                    TSLPB.Value = CameraEvent.EventSize + 1
                End If
                TSLPB.Value = CameraEvent.EventSize

            Case eEventID.ABC_EVENT_CAMERA_DISCONNECTED
                ShowNotification("Camera disconnected", False)
                ' This is the same flag as in the low-battery case and is never cleared, so the
                ' controls stay locked.
                gCameraDisconnected = True
                gShutterOpen = False
                UpdateAllButtonsStatus()

        End Select
    End Sub
#End Region


#Region "Class private functions"
    ' Initializes camera to save pictures on PC in the current directory
    ' Sets RegConfig and updates SaveDataValid

    Private Sub LoadRegistryConfig()
        Dim ImageCounter As UInt32
        Dim FolderValid As Boolean = True
        Dim Subkey As String = RegistrySectionBase & "\" & Camera.SerialNumber.ToString
        ' Settings are kept per camera, under RegistrySectionBase\<serial number>.
        RegConfig = New RegistryConfig(Subkey)

        ' make sure current destination directory exists
        Try
            Directory.CreateDirectory(RegConfig.DestinationFolder)
        Catch ex As Exception
            FolderValid = False
        End Try
        ' CreateDirectory above does nothing for an existing folder and throws for an empty or
        ' invalid path, which then counts as not valid. Folder and prefix are passed as one path
        ' plus the digit count: folder C:\Photos, prefix IMG and 4 digits pass "C:\Photos\IMG"
        ' and 4. The result drives the "not valid" message in UpdateShootingStatus.
        SaveDataValid = FolderValid And Camera.SetSaveFilename(RegConfig.DestinationFolder & "\" & RegConfig.ImagePrefix, RegConfig.NumberOfDigits)

        ImageCounter = Camera.ImageCounter

        ' put camera in "Download and save" mode (default built-in flag)
        Camera.SetDownloadMode(eDownloadMode.SaveToFile)

        ' disable BULB for all cameras except 350D
        If Camera.CameraType = eCameraType.ABCTYPE_350D Then
            If RegConfig.AllowBULB Then
                MIAllowBulbSelection.Checked = True
                ' Called with Nothing arguments to apply BULB_IN_LIST and save the setting, so
                ' that handler must not use sender or e.
                MIAllowBulbSelection_Click(Nothing, Nothing)
            End If
        Else
            MIAllowBulbSelection.Checked = False
            ' Other camera types never get the BULB option; the menu item stays locked off.
            MIAllowBulbSelection.Enabled = False
        End If
    End Sub

    ' Update the image file to a given field
    Private Sub UpdateSaveTo()
        Select Case CurrentSaveTo
            Case eMySaveTo.PCOnly
                PBSaveTo.Image = ILSaveTo.Images(0)
                Camera.SaveTo(eSaveTarget.SaveToPC)
            Case eMySaveTo.PCandCF
                ' Free space is read only when the target is updated, so a card inserted later is
                ' not reflected until the next change.
                If Camera.CFFreeKbytes > 0 Then
                    ' card is inserted we will save to both PC and CF
                    PBSaveTo.Image = ILSaveTo.Images(1)
                Else
                    ' no card is inserted we cannot save to BOTH
                    ' save only to PC
                    PBSaveTo.Image = ILSaveTo.Images(2)
                End If
                ' SaveToBoth is requested even without a card; image 2 only flags that case.
                Camera.SaveTo(eSaveTarget.SaveToBoth)
        End Select
    End Sub

    Private Sub DeselectIfNotEnabled(ByVal SP As eImgSetting)
        ' And evaluates both sides, so EnabledControls must already be filled.
        If Not EnabledControls(SP) And SelectedControlIdx = SP Then
            SelectedControlIdx = cSELIDX_NONE
            DisplayPanel.Invalidate()
        End If
    End Sub

    Private Sub UpdateParameters()
        Dim pn, i As Integer
        Dim st As String
        Dim sp As UInt32()
        Dim ShutterSpeedWritable As Boolean

        ' On a camera error the display keeps its previous values and EnabledControls is not
        ' refreshed.
        If Camera.CameraError <> eErrors.ABC_RETVAL_OK Then Exit Sub

        sp = Camera.AllImgSettings

        ' Paint the panel displaying all parameters and enable only
        ' these parameters which are WRITABLE with the current mode

        EnabledControls = Camera.WritableParams

        ' Update MODE dial mode
        ShutterSpeedWritable = True ' assume it is enabled
        ' The index must follow the key order of ILModeDial in the designer; an unknown code
        ' leaves the picture empty.
        Select Case sp(eImgSetting.ABC_IMGSETTING_MODE_DIAL)
            Case eSPModeDial.ABC_DIALMODE_AUTO
                pn = 0
            Case eSPModeDial.ABC_DIALMODE_PROGRAM
                pn = 1
            Case eSPModeDial.ABC_DIALMODE_Tv
                pn = 2
            Case eSPModeDial.ABC_DIALMODE_Av
                pn = 3
            Case eSPModeDial.ABC_DIALMODE_MANUAL
                pn = 4
            Case eSPModeDial.ABC_DIALMODE_A_DEP
                pn = 5
            Case eSPModeDial.ABC_DIALMODE_PORTRAIT
                pn = 6
            Case eSPModeDial.ABC_DIALMODE_LANDSCAPE
                pn = 7
            Case eSPModeDial.ABC_DIALMODE_CLOSEUP
                pn = 8
            Case eSPModeDial.ABC_DIALMODE_SPORTS
                pn = 9
            Case eSPModeDial.ABC_DIALMODE_NIGHT_PORTRAIT
                pn = 10
            Case eSPModeDial.ABC_DIALMODE_NO_FLASH
                pn = 11
            Case eSPModeDial.ABC_DIALMODE_BULB
                pn = 12
                ShutterSpeedWritable = False
            Case Else
                pn = -1
        End Select

        If pn = -1 Then
            PBModeDial.Image = Nothing
        Else
            PBModeDial.Image = ILModeDial.Images(pn)
        End If

        ' D1 Update WhiteBalance
        Select Case sp(eImgSetting.ABC_IMGSETTING_WHITE_BALANCE)
            Case eSPWhiteBalance.ABC_WB_AUTO
                pn = 0
            Case eSPWhiteBalance.ABC_WB_DAY_LIGHT
                pn = 1
            Case eSPWhiteBalance.ABC_WB_CLOUDY
                pn = 2
            Case eSPWhiteBalance.ABC_WB_TUNGSTEN
                pn = 3
            Case eSPWhiteBalance.ABC_WB_FLUORESCENT
                pn = 4
            Case eSPWhiteBalance.ABC_WB_FLASH
                pn = 5
            Case eSPWhiteBalance.ABC_WB_CUSTOM
                pn = 6
            Case eSPWhiteBalance.ABC_WB_SHADE
                pn = 7
            Case eSPWhiteBalance.ABC_WB_K
                pn = 8
            Case Else
                pn = -1
        End Select

        If pn = -1 Then
            PBWhiteBalance.Image = Nothing
        Else
            If Not EnabledControls(eImgSetting.ABC_IMGSETTING_WHITE_BALANCE) Then
                ' ILWhiteBalance holds nine black images followed by the same nine in gray, so +9
                ' picks the gray look for a read-only setting. For example, Shade maps to 7 in
                ' black or 16 in gray. Value 7 has no entry and shows nothing.
                pn = pn + 9
            End If
            PBWhiteBalance.Image = ILWhiteBalance.Images(pn)
        End If

        DeselectIfNotEnabled(eImgSetting.ABC_IMGSETTING_WHITE_BALANCE)

        If sp(eImgSetting.ABC_IMGSETTING_WHITE_BALANCE) <> eSPWhiteBalance.ABC_WB_K Then
            LblColorTemp.Text = ""
        Else
            LblColorTemp.Text = sp(eImgSetting.ABC_IMGSETTING_COLOR_TEMPERATURE)
        End If

        DeselectIfNotEnabled(eImgSetting.ABC_IMGSETTING_COLOR_TEMPERATURE)


        ' D2 Update MeteringMode
        Select Case sp(eImgSetting.ABC_IMGSETTING_METERING)
            Case eSPMetering.ABC_METERING_EVALUATIVE
                pn = 0
            Case eSPMetering.ABC_METERING_PARTIAL
                pn = 1
            Case eSPMetering.ABC_METERING_CENTER_WEIGHTED
                pn = 2
            Case eSPMetering.ABC_METERING_SPOT
                pn = 3
            Case Else
                pn = -1
        End Select

        If pn = -1 Then
            PBMetering.Image = Nothing
        Else
            If Not EnabledControls(eImgSetting.ABC_IMGSETTING_METERING) Then
                ' ILMetering holds four black images then four gray ones; +4 selects gray when
                ' metering is not writable.
                pn = pn + 4
            End If
            PBMetering.Image = ILMetering.Images(pn)
        End If

        DeselectIfNotEnabled(eImgSetting.ABC_IMGSETTING_METERING)


        ' D3 - D4 Update Picture setting
        Select Case sp(eImgSetting.ABC_IMGSETTING_PICTURE_QUALITY)
            Case eSPPictureQuality.ABC_PICTUREQUALITY_L_FINE
                pn = 0
            Case eSPPictureQuality.ABC_PICTUREQUALITY_L_NORMAL
                pn = 1
            Case eSPPictureQuality.ABC_PICTUREQUALITY_M_FINE
                pn = 2
            Case eSPPictureQuality.ABC_PICTUREQUALITY_M_NORMAL
                pn = 3
            Case eSPPictureQuality.ABC_PICTUREQUALITY_S_FINE
                pn = 4
            Case eSPPictureQuality.ABC_PICTUREQUALITY_S_NORMAL
                pn = 5
            Case eSPPictureQuality.ABC_PICTUREQUALITY_RAW_L_FINE
                pn = 6
            Case eSPPictureQuality.ABC_PICTUREQUALITY_RAW_L_NORMAL
                pn = 7
            Case eSPPictureQuality.ABC_PICTUREQUALITY_RAW_M_FINE
                pn = 8
            Case eSPPictureQuality.ABC_PICTUREQUALITY_RAW_M_NORMAL
                pn = 9
            Case eSPPictureQuality.ABC_PICTUREQUALITY_RAW_S_FINE
                pn = 10
            Case eSPPictureQuality.ABC_PICTUREQUALITY_RAW_S_NORMAL
                pn = 11
            Case eSPPictureQuality.ABC_PICTUREQUALITY_RAW
                pn = 12
            Case Else
                pn = -1
        End Select

        If pn = -1 Then
            PBPictureQuality.Image = Nothing
        Else
            PBPictureQuality.Image = ILPictureQuality.Images(pn)
        End If

        DeselectIfNotEnabled(eImgSetting.ABC_IMGSETTING_PICTURE_QUALITY)


        ' D7 Update Shutter speed
        ' show them without the "1/" part
        If EnabledControls(eImgSetting.ABC_IMGSETTING_SHUTTER_SPEED) Then
            st = LorsaRia7.ShotParamToText(eImgSetting.ABC_IMGSETTING_SHUTTER_SPEED, sp(eImgSetting.ABC_IMGSETTING_SHUTTER_SPEED))
            ' For example, "1/250" is shown as "250"; other texts are kept as they are.
            If st.Substring(0, 2) = "1/" Then st = st.Substring(2)
        Else
            st = ""
        End If
        LblShutterSpeed.Text = st

        DeselectIfNotEnabled(eImgSetting.ABC_IMGSETTING_SHUTTER_SPEED)

        ' D8 Update AV
        If EnabledControls(eImgSetting.ABC_IMGSETTING_APERTURE) Then
            st = "F/" & LorsaRia7.ShotParamToText(eImgSetting.ABC_IMGSETTING_APERTURE, sp(eImgSetting.ABC_IMGSETTING_APERTURE))
        Else
            st = ""
        End If
        LblAperture.Text = st

        DeselectIfNotEnabled(eImgSetting.ABC_IMGSETTING_APERTURE)

        ' D46 Update ISO
        If EnabledControls(eImgSetting.ABC_IMGSETTING_ISO) Then
            st = LorsaRia7.ShotParamToText(eImgSetting.ABC_IMGSETTING_ISO, sp(eImgSetting.ABC_IMGSETTING_ISO))
        Else
            ' A non-writable ISO is shown as "Auto" rather than blanked like shutter speed and
            ' aperture.
            st = "Auto"
        End If
        LblISO.Text = st

        DeselectIfNotEnabled(eImgSetting.ABC_IMGSETTING_ISO)

        ' D39 Update drive mode
        Select Case sp(eImgSetting.ABC_IMGSETTING_DRIVE_MODE)
            Case eSPDriveMode.ABC_DRIVEMODE_SINGLE
                i = 0
            Case eSPDriveMode.ABC_DRIVEMODE_CONTINUOUS
                i = 1
            Case eSPDriveMode.ABC_DRIVEMODE_SELF_TIMER
                i = 2
            Case Else
                i = -1
        End Select

        If i = -1 Then
            PBDriveMode.Image = Nothing
        Else
            PBDriveMode.Image = ILDriveMode.Images(i)
        End If

        DeselectIfNotEnabled(eImgSetting.ABC_IMGSETTING_DRIVE_MODE)

        ' D20 i_Value Update avaliable shot
        i = Camera.RemainingShots()
        ' Capped so the count fits the three-digit label.
        If i > 999 Then i = 999
        LblAvailableShot.Text = i.ToString

        ' set change buttons enable/disable
        EnableDisableChangeButtons()

        ' These labels start hidden in the designer and appear only after the first call that gets
        ' past the error check. Shutter speed stays hidden in Bulb mode.
        LblShutterSpeed.Visible = ShutterSpeedWritable
        LblAperture.Visible = True
        LblAvailableShot.Visible = True
        LblISO.Visible = True
        LblColorTemp.Visible = True
    End Sub

    Private Sub UpdateBattery(ByVal BattSts As eBatteryStatus)
        Dim i As Integer
        Select Case BattSts
            Case eBatteryStatus.ABC_BATTERY_NORMAL
                i = 0
            Case eBatteryStatus.ABC_BATTERY_LOW, eBatteryStatus.ABC_BATTERY_WEAK, eBatteryStatus.ABC_BATTERY_LB
                i = 1
            Case Else
                i = -1
        End Select

        If i = -1 Then
            PBBattery.Image = Nothing
        Else
            PBBattery.Image = ILBattery.Images(i)
        End If
    End Sub

    Private OldError As eErrors
    ' This updates the info about Shooting only
    Private Sub UpdateShootingStatus()
        Dim ErrorMsg As String = ""

        Select Case Camera.CameraError
            Case eErrors.ABC_RETVAL_OK
                ErrorMsg = ""
            Case eErrors.ABC_RETVAL_BUSY
                ' Camera is busy send again a status read (to consume the status message)
                ErrorMsg = "Camera is BUSY!"
                ' TmrBusy then polls every 500 ms until the camera stops reporting busy.
                TmrBusy.Enabled = True
            Case Else
                ErrorMsg = "Camera error " & Camera.CameraError.ToString
        End Select

        ' If something changes in the error status, redraw display panel
        If OldError <> Camera.CameraError Then
            ' The selection frame is hidden while an error is present, so the panel must repaint
            ' whenever the error changes.
            DisplayPanel.Invalidate()
            OldError = Camera.CameraError
        End If

        ' Generic camera status
        If ErrorMsg.Length = 0 And Not SaveDataValid Then
            ErrorMsg = "Destionation folder/filename is not valid"
        End If

        If ErrorMsg.Length = 0 And Not gCameraDisconnected Then
            Select Case Camera.IsShootAllowed
                ' any reason which prevents shooting shoud be put here with higher priority
                Case eShootingDeniedReason.BULB
                    ErrorMsg = "BULB Mode is set"
                Case eShootingDeniedReason.MIRROR_LOCK
                    ErrorMsg = "Mirror Lock is enabled"
                Case eShootingDeniedReason.SELF_TIMER
                    ErrorMsg = "Self-timer is active"
            End Select
        End If

        ' Enable the shooting button only if it is allowed and if 
        ' the camera is not shooting
        If Not IsNothing(gNotificationMsg) Then
            ' A notification outranks any error message in the label but has no effect on whether
            ' Shoot is enabled.
            PBLabel.Text = gNotificationMsg
            PBWarning.Visible = True
            PBLabel.Visible = True
        ElseIf ErrorMsg.Length > 0 Then
            PBLabel.Text = ErrorMsg
            PBWarning.Visible = True
            PBLabel.Visible = True
        Else
            PBWarning.Visible = False
            PBLabel.Visible = False
        End If

        ' Shoot needs no error message, no shot in progress and a connected camera.
        If ErrorMsg.Length = 0 And Not gShutterOpen And Not gCameraDisconnected Then
            BtnShoot.Enabled = True
        Else
            BtnShoot.Enabled = False
        End If
    End Sub

    Private Sub UpdateAllButtonsStatus()
        UpdateShootingStatus()
        DisplayPanel.Invalidate()
        EnableDisableChangeButtons()
    End Sub

    ' Show a notification message in the PBLabel and start a clear timer
    Private Sub ShowNotification(ByVal Notification As String, ByVal StartTimer As Boolean)
        gNotificationMsg = Notification
        ' With StartTimer False the message stays until another notification replaces it; low
        ' battery and disconnect use this. Otherwise the timer clears it after 5000 ms.
        TmrNotification.Enabled = StartTimer
        UpdateShootingStatus()
    End Sub

    ' Clear the ShowNotification message
    Private Sub TmrNotification_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TmrNotification.Tick
        gNotificationMsg = Nothing
        UpdateShootingStatus()
        TmrNotification.Enabled = False
    End Sub

    ' Paint the attenction box around a selected item
    Private Sub DisplayPanel_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles DisplayPanel.Paint

        Dim SelIdx As Integer = SelectedControlIdx

        ' Camera may still be Nothing if the panel paints before a camera has been created.
        If gShutterOpen Or (Not IsNothing(Camera) AndAlso (Camera.CameraError <> eErrors.ABC_RETVAL_OK)) Then
            SelIdx = cSELIDX_NONE
        End If

        Dim obj As Control
        Select Case SelIdx
            Case Is >= 0
                ' A selection on a setting that became read-only is kept but not drawn.
                If Not EnabledControls(SelIdx) Then
                    obj = Nothing
                Else
                    obj = ControlArray(SelIdx)
                End If
            Case cSELIDX_SAVETO
                obj = PBSaveTo
            Case Else
                obj = Nothing
        End Select

        If IsNothing(obj) Then Exit Sub

        ' DISPLAY the selected control (by drawing a rectangle around it)
        Dim rect As New Rectangle(obj.Location, obj.Size)
        ' The control is a child of DisplayPanel, so its Location is already in panel coordinates.
        ' Filling a rectangle 4 pixels larger on each side behind it leaves a 4-pixel black frame
        ' around the control.
        rect.Inflate(4, 4)
        e.Graphics.FillRectangle(Brushes.Black, rect)
    End Sub


    Private Sub EnableDisableChangeButtons()
        Dim SelectedValue As UInt32
        Dim ValueList As UInt32()
        Dim SelIdx As Integer = SelectedControlIdx

        ' if the camera is shooting no changes are allowed
        If gShutterOpen Or Camera.CameraError <> eErrors.ABC_RETVAL_OK Or gCameraDisconnected Then
            SelIdx = cSELIDX_NONE
        End If

        Select Case SelIdx
            ' disnable ALL buttons
            Case cSELIDX_NONE
                BtnFirst.Enabled = False
                BtnLeft.Enabled = False
                BtnRight.Enabled = False
                BtnLast.Enabled = False

                ' select PC or CF card(s) for storage
            Case cSELIDX_SAVETO
                BtnFirst.Enabled = False
                ' Save-to has two states: Left goes back to PC only, Right goes to PC and card.
                BtnLeft.Enabled = (CurrentSaveTo = eMySaveTo.PCandCF)
                BtnRight.Enabled = (CurrentSaveTo = eMySaveTo.PCOnly)
                BtnLast.Enabled = False

                ' picture quality only moves to the previous or next value
            Case eImgSetting.ABC_IMGSETTING_PICTURE_QUALITY
                ' Quality is stepped with PreviousValue/NextValue in iChangeParameter, so both
                ' arrows stay enabled and First/Last are never offered.
                BtnFirst.Enabled = False
                BtnLeft.Enabled = True
                BtnRight.Enabled = True
                BtnLast.Enabled = False

                ' adjusts value for selected parameter
            Case Else
                ValueList = Camera.ShotParamValueList(SelIdx)

                If Not IsNothing(ValueList) Then
                    SelectedValue = Camera.ShotParam(SelIdx)
                    ' BULB is tested the same way in iChangeParameter; both checks must use the
                    ' same value.
                    If SelIdx = eImgSetting.ABC_IMGSETTING_SHUTTER_SPEED And _
                       SelectedValue = eSPShutterSpeed3.ABC_SHUTTERSPEED3_BULB And _
                       Not MIAllowBulbSelection.Checked Then
                        ' If Bulb is the selected shutter speed and BULB mode
                        ' is forbidden then allow ONLY the change to the previous value
                        BtnFirst.Enabled = False
                        BtnLeft.Enabled = False
                        BtnRight.Enabled = True
                        BtnLast.Enabled = True
                    Else
                        ' normal mode of operation
                        If ValueList(0) = SelectedValue Then
                            BtnFirst.Enabled = False
                            BtnLeft.Enabled = False
                        Else
                            BtnFirst.Enabled = True
                            BtnLeft.Enabled = True
                        End If

                        If ValueList(ValueList.Length - 1) = SelectedValue Then
                            BtnRight.Enabled = False
                            BtnLast.Enabled = False
                        Else
                            BtnRight.Enabled = True
                            BtnLast.Enabled = True
                        End If
                    End If
                Else
                    ' With no value list at all, every button is enabled.
                    BtnFirst.Enabled = True
                    BtnLeft.Enabled = True
                    BtnRight.Enabled = True
                    BtnLast.Enabled = True
                End If
        End Select
    End Sub

#End Region

#Region "Control Events"

    Private Sub ModifiableItems_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LblShutterSpeed.Click, LblISO.Click, LblColorTemp.Click, LblAperture.Click, PBWhiteBalance.Click, PBMetering.Click, PBPictureQuality.Click, PBDriveMode.Click, PBModeDial.Click
        ' Tag is a numeric string converted through late binding; it must equal the control's
        ' eImgSetting value.
        Dim SP As eImgSetting = sender.tag()
        If EnabledControls(SP) Then
            SelectedControlIdx = SP
            DisplayPanel.Invalidate()
            EnableDisableChangeButtons()
        End If
    End Sub

    Private Sub PBSaveTo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PBSaveTo.Click
        SelectedControlIdx = cSELIDX_SAVETO
        DisplayPanel.Invalidate()
        EnableDisableChangeButtons()
    End Sub

#Region "Buttons events"
    Private Sub Button_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles BtnFirst.Paint, BtnRight.Paint, BtnLeft.Paint, BtnShoot.Paint, BtnLast.Paint
        ' round button handler

        ' get a round Region object
        Dim region As Drawing2D.GraphicsPath = New Drawing2D.GraphicsPath()
        ' Tag holds the circle diameter in pixels. Example: width 39 and Tag 29 give x = 5 and a
        ' circle from 5 to 34. x is reused as the top, so buttons must be square.
        Dim radius As Integer = CInt(sender.tag())

        ' we create a new ellipse to the region .. ellipse of what? region! xD 
        Dim x As Integer = CInt((sender.width - radius) / 2)
        region.AddEllipse(x, x, radius, radius)

        ' add this pie to the region & defining the button region now as an ellipse
        sender.Region = New Region(region)
    End Sub

    Private Sub Button_PreviewKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles BtnFirst.PreviewKeyDown, BtnLeft.PreviewKeyDown, BtnRight.PreviewKeyDown, BtnShoot.PreviewKeyDown, _
                    BtnLast.PreviewKeyDown
        If (e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Space) And Not gIgnoreButtonClicks Then
            ' the button should act pushed while clicked
            sender.ImageIndex = 1
        End If
    End Sub

    Private Sub Button_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BtnFirst.MouseDown, BtnLeft.MouseDown, BtnRight.MouseDown, BtnShoot.MouseDown, BtnLast.MouseDown
        ' the button should act pushed while clicked
        If Not gIgnoreButtonClicks Then sender.ImageIndex = 1
    End Sub

    ''' <summary>
    ''' Added with AddHandler in Main_Load, so it runs after the Handles-wired click handlers. The
    ''' normal image comes back only once the action is done.
    ''' </summary>
    Private Sub Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' when any button is clicked, 
        sender.ImageIndex = 0
    End Sub

    Private Sub iChangeParameter(ByVal ChangeType As eSetType, ByVal ChangeValue As Integer)
        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor

        ' perform the actual parameter change
        Select Case SelectedControlIdx
            Case cSELIDX_SAVETO
                ' Any value other than -1 selects PC and card; only Left (-1) and Right (1) are
                ' enabled for this selection.
                If ChangeValue = -1 Then
                    CurrentSaveTo = eMySaveTo.PCOnly
                Else
                    CurrentSaveTo = eMySaveTo.PCandCF
                End If
                UpdateSaveTo()
                EnableDisableChangeButtons()

            Case cSELIDX_NONE
                ' nothing selected, nothing to change

            Case eImgSetting.ABC_IMGSETTING_PICTURE_QUALITY
                If ChangeValue = -1 Then
                    Camera.SetImgSetting(SelectedControlIdx, eSetType.PreviousValue, 0)
                Else
                    Camera.SetImgSetting(SelectedControlIdx, eSetType.NextValue, 0)
                End If
                UpdateParameters()
                UpdateShootingStatus()
                EnableDisableChangeButtons()

            Case Else
                ' This pairs with EnableDisableChangeButtons, which enables only Right and Last in
                ' this case; stepping right becomes a jump to the first value.
                If SelectedControlIdx = eImgSetting.ABC_IMGSETTING_SHUTTER_SPEED _
                    AndAlso Not MIAllowBulbSelection.Checked _
                    AndAlso ChangeType = eSetType.Change _
                    AndAlso ChangeValue = 1 _
                    AndAlso Camera.ShotParam(eImgSetting.ABC_IMGSETTING_SHUTTER_SPEED) = eSPShutterSpeed3.ABC_SHUTTERSPEED3_BULB Then
                    ' if the change is from maximum (BULB) to the first value available
                    ChangeType = eSetType.First
                    ChangeValue = 0
                End If
                Camera.SetImgSetting(SelectedControlIdx, ChangeType, ChangeValue)
                UpdateParameters()
                UpdateShootingStatus()
                EnableDisableChangeButtons()
        End Select

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
    End Sub


    Private Sub BtnBegin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFirst.Click
        If Not gIgnoreButtonClicks Then iChangeParameter(eSetType.First, 0) ' Put camera in the FIRST value set
    End Sub

    Private Sub BtnLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLeft.Click
        If Not gIgnoreButtonClicks Then iChangeParameter(eSetType.Change, -1) ' Put camera in the PREVIOUS value set
    End Sub

    Private Sub BtnRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRight.Click
        If Not gIgnoreButtonClicks Then iChangeParameter(eSetType.Change, 1) ' Put camera in the NEXT value set
    End Sub

    Private Sub BtnEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLast.Click
        If Not gIgnoreButtonClicks Then iChangeParameter(eSetType.Last, 0) ' Put camera in the LAST value set
    End Sub

#End Region


#Region "Main Menu events"

#Region "FILE menu"

    Private Sub DestinationFolderToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DestinationFolderToolStripMenuItem.Click
        Dim SSD As New SaveToSelection

        SSD.ShowSelection(Me, RegConfig)
        If SSD.DialogResult <> DialogResult.OK Then Exit Sub

        ' if everything goes well then reload camera parameters and verify if
        ' camera is ready to save the images
        LoadRegistryConfig()
        ' LoadRegistryConfig rereads this camera's settings and sets SaveDataValid again, which
        ' this call turns into the status message.
        UpdateShootingStatus()
    End Sub

#End Region

#Region "Options menu"
    Private Sub MIAllowBulbSelection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MIAllowBulbSelection.Click
        If MIAllowBulbSelection.Checked Then
            ' Options is a bit set. OR adds BULB_IN_LIST, and And Not removes only that bit, so
            ' HANDLE_THREAD_BUSY stays in place. The choice is saved at once.
            Camera.Options = Camera.Options Or eOptions.BULB_IN_LIST
            RegConfig.AllowBULB = True
        Else
            Camera.Options = Camera.Options And Not eOptions.BULB_IN_LIST
            RegConfig.AllowBULB = False
        End If
        RegConfig.Save()
        EnableDisableChangeButtons()
    End Sub
#End Region

#End Region

#Region "Shoot Button"
    Private Sub BtnShoot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnShoot.Click
        If Not gIgnoreButtonClicks Then
            ' DO SHOOTING
            Camera.Shoot()
            ' The flags are set only when Shoot reports OK. The saved, failed-save, AF-failure and
            ' disconnect events clear the shutter flag again.
            If Camera.CameraError = eErrors.ABC_RETVAL_OK Then
                ' disable focus button and other shoot button
                gIgnoreButtonClicks = True
                gShutterOpen = True
            End If

            UpdateAllButtonsStatus()
        End If
    End Sub
#End Region


#Region "Camera busy timer"
    ' Timer to check di the camera is busy
    Private Sub TmrBusy_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TmrBusy.Tick
        ' While a shot is in progress the tick does nothing, but the timer keeps running.
        If Not gIgnoreButtonClicks Then
            Dim i As eErrors

            ' This is a trick to cause the allimgsettings and the waypoints to be updated anyway
            i = Camera.ShotParam(eImgSetting.ABC_IMGSETTING_MODE_DIAL)
            If Camera.CameraError <> eErrors.ABC_RETVAL_BUSY Then
                TmrBusy.Enabled = False
                UpdateParameters()
                UpdateAllButtonsStatus()
            End If
        End If
    End Sub

#End Region

#Region "Tools Menu and About Menu"

#Region "About Menu"

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        About.ShowAbout(Me, Camera)
    End Sub

#End Region

#End Region

#End Region

End Class
