Imports System.Runtime.InteropServices

Public Class LorsaRia7
    Implements IDisposable

    ''' <summary>
    ''' Resolved by the Windows loader when the first import is called. Every declaration below uses
    ''' this name.
    ''' </summary>
    Private Const DLL As String = "LorsaRia7.dll"

    ''' <summary>
    ''' Zero means not connected. Dispose sets it back to zero.
    ''' </summary>
    Private CameraHandle As IntPtr = IntPtr.Zero
    Private Disposed As Boolean


#Region " Declarations "

    ''' <summary>
    ''' Field order and sizes must match the record the library passes to the callback.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)>
    Private Structure sEventInternal
        Public EventID As eEventID
        Public EventSize As UInt32
        Public EventPtr As IntPtr
    End Structure
    ''' <summary>
    ''' Handled exists only for managed handlers. This structure is never passed to the library.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)>
    Public Structure sEvent
        Public EventID As eEventID
        Public EventSize As UInt32
        Public EventPtr As IntPtr
        Public Handled As Boolean
    End Structure

    ' ReSharper disable once InconsistentNaming
    Private Delegate Function ABC_NOTIFICATION_CB(ByVal CameraHandle As IntPtr, ByRef ABCEventInternal As sEventInternal) As Integer

    ''' <summary>
    ''' ByRef lets handlers write Handled back into the same sEvent the callback inspects. With
    ''' several handlers, the last value written is the one returned to native code.
    ''' </summary>
    Public Event CameraEvent(ByRef CameraEvent As sEvent)

    ''' <summary>
    ''' UNKNOWN and ALL share the value 0, so ToString on a 0 value may return either name.
    ''' </summary>
    Public Enum eCameraType As Byte
        ABCTYPE_UNKNOWN = 0     'to be used when constructing a camera filter
        ABCTYPE_ALL = 0         'to be used when constructing a camera filter
        ABCTYPE_350D = 1        'EOS Digital Rebel XT, DIGITAL IXUS - IXY DIGITAL
        ABCTYPE_5D = 2          'EOS Digital 5D - EOS Digital 30D - EOS-1D Mark II N EOS-1D Mark III - EOS-1Ds Mark II() - EOS-1Ds Mark III() - POWERSHOT G9
    End Enum

    'Custom function IDs
    Public Enum eCustomFunction As Integer
        ABC_CF_SETBUTTON_FUNCT = &HAB0000          '   //--1-- Set button function
        ABC_CF_LONGEXP_NOISE_RED = &HAB0001        '   //--2-- Long exp. noise reduction
        ABC_CF_FLASH_SYNC = &HAB0002               '   //--3-- Flash sync. speed in Av mode
        ABC_CF_SHUTTER_AE_LOCK_BTN = &HAB0003      '   //--5-- Shutter/AE lock button
        ABC_CF_AF_ASSIST_BEAM = &HAB0004           '   //--6-- AF-assist beam firing
        ABC_CF_EXP_LEVEL_INCREMENT = &HAB0005      '   //--7-- Exposure level increments
        ABC_CF_FLASH_FIRING = &HAB0006             '   //--10-- Flash firing
        ABC_CF_ISO_EXPANSION = &HAB0007            '   //--11-- ISO expansion
        ABC_CF_AEB_SEQUENCE = &HAB0008             '   //--13-- AEB sequence/auto cancellation
        ABC_CF_SUPERIMPOSED_DISPLAY = &HAB0009     '   //--14-- Superimposed display
        ABC_CF_MENU_BUTTON_DISPLAY = &HAB000A      '   //--15-- Menu button display position
        ABC_CF_MIRROR_LOCKUP = &HAB000B            '   //--16-- Mirror lockup
        ABC_CF_AF_POINT_SELECTION = &HAB000C       '   //--17-- AF point selection/display
        ABC_CF_E_TTL_II = &HAB000D                 '   //--18-- Selection E-TTL / E-TTL II
        ABC_CF_SHUTTER_CURTAIN = &HAB000E          '   //--19-- Auto-setting shutter speed in Av mode for flash sync
        ABC_CF_SAFETY_SHIFT = &HAB000F             '   //--20-- Safety shift in Tv or Av mode
        ABC_CF_AF_POINT_ACTIVATION = &HAB0010      '   //--21-- AF Point Activation Area Selection Area of auto selection AF point
        ABC_CF_RETURN_TO_SHOOT = &HAB0011          '   //--22-- Return to shoot. after AF release
        ABC_CF_LENS_AF_STOP_BUTTON = &HAB0012      '   //--23-- Lens drive when AF impossible
        ABC_CF_ADD_ORIGINAL_DATA = &HAB0013        '   //--29-- Add original decision data
    End Enum

    Public Enum eDownloadMode
        Discard = 0
        SaveToFile = 1
        ToMemory = 2
    End Enum

    Public Enum eImgSetting As Integer
        ABC_IMGSETTING_MODE_DIAL = 0
        ABC_IMGSETTING_SHUTTER_SPEED = 1
        ABC_IMGSETTING_APERTURE = 2
        ABC_IMGSETTING_ISO = 3
        ABC_IMGSETTING_EXP_COMPENSATION = 4
        ABC_IMGSETTING_METERING = 5
        ABC_IMGSETTING_AUTOFOCUS = 6
        ABC_IMGSETTING_WHITE_BALANCE = 7
        ABC_IMGSETTING_PICTURE_QUALITY = 8
        ABC_IMGSETTING_FLASH_EXP_COMP = 9
        ABC_IMGSETTING_AUTO_POWER_OFF = 10
        ABC_IMGSETTING_DRIVE_MODE = 11
        ABC_IMGSETTING_AEB = 12
        ABC_IMGSETTING_COLOR_TEMPERATURE = 13
    End Enum

    ''' <summary>
    ''' Param is read as an index for ByIndex and as a serial number for BySerialNumber.
    ''' </summary>
    Public Enum eConnectMode As UInt32
        FirstAvailable = 0
        ByIndex = 1
        BySerialNumber = 2
    End Enum

    Public Enum eSetType
        First = 0
        Change = 1          'change, but for exp time and exp comp, do nothing
        SetToValue = 2      'a value is given as parameter. If value is not in the list, sets the next value
        Last = 3
        PreviousValue = 4   'sets the previous value
        NextValue = 5       'sets the next value
    End Enum

    ''' <summary>
    ''' The values are bit flags: PC is &amp;H2, CF is &amp;H8, and both together make &amp;HA.
    ''' </summary>
    Public Enum eSaveTarget
        SaveToPC = &H2
        SaveToCF = &H8
        SaveToBoth = &HA
    End Enum

    ''' <summary>
    ''' Values after NONE are numbered implicitly from 1 in declaration order. Inserting or
    ''' reordering members changes the numbers exchanged with the library.
    ''' </summary>
    Public Enum eEventID As UInt32

        ABC_EVENT_NONE = 0      'no event; used only for initialization
        ABC_EVENT_BATTERY_STATUS_CHANGED
        ABC_EVENT_SETTINGS_CHANGED
        ABC_EVENT_SHOT_COMPLETED
        ABC_EVENT_JPG_READY
        ABC_EVENT_CR2_READY
        ABC_EVENT_DOWNLOADING
        ABC_EVENT_JPG_SAVED
        ABC_EVENT_CR2_SAVED
        ABC_EVENT_JPG_SAVE_FAILED
        ABC_EVENT_CR2_SAVE_FAILED
        ABC_EVENT_JPG_IMAGE
        ABC_EVENT_CR2_IMAGE
        ABC_EVENT_AF_FAILED
        ABC_EVENT_CAMERA_DISCONNECTED
        ABC_EVENT_JPG_DISCARDED         '    //(no image in memory, return to live view)
        ABC_EVENT_CR2_DISCARDED         '    //(no image in memory, return to live view)
    End Enum
    ''' <summary>
    ''' Every error code is negative, which is what IsError relies on.
    ''' </summary>
    Public Enum eErrors
        ABC_RETVAL_OK = 0                      '              //operation successful
        ABC_RETVAL_ERROR = -1                  '              //unknown error
        ABC_RETVAL_BUSY = -2                   '              //(shoot denied reason)
        ABC_RETVAL_BUFFER_TOO_SMALL = -3       '      //(user buffer too small; a parameter in the function call is incorrect)
        ABC_RETVAL_INVALID_HANDLE = -4         '       //(internal camera handle invalid or used before a successful ABCCAM_Connect)
        ABC_RETVAL_INVALID_PARM = -5           '       //(some parameter in the function call is incorrect)
        ABC_RETVAL_OUT_OF_MEMORY = -6          '       //(internal memory allocation failed)
        ABC_RETVAL_NOT_FOUND = -7              '           //(function output NULL)
        ABC_RETVAL_SEM_ERROR = -8              '           //(failure in obtaining semaphore)
        ABC_RETVAL_INVALID_PATH = -9           '        //(some name in path does not exist or is not a directory)
        ABC_RETVAL_TIMEOUT = -10                '              //(function timed out while trying to communicate with camera)
        ABC_RETVAL_DENIED = -11                 '              //(action denied)
        ABC_RETVAL_NOT_CONNECTED = -12        '         //(function cannot be performed because camera is NOT CONNECTED)
        ABC_RETVAL_THREAD_BUSY = -13          '          //(an error occurred while creating a thread
    End Enum
    Public Enum eShootingDeniedReason
        ALLOWED = 0
        MIRROR_LOCK = &H1
        SELF_TIMER = &H2
        BULB = &H3
    End Enum
    Public Enum eOptions As UInt32
        BULB_IN_LIST = &H1
        HANDLE_THREAD_BUSY = &H2
    End Enum

    ''' <summary>
    ''' Implicit sequential values; the order must stay as declared to match the library's status
    ''' codes.
    ''' </summary>
    Public Enum eCameraStatus As UInt32
        ABC_STS_OK = 0
        ABC_STS_INUSE
        ABC_STS_CREATEFILE
        ABC_STS_WINUSBINIT
        ABC_STS_QUERYDEVINFO
        ABC_STS_EPNUMBER
        ABC_STS_EPTYPE_0
        ABC_STS_EPTYPE_1
        ABC_STS_EPTYPE_2
        ABC_STS_CONTROLRW
        ABC_STS_INITSTATUS
        ABC_STS_BADSIGNATURE
        ABC_STS_UNKNOWNCAMERA
        ABC_STS_CMD12CHECKSFAIL
        ABC_STS_UNKNOWNERROR
        ABC_STS_CMD2512CHECKSFAIL
        ABC_STS_SETPIPEPOLICY
    End Enum

    Public Enum eSPModeDial As Integer  'editable
        ABC_DIALMODE_AUTO = 0
        ABC_DIALMODE_PROGRAM = &H101
        ABC_DIALMODE_Tv = &H102
        ABC_DIALMODE_Av = &H103
        ABC_DIALMODE_MANUAL = &H104
        ABC_DIALMODE_A_DEP = &H105
        ABC_DIALMODE_BULB = &H107
        ABC_DIALMODE_PORTRAIT = &H800
        ABC_DIALMODE_LANDSCAPE = &H200
        ABC_DIALMODE_CLOSEUP = &HA00
        ABC_DIALMODE_SPORTS = &H900
        ABC_DIALMODE_NIGHT_PORTRAIT = &H500
        ABC_DIALMODE_NO_FLASH = &HF00
    End Enum

    Public Enum eSPDriveMode As Integer  'editable
        ABC_DRIVEMODE_SINGLE = 0
        ABC_DRIVEMODE_CONTINUOUS = &H1
        ABC_DRIVEMODE_SELF_TIMER = &H100
    End Enum

    ''' <summary>
    ''' Each whole stop adds 8, and third stops add 3 or 5 within it: 30s is 16, 25s is 19, 20s is
    ''' 21 and 15s is 24.
    ''' </summary>
    Public Enum eSPShutterSpeed3 As Integer  'for PC camera types
        'use LSb=1/3 
        ABC_SHUTTERSPEED3_BULB = &B100
        ABC_SHUTTERSPEED3_30s = &B10000
        ABC_SHUTTERSPEED3_25s = &B10011
        ABC_SHUTTERSPEED3_20s = &B10101
        ABC_SHUTTERSPEED3_15s = &B11000
        ABC_SHUTTERSPEED3_13s = &B11011
        ABC_SHUTTERSPEED3_10s = &B11101
        ABC_SHUTTERSPEED3_8s = &B100000
        ABC_SHUTTERSPEED3_6s = &B100011
        ABC_SHUTTERSPEED3_5s = &B100101
        ABC_SHUTTERSPEED3_4s = &B101000
        ABC_SHUTTERSPEED3_3s2 = &B101011
        ABC_SHUTTERSPEED3_2s5 = &B101101
        ABC_SHUTTERSPEED3_2s = &B110000
        ABC_SHUTTERSPEED3_1s6 = &B110011
        ABC_SHUTTERSPEED3_1s3 = &B110101
        ABC_SHUTTERSPEED3_1s = &B111000
        ABC_SHUTTERSPEED3_0s8 = &B111011
        ABC_SHUTTERSPEED3_0s6 = &B111101
        ABC_SHUTTERSPEED3_0s5 = &B1000000
        ABC_SHUTTERSPEED3_0s4 = &B1000011
        ABC_SHUTTERSPEED3_0s3 = &B1000101
        ABC_SHUTTERSPEED3_1_4 = &B1001000
        ABC_SHUTTERSPEED3_1_5 = &B1001011
        ABC_SHUTTERSPEED3_1_6 = &B1001101
        ABC_SHUTTERSPEED3_1_8 = &B1010000
        ABC_SHUTTERSPEED3_1_10 = &B1010011
        ABC_SHUTTERSPEED3_1_13 = &B1010101
        ABC_SHUTTERSPEED3_1_15 = &B1011000
        ABC_SHUTTERSPEED3_1_20 = &B1011011
        ABC_SHUTTERSPEED3_1_25 = &B1011101
        ABC_SHUTTERSPEED3_1_30 = &B1100000
        ABC_SHUTTERSPEED3_1_40 = &B1100011
        ABC_SHUTTERSPEED3_1_50 = &B1100101
        ABC_SHUTTERSPEED3_1_60 = &B1101000
        ABC_SHUTTERSPEED3_1_80 = &B1101011
        ABC_SHUTTERSPEED3_1_100 = &B1101101
        ABC_SHUTTERSPEED3_1_125 = &B1110000
        ABC_SHUTTERSPEED3_1_160 = &B1110011
        ABC_SHUTTERSPEED3_1_200 = &B1110101
        ABC_SHUTTERSPEED3_1_250 = &B1111000
        ABC_SHUTTERSPEED3_1_320 = &B1111011
        ABC_SHUTTERSPEED3_1_400 = &B1111101
        ABC_SHUTTERSPEED3_1_500 = &B10000000
        ABC_SHUTTERSPEED3_1_640 = &B10000011
        ABC_SHUTTERSPEED3_1_800 = &B10000101
        ABC_SHUTTERSPEED3_1_1000 = &B10001000
        ABC_SHUTTERSPEED3_1_1250 = &B10001011
        ABC_SHUTTERSPEED3_1_1600 = &B10001101
        ABC_SHUTTERSPEED3_1_2000 = &B10010000
        ABC_SHUTTERSPEED3_1_2500 = &B10010011
        ABC_SHUTTERSPEED3_1_3200 = &B10010101
        ABC_SHUTTERSPEED3_1_4000 = &B10011000
        ABC_SHUTTERSPEED3_1_5000 = &B10011011
        ABC_SHUTTERSPEED3_1_6400 = &B10011101
        ABC_SHUTTERSPEED3_1_8000 = &B10100000
        ABC_SHUTTERSPEED3_1_10000 = &B10100011
        ABC_SHUTTERSPEED3_1_12800 = &B10100101
        ABC_SHUTTERSPEED3_1_16000 = &B10101000
    End Enum

    Public Enum eSPMetering As Integer  'editable
        ABC_METERING_SPOT = &H1
        ABC_METERING_EVALUATIVE = &H3
        ABC_METERING_PARTIAL = &H4
        ABC_METERING_CENTER_WEIGHTED = &H5
    End Enum

    Public Enum eSPWhiteBalance As Integer  'editable
        ABC_WB_AUTO = &H0
        ABC_WB_DAY_LIGHT = &H1
        ABC_WB_CLOUDY = &H2
        ABC_WB_TUNGSTEN = &H3
        ABC_WB_FLUORESCENT = &H4
        ABC_WB_FLASH = &H5
        ABC_WB_CUSTOM = &H6
        ABC_WB_SHADE = &H8
        ABC_WB_K = &H9
    End Enum

    Public Enum eSPPictureQuality As Integer  'editable
        ABC_PICTUREQUALITY_L_FINE = &H10320
        ABC_PICTUREQUALITY_L_NORMAL = &H10220
        ABC_PICTUREQUALITY_M_FINE = &H1010320
        ABC_PICTUREQUALITY_M_NORMAL = &H1010220
        ABC_PICTUREQUALITY_S_FINE = &H2010320
        ABC_PICTUREQUALITY_S_NORMAL = &H2010220
        ABC_PICTUREQUALITY_RAW_L_FINE = &H123420
        ABC_PICTUREQUALITY_RAW_L_NORMAL = &H122420
        ABC_PICTUREQUALITY_RAW_M_FINE = &H10123420
        ABC_PICTUREQUALITY_RAW_M_NORMAL = &H10122420
        ABC_PICTUREQUALITY_RAW_S_FINE = &H20123420
        ABC_PICTUREQUALITY_RAW_S_NORMAL = &H20122420

        ABC_PICTUREQUALITY_RAW = &H20420
    End Enum

#End Region 'Declarations

#Region " Events and Delegates "

    Public Enum eBatteryStatus As Integer
        ABC_BATTERY_NORMAL = 6      '/battery status is normal or AC adapter is used.)
        ABC_BATTERY_WEAK = 4        '/battery level is lower)
        ABC_BATTERY_LOW = 3         '/battery does not have enough power. Camera will shut OFF soon enough)
        ABC_BATTERY_LB = 2          '/battery is depleted. Camera shuts OFF)
    End Enum

#End Region 'Events and Delegates

#Region " Type definitions "
    ''' <summary>
    ''' Read directly from the native camera list, so field order, the fixed 32-character name
    ''' buffer and the byte-sized fields must match the native entry.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)>
    Public Structure sCameraData
        Dim Idx As UInt32                  '/unique number (index), assigned when the camera list is built
        Dim Status As eCameraStatus        'user should check that status==ABC_STS_OK before operations on camera
        Dim SerialNumber As UInt32        'serial number, useful for fast connection (without the need to build the entire camera list)
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=32)>
        Dim CameraName As String
        Dim VersionH As Byte
        Dim VersionM As Byte
        Dim VersionL As Byte
        Dim CameraType As eCameraType
    End Structure
#End Region 'Type definitions


#Region " Imports "

    ' ReSharper disable once InconsistentNaming
    <DllImport(DLL, EntryPoint:="LorsaRiaGetVersion")>
    Private Shared Sub LorsaRiaGetVersion(ByRef VersionH As UInt32, ByRef VersionL As UInt32, ByRef Build As UInt32)
    End Sub
    ' ReSharper disable once InconsistentNaming
    <DllImport(DLL, EntryPoint:="LorsaRiaBuildCameraList", CharSet:=CharSet.Ansi, SetLastError:=False)>
    Private Shared Function LorsaRiaBuildCameraList(ByRef ITPtr As IntPtr) As Integer
    End Function


    ' ReSharper disable once InconsistentNaming
    <DllImport(DLL, EntryPoint:="LorsaRiaReleaseCameraList", CharSet:=CharSet.Ansi, SetLastError:=False)>
    Private Shared Sub LorsaRiaReleaseCameraList(ByVal ITPtr As IntPtr)
    End Sub


    ' ReSharper disable once InconsistentNaming
    <DllImport(DLL, EntryPoint:="LorsaRiaConnectToCamera", CharSet:=CharSet.Ansi, SetLastError:=False)>
    Private Shared Function LorsaRiaConnectToCamera(ByVal ConnectMode As eConnectMode, ByVal Filter As UInt32, ByVal Param As UInt32, ByRef CameraHandle As IntPtr) As Integer
    End Function

    ' ReSharper disable once InconsistentNaming
    <DllImport(DLL, EntryPoint:="LorsaRiaRegisterNotificationCB", SetLastError:=False)>
    Private Shared Function LorsaRiaRegisterNotificationCB(ByVal CameraHandle As IntPtr, ByVal FuncPtr As ABC_NOTIFICATION_CB) As Integer
    End Function

    ' ReSharper disable once InconsistentNaming
    <DllImport(DLL, EntryPoint:="LorsaRiaDisconnectFromCamera", CharSet:=CharSet.Ansi, SetLastError:=False)>
    Private Shared Sub LorsaRiaDisconnectFromCamera(ByVal CameraHandle As IntPtr)
    End Sub

    ' ReSharper disable once InconsistentNaming
    <DllImport(DLL, EntryPoint:="ABCDebugMemoryUsed", SetLastError:=False)>
    Private Shared Function ABCDebugMemoryUsed(ByVal Reserved As Integer) As Integer
    End Function

    ' ReSharper disable once InconsistentNaming
    <DllImport(DLL, EntryPoint:="LorsaRiaGetSerialNumber", CharSet:=CharSet.Ansi, SetLastError:=False)>
    Private Shared Function LorsaRiaGetSerialNumber(ByVal CameraHandle As IntPtr) As UInt32
    End Function

    ' ReSharper disable once InconsistentNaming
    <DllImport(DLL, EntryPoint:="LorsaRiaGetCameraType", CharSet:=CharSet.Ansi, SetLastError:=False)>
    Private Shared Function LorsaRiaGetCameraType(ByVal CameraHandle As IntPtr) As UInt32
    End Function

    ' ReSharper disable once InconsistentNaming
    <DllImport(DLL, EntryPoint:="LorsaRiaGetCameraName", CharSet:=CharSet.Ansi, SetLastError:=False)>
    Private Shared Function LorsaRiaGetCameraName(ByVal CameraHandle As IntPtr) As IntPtr
    End Function

    ' ReSharper disable once InconsistentNaming
    <DllImport(DLL, EntryPoint:="LorsaRiaGetOwnerName", CharSet:=CharSet.Ansi, SetLastError:=False)>
    Private Shared Function LorsaRiaGetOwnerName(ByVal CameraHandle As IntPtr) As IntPtr
    End Function

    ' ReSharper disable once InconsistentNaming
    <DllImport(DLL, EntryPoint:="LorsaRiaGetFWVersion", CharSet:=CharSet.Ansi, SetLastError:=False)>
    Private Shared Function LorsaRiaGetFWVersion(ByVal CameraHandle As IntPtr, ByVal FWVersion() As Byte) As Integer
    End Function


    ' ReSharper disable once InconsistentNaming
    <DllImport(DLL, EntryPoint:="LorsaRiaGetImgSetting", SetLastError:=False)>
    Private Shared Function LorsaRiaGetImgSetting(ByVal CameraHandle As IntPtr, ByVal ImgSetting As eImgSetting) As Integer
    End Function


    ' ReSharper disable once InconsistentNaming
    <DllImport(DLL, EntryPoint:="LorsaRiaGetAllSettings", SetLastError:=False)>
    Private Shared Function LorsaRiaGetAllSettings(ByVal CameraHandle As IntPtr, ByVal SettingsArray() As UInt32, ByVal SettingsArraySize As UInt32) As Integer
    End Function


    ' ReSharper disable once InconsistentNaming
    <DllImport(DLL, EntryPoint:="LorsaRiaGetWritableSettings", SetLastError:=False)>
    Private Shared Function LorsaRiaGetWritableSettings(ByVal CameraHandle As IntPtr, ByVal SettingsArray() As UInt32, ByVal SettingsArraySize As UInt32) As Integer
    End Function


    ' ReSharper disable once InconsistentNaming
    <DllImport(DLL, EntryPoint:="LorsaRiaCheckImgSettingWritable", SetLastError:=False)>
    Private Shared Function LorsaRiaCheckImgSettingWritable(ByVal CameraHandle As IntPtr, ByVal ImgSetting As UInt32) As Integer
    End Function


    ' ReSharper disable once InconsistentNaming
    <DllImport(DLL, EntryPoint:="LorsaRiaGetList", SetLastError:=False)>
    Private Shared Function LorsaRiaGetList(ByVal CameraHandle As IntPtr, ByVal ShotParam As eImgSetting, ByVal ListArray() As UInt32, ByVal ListArraySize As UInt32) As Integer
    End Function


    ' ReSharper disable once InconsistentNaming
    <DllImport(DLL, EntryPoint:="LorsaRiaImgSettingValueToText", CharSet:=CharSet.Ansi, SetLastError:=False)>
    Private Shared Function LorsaRiaImgSettingValueToText(ByVal ImgSetting As eImgSetting, ByVal Value As UInt32) As IntPtr
    End Function

    ' ReSharper disable once InconsistentNaming
    <DllImport(DLL, EntryPoint:="LorsaRiaSetImgSetting", SetLastError:=False)>
    Private Shared Function LorsaRiaSetImgSetting(ByVal CameraHandle As IntPtr, ByVal ImgSetting As UInt32, ByVal SetType As eSetType, ByVal Value As Integer) As Integer
    End Function
    ' ReSharper disable once InconsistentNaming
    <DllImport(DLL, EntryPoint:="LorsaRiaGetBatteryStatus", CharSet:=CharSet.Ansi, SetLastError:=False)>
    Private Shared Function LorsaRiaGetBatteryStatus(ByVal CameraHandle As IntPtr) As Integer
    End Function

    ' ReSharper disable once InconsistentNaming
    <DllImport(DLL, EntryPoint:="LorsaRiaReleaseEvent", SetLastError:=False)>
    Private Shared Sub LorsaRiaReleaseEvent(pEvent As IntPtr)
    End Sub


    ' ReSharper disable once InconsistentNaming
    <DllImport(DLL, EntryPoint:="LorsaRiaSetImageCounter", SetLastError:=False)>
    Private Shared Function LorsaRiaSetImageCounter(ByVal CameraHandle As IntPtr, ByVal Counter As UInt32) As Integer
    End Function

    ' ReSharper disable once InconsistentNaming
    <DllImport(DLL, EntryPoint:="LorsaRiaGetImageCounter", SetLastError:=False)>
    Private Shared Function LorsaRiaGetImageCounter(ByVal CameraHandle As IntPtr, ByRef pCounter As UInt32) As Integer
    End Function

    ' ReSharper disable once InconsistentNaming
    <DllImport(DLL, EntryPoint:="LorsaRiaSetSaveFilenameW", CharSet:=CharSet.Unicode, SetLastError:=False)>
    Private Shared Function LorsaRiaSetSaveFilenameW(ByVal CameraHandle As IntPtr, ByVal FileName As String, ByVal DigitsCount As Integer) As Integer
    End Function

    ' ReSharper disable once InconsistentNaming
    <DllImport(DLL, EntryPoint:="LorsaRiaSetDownloadMode", SetLastError:=False)>
    Private Shared Function LorsaRiaSetDownloadMode(ByVal CameraHandle As IntPtr, ByVal DownloadMode As eDownloadMode) As Integer
    End Function

    ' ReSharper disable once InconsistentNaming
    <DllImport(DLL, EntryPoint:="LorsaRiaSetSaveTarget", CharSet:=CharSet.Ansi, SetLastError:=False)>
    Private Shared Function LorsaRiaSetSaveTarget(ByVal CameraHandle As IntPtr, ByVal SaveTarget As Integer) As Integer
    End Function

    ' ReSharper disable once InconsistentNaming
    <DllImport(DLL, EntryPoint:="LorsaRiaIsShootingAllowed", SetLastError:=False)>
    Private Shared Function LorsaRiaIsShootingAllowed(ByVal CameraHandle As IntPtr, ByRef Reason As Integer) As Integer
    End Function

    ' ReSharper disable once InconsistentNaming
    <DllImport(DLL, EntryPoint:="LorsaRiaShoot", SetLastError:=False)>
    Private Shared Function LorsaRiaShoot(ByVal CameraHandle As IntPtr) As Integer
    End Function

    ' ReSharper disable once InconsistentNaming
    <DllImport(DLL, EntryPoint:="LorsaRiaSetOptions", SetLastError:=False)>
    Private Shared Function LorsaRiaSetOptions(ByVal CameraHandle As IntPtr, ByVal Options As eOptions) As Integer
    End Function
    ' ReSharper disable once InconsistentNaming
    <DllImport(DLL, EntryPoint:="LorsaRiaGetOptions", SetLastError:=False)>
    Private Shared Function LorsaRiaGetOptions(ByVal CameraHandle As IntPtr, ByRef Options As eOptions) As Integer
    End Function
    ' ReSharper disable once InconsistentNaming
    <DllImport(DLL, EntryPoint:="LorsaRiaGetRemainingShots", CharSet:=CharSet.Ansi, SetLastError:=False)>
    Private Shared Function LorsaRiaGetRemainingShots(ByVal CameraHandle As IntPtr) As Integer
    End Function

    ' ReSharper disable once InconsistentNaming
    <DllImport(DLL, EntryPoint:="LorsaRiaGetCFStatus", CharSet:=CharSet.Ansi, SetLastError:=False)>
    Private Shared Function LorsaRiaGetCFStatus(ByVal CameraHandle As IntPtr, ByRef TotalKB As UInt32, ByRef FreeKB As UInt32) As Integer
    End Function


    ' ReSharper disable once InconsistentNaming
    <DllImport(DLL, EntryPoint:="LorsaRiaGetCustomFunction", CharSet:=CharSet.Ansi, SetLastError:=False)>
    Private Shared Function LorsaRiaGetCustomFunction(ByVal CameraHandle As IntPtr, CustomOption As eCustomFunction) As Integer
    End Function


#End Region 'Imports

#Region " Public methods and properties "
    ''' <summary>
    ''' The library signals errors with negative values, as in eErrors. Zero and positive results
    ''' are successes, counts or setting values.
    ''' </summary>
    Public Shared Function IsError(ByVal a As Integer) As Boolean
        If (a < 0) Then Return True
        Return False
    End Function
#Region "Static methods and properties"

    Public Shared ReadOnly Property Version() As String
        Get

            Dim myBuild As UInt32

            Dim major As UInt32
            Dim minor As UInt32
            'major, minor and build...
            LorsaRiaGetVersion(major, minor, myBuild)
            ' The minor part is padded to two digits, so major 2, minor 5, build 31 gives
            ' "2.05.31".
            Return major.ToString() & "." & minor.ToString("00") & "." & myBuild
        End Get
    End Property

    'in case the serial number is known, the connection can be made with "SerialNumber". In this case,
    'a list of the connected cameras (used when connecting to first available, or to a given index), should not be built.
    'Normally after the list has been retrieved, the application should set some properties related with each camera
    '(automatic download and save to folder).

    Public Shared Function GetConnectedCameras() As sCameraData()
        Dim cam() As sCameraData
        Dim i As Integer
        Dim CameraCount As Integer
        Dim ListPtr As IntPtr


        CameraCount = LorsaRiaBuildCameraList(ListPtr)
        ' Returns Nothing, not an empty array, both on error and when no camera is connected.
        ' Callers must check for Nothing.
        If (IsError(CameraCount) Or (CameraCount = 0)) Then Return Nothing

        'If the device list is right to be built, then the information should be retrieved
        '(the list is kept in the library layer; the handle received does not
        'need to be used by the application; all the information should be extracted
        'in the device information structure)...
        ReDim cam(CameraCount - 1)
        For i = 0 To cam.Length - 1
            ' Entries sit back to back in native memory. Entry i starts at ListPtr + i *
            ' Marshal.SizeOf(sCameraData), so with a size S the third camera is read at ListPtr + 2*S.
            ' PtrToStructure copies each entry into a managed structure.
            cam(i) = Marshal.PtrToStructure(ListPtr + (Marshal.SizeOf(GetType(sCameraData)) * i), GetType(sCameraData))
        Next

        ' Released only after every entry has been copied. The returned array does not depend on
        ' the native list.
        LorsaRiaReleaseCameraList(ListPtr)
        Return cam
    End Function
#End Region

#Region "Lifetime"
    Public Sub New(ByVal ConnectMode As eConnectMode, ByVal Param As UInt32)
        ' ABCTYPE_ALL shares the value 0 with ABCTYPE_UNKNOWN.
        Me.New(ConnectMode, eCameraType.ABCTYPE_ALL, Param)
    End Sub

    Public Sub New(ByVal ConnectMode As eConnectMode, ByVal Filter As eCameraType, ByVal Param As UInt32)
        Dim ret As Integer
        ' CameraHandle is written by the library through ByRef. On failure the exception message
        ' is the numeric code, for example "-12", and no notification callback has been
        ' registered.
        ret = LorsaRiaConnectToCamera(ConnectMode, Filter, Param, CameraHandle)
        If IsError(ret) Then
            Throw New System.Exception(ret.ToString())
        End If
        ' The callback is registered only once a connection exists, so events can start arriving
        ' as soon as this line runs.
        LorsaRiaRegisterNotificationCB(CameraHandle, NotificationCB)
        gError = eErrors.ABC_RETVAL_OK
    End Sub

    Public Sub Dispose() Implements System.IDisposable.Dispose

        ' The handle is reset to zero below, so a second Dispose does nothing. Members used after
        ' Dispose still pass the zero handle to the library.
        If (CameraHandle <> IntPtr.Zero) Then
            ' The callback is unregistered before disconnecting so the library stops calling into
            ' this object during or after teardown.
            LorsaRiaRegisterNotificationCB(CameraHandle, Nothing)
            LorsaRiaDisconnectFromCamera(CameraHandle)
            CameraHandle = IntPtr.Zero
        End If
        GC.SuppressFinalize(Me)
    End Sub

#End Region
#Region "Connection information"


    Public Shared Function DbgUsedMemory() As Integer
        DbgUsedMemory = ABCDebugMemoryUsed(0)
    End Function


    Public ReadOnly Property SerialNumber() As UInt32
        Get
            SerialNumber = LorsaRiaGetSerialNumber(CameraHandle)
        End Get
    End Property


    Public ReadOnly Property CameraType() As eCameraType
        Get
            CameraType = LorsaRiaGetCameraType(CameraHandle)
        End Get
    End Property


    Public ReadOnly Property CameraName() As String
        Get
            Dim namePtr As IntPtr
            namePtr = LorsaRiaGetCameraName(CameraHandle)
            ' Comparing with Nothing tests for IntPtr.Zero. The text is copied into a managed
            ' string.
            If (namePtr = Nothing) Then Return Nothing
            CameraName = Marshal.PtrToStringAnsi(namePtr)
        End Get
    End Property


    Public ReadOnly Property OwnerName() As String
        Get
            Dim namePtr As IntPtr
            namePtr = LorsaRiaGetOwnerName(CameraHandle)
            If (namePtr = Nothing) Then Return Nothing
            OwnerName = Marshal.PtrToStringAnsi(namePtr)
        End Get
    End Property


    Public ReadOnly Property FWVersion() As Byte()
        Get
            Dim Version As Byte()
            ' The library fills this 4-byte buffer in place. Its return code is not checked.
            Version = New Byte(3) {} 'an array of 4 bytes
            LorsaRiaGetFWVersion(CameraHandle, Version)
            FWVersion = Version
        End Get
    End Property
#End Region 'Connection information

#Region "Settings handling"
    ''' <summary>
    ''' Updated only by ShotParam, AllImgSettings, WritableParams, SetImgSetting, SaveTo and Shoot.
    ''' Other members leave the last value unchanged.
    ''' </summary>
    Private gError As eErrors
    Public ReadOnly Property CameraError As eErrors
        Get
            Return gError
        End Get
    End Property
    ''' <summary>
    ''' Default property, so a setting reads as cam(eImgSetting.ABC_IMGSETTING_ISO). The result
    ''' carries the setting value when it is zero or positive and an error code when it is negative.
    ''' It is typed eErrors only to hold both.
    ''' </summary>
    Default Public ReadOnly Property ShotParam(ByVal ShotParamIdx As eImgSetting) As eErrors
        Get
            Dim r As eErrors
            r = LorsaRiaGetImgSetting(CameraHandle, ShotParamIdx)
            ' Semaphore, parameter and handle errors throw. Any other negative code is stored in
            ' CameraError and returned. A non-negative result resets CameraError to OK.
            Select Case r
                Case eErrors.ABC_RETVAL_SEM_ERROR,
                eErrors.ABC_RETVAL_INVALID_PARM,
                eErrors.ABC_RETVAL_INVALID_HANDLE
                    Throw New System.Exception(r.ToString())
                Case Else
                    If (IsError(r)) Then
                        gError = r
                    Else
                        gError = eErrors.ABC_RETVAL_OK
                    End If
            End Select
            Return r
        End Get
    End Property


    ''' <summary>
    ''' The same array instance is refilled on every read. A caller holding an earlier result sees
    ''' it overwritten by the next call.
    ''' </summary>
    Private gShotParms() As UInt32
    Public ReadOnly Property AllImgSettings() As UInt32()
        Get
            Dim r As eErrors

            Dim SettingsCount As Integer
            ' One slot per eImgSetting name, 14 at present. Adding a member to the enum grows the
            ' buffer passed to the native call.
            SettingsCount = System.Enum.GetNames(GetType(eImgSetting)).Length
            If (IsNothing(gShotParms) OrElse (gShotParms.Length <> SettingsCount)) Then
                ReDim gShotParms(SettingsCount - 1)
            End If
            r = LorsaRiaGetAllSettings(CameraHandle, gShotParms, SettingsCount)
            Select Case r
                Case eErrors.ABC_RETVAL_SEM_ERROR,
                eErrors.ABC_RETVAL_INVALID_PARM,
                eErrors.ABC_RETVAL_INVALID_HANDLE
                    Throw New System.Exception(r.ToString())
                Case Else
                    If (IsError(r)) Then
                        gError = r
                    Else
                        gError = eErrors.ABC_RETVAL_OK
                    End If
            End Select
            Return gShotParms
        End Get
    End Property

    ''' <summary>
    ''' Reused between calls like gShotParms, so a previously returned array changes on the next
    ''' read.
    ''' </summary>
    Private gWritableParms() As Boolean
    Public ReadOnly Property WritableParams() As Boolean()
        Get
            Dim WritableShotParms() As UInt32
            Dim SettingsCount As Integer
            SettingsCount = System.Enum.GetNames(GetType(eImgSetting)).Length
            ' A fresh zero-filled buffer on every call. If the native call leaves it untouched
            ' after an error, every entry below reads as False.
            ReDim WritableShotParms(SettingsCount - 1)

            'initialize the return array
            If (IsNothing(gWritableParms) OrElse gWritableParms.Length <> SettingsCount) Then
                ReDim gWritableParms(SettingsCount - 1)
            End If

            'get the data
            Dim r As eErrors

            r = LorsaRiaGetWritableSettings(CameraHandle, WritableShotParms, SettingsCount)
            Select Case r
                Case eErrors.ABC_RETVAL_SEM_ERROR,
                eErrors.ABC_RETVAL_INVALID_PARM,
                eErrors.ABC_RETVAL_INVALID_HANDLE
                    Throw New System.Exception(r.ToString())
                Case Else
                    If (IsError(r)) Then
                        gError = r
                    Else
                        gError = eErrors.ABC_RETVAL_OK
                    End If
            End Select
            'interpret the data 
            For i As Integer = 0 To SettingsCount - 1
                ' Any non-zero value from the library means writable.
                gWritableParms(i) = (WritableShotParms(i) <> 0)
            Next

            Return gWritableParms
        End Get
    End Property

    Public Function IsParamWritable(ByVal ImgSetting As eImgSetting) As Boolean
        Dim r As eErrors
        r = LorsaRiaCheckImgSettingWritable(CameraHandle, ImgSetting)
        ' Only an exact OK result counts as writable. Every other return, negative or positive,
        ' gives False.
        If (r = eErrors.ABC_RETVAL_OK) Then Return True
        Return False
    End Function

    Public ReadOnly Property ShotParamValueList(ByVal ShotParam As eImgSetting) As UInt32()
        Get
            Dim values() As UInt32
            Dim count As Integer
            Dim copied As Integer
            ' The first call, with no buffer and size 0, returns the list length. The second call
            ' fills a buffer of that size. If the number copied differs from the length just read,
            ' the list changed between the two calls and both calls are repeated.
            Do
                count = LorsaRiaGetList(CameraHandle, ShotParam, Nothing, 0)
                If IsError(count) Then
                    ' Any negative return gives Nothing. CameraError is not updated here.
                    Return Nothing
                End If
                ' With a count of 0 this makes an empty array, so an empty list returns an empty
                ' array rather than Nothing.
                ReDim values(count - 1)
                copied = LorsaRiaGetList(CameraHandle, ShotParam, values, count)
                If IsError(copied) Then
                    Return Nothing
                End If
            Loop Until (count = copied)

            ShotParamValueList = values
        End Get
    End Property

    ''' <summary>
    ''' Shared and given no camera handle, so it can be called before connecting.
    ''' </summary>
    Public Shared Function ShotParamToText(ByVal ShotParam As eImgSetting, ByVal Value As UInt32) As String
        Dim textPtr As IntPtr
        textPtr = LorsaRiaImgSettingValueToText(ShotParam, Value)
        If textPtr = Nothing Then Return Nothing
        ShotParamToText = Marshal.PtrToStringAnsi(textPtr)
    End Function

    ''' <summary>
    ''' How Value is read depends on SetType, as described on eSetType.
    ''' </summary>
    Public Function SetImgSetting(ByVal ImgSetting As eImgSetting, ByVal SetType As eSetType, ByVal Value As Integer) As eErrors
        Dim r As eErrors
        r = LorsaRiaSetImgSetting(CameraHandle, ImgSetting, SetType, Value)
        If IsError(r) Then
            gError = r
        Else
            gError = eErrors.ABC_RETVAL_OK
        End If
        Return (r)

    End Function


    ''' <summary>
    ''' The raw library value, comparable with eBatteryStatus. Negative values are error codes.
    ''' </summary>
    Public Function BatteryStatus() As Integer
        Return (LorsaRiaGetBatteryStatus(CameraHandle))
    End Function

#End Region 'Settings handling

#Region "Notification handling"
    ''' <summary>
    ''' The delegate is kept in a field because the native library holds only a function pointer to
    ''' it. A delegate created inline for the registration call could be garbage collected while the
    ''' camera is still sending events.
    ''' </summary>
    Private NotificationCB As ABC_NOTIFICATION_CB = AddressOf NotificationFunction

    ''' <summary>
    ''' Called from native code for every camera event. The native record is copied into a public
    ''' sEvent so handlers can set Handled without touching the native structure.
    ''' </summary>
    Private Function NotificationFunction(ByVal CameraHandle As IntPtr, ByRef ABCEventInternal As sEventInternal) As Integer
        ' ReSharper disable once TooWideLocalVariableScope
        Dim myEvent As sEvent
        myEvent.EventID = ABCEventInternal.EventID
        myEvent.EventSize = ABCEventInternal.EventSize
        myEvent.EventPtr = ABCEventInternal.EventPtr
        myEvent.Handled = False

        RaiseEvent CameraEvent(myEvent) 'this event triggers the usercode event; if the usercode handles the event, it sets "Handled" to "True"

        'the event data is released once the user code has seen it
        If (ABCEventInternal.EventPtr <> Nothing) Then
            LorsaRiaReleaseEvent(ABCEventInternal.EventPtr)
        End If


        ' Returns 1 when any handler set Handled, otherwise 0. The native side decides what
        ' further action to take from this value.
        If myEvent.Handled Then
            Return 1 'tells the C++ code that the event was handled and no further action is required
        End If
        Return 0

    End Function

    ''' <summary>
    ''' Only the two SAVED events carry a UTF-16 path in EventPtr. Every other event gives Nothing.
    ''' Must be called inside the CameraEvent handler, before the data is released.
    ''' </summary>
    Public Shared Function GetTextForEvent(Evt As sEvent) As String
        Select Case (Evt.EventID)
            Case eEventID.ABC_EVENT_JPG_SAVED, eEventID.ABC_EVENT_CR2_SAVED
                Return Marshal.PtrToStringUni(Evt.EventPtr)
            Case Else
                Return Nothing
        End Select

    End Function
#End Region 'Notification handling

#Region "Transfer handling"
    ''' <summary>
    ''' The getter returns 0 if the library does not write the counter. Neither accessor reports
    ''' errors.
    ''' </summary>
    Public Property ImageCounter() As UInt32
        Get
            Dim counter As UInt32
            LorsaRiaGetImageCounter(CameraHandle, counter)
            Return counter
        End Get
        Set(ByVal value As UInt32)
            LorsaRiaSetImageCounter(CameraHandle, value)
        End Set
    End Property

    Public Function SetSaveFilename(ByVal Filename As String, ByVal DigitsCount As Integer) As Boolean
        ' True only for an exact return of 0. DigitsCount is passed to the library unchanged.
        Return (LorsaRiaSetSaveFilenameW(CameraHandle, Filename, DigitsCount) = 0)
    End Function

    ''' <summary>
    ''' Unlike SaveTo and SetImgSetting, a failure here throws instead of being returned, and
    ''' CameraError is not updated.
    ''' </summary>
    Public Sub SetDownloadMode(ByVal DownloadMode As eDownloadMode)
        Dim r As eErrors
        r = LorsaRiaSetDownloadMode(CameraHandle, DownloadMode)
        If IsError(r) Then
            Throw New System.Exception(r.ToString())
        End If
    End Sub


    ''' <summary>
    ''' SaveToBoth is the two single targets combined: &amp;H2 Or &amp;H8 = &amp;HA.
    ''' </summary>
    Public Function SaveTo(ByVal SaveTarget As eSaveTarget) As eErrors
        Dim r As eErrors

        r = LorsaRiaSetSaveTarget(CameraHandle, SaveTarget)

        If IsError(r) Then
            gError = r
        Else
            gError = eErrors.ABC_RETVAL_OK
        End If
        Return (r)


    End Function

#End Region 'Transfer handling

#Region "Shooting"
    ''' <summary>
    ''' DENIED is an expected outcome and returns the reason the library reported. OK returns the
    ''' reason as well, which stays ALLOWED (0) unless the library writes another value. Every other
    ''' code throws.
    ''' </summary>
    Public ReadOnly Property IsShootAllowed() As eShootingDeniedReason
        Get
            Dim r As eErrors
            Dim reason As eShootingDeniedReason
            r = LorsaRiaIsShootingAllowed(CameraHandle, reason)
            Select Case (r)
                Case eErrors.ABC_RETVAL_DENIED, eErrors.ABC_RETVAL_OK
                    Return (reason)
                Case Else
                    Throw New System.Exception(r.ToString())
            End Select

        End Get
    End Property


    ''' <summary>
    ''' The result only reports whether the shot was accepted. Image data and save results arrive
    ''' later through CameraEvent.
    ''' </summary>
    Public Function Shoot() As eErrors
        Dim r As eErrors

        r = LorsaRiaShoot(CameraHandle)

        If IsError(r) Then
            gError = r
        Else
            gError = eErrors.ABC_RETVAL_OK
        End If
        Return (r)

    End Function

    ''' <summary>
    ''' The flags combine, so BULB_IN_LIST Or HANDLE_THREAD_BUSY = 3. Both calls ignore the
    ''' library's return code.
    ''' </summary>
    Public Property Options() As eOptions
        Get
            Dim r As eOptions
            LorsaRiaGetOptions(CameraHandle, r)
            Return r
        End Get
        Set(ByVal Value As eOptions)
            LorsaRiaSetOptions(CameraHandle, Value)
        End Set
    End Property

    Public Function RemainingShots() As Integer
        Return LorsaRiaGetRemainingShots(CameraHandle)
    End Function

    Public ReadOnly Property CFFreeKbytes() As UInt32
        Get
            Dim Tot As UInt32
            Dim Free As UInt32
            Dim r As Integer


            ' Each property makes its own native call, so free and total space may come from two
            ' different moments.
            r = LorsaRiaGetCFStatus(CameraHandle, Tot, Free)
            ' An error returns 0, which cannot be told apart from a card with no free space.
            If (IsError(r)) Then Return 0
            Return Free
        End Get
    End Property


    Public ReadOnly Property CFTotalKbytes() As UInt32
        Get
            Dim Tot As UInt32
            Dim Free As UInt32
            Dim r As Integer


            r = LorsaRiaGetCFStatus(CameraHandle, Tot, Free)
            If (IsError(r)) Then
                Return 0
            End If
            Return Tot
        End Get
    End Property

    Public ReadOnly Property CustomFunction(ByVal Idx As eCustomFunction) As Integer
        Get
            Dim value As Integer
            value = LorsaRiaGetCustomFunction(CameraHandle, Idx)
            ' Nothing for an Integer is 0, so an error reads the same as a function value of 0.
            If (IsError(value)) Then Return Nothing
            Return value
        End Get
    End Property

#End Region 'Shooting

#End Region 'Public methods and properties


End Class
