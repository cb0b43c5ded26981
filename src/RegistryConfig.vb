''' <summary>
''' Loads six capture settings from the per-user registry store used by the VB
''' GetSetting/SaveSetting functions, under the product name and a caller-chosen section, and
''' exposes them as public fields. The constructor reads each value, falling back to a built-in
''' default when the key is absent. Save writes all six back as strings to the same section. Callers
''' change the fields and then call Save to persist them.
''' </summary>
Public Class RegistryConfig

    Public Enum eViewImageMode
        DoNotShow = 0
        DefaultImageViewer = 1
    End Enum

    Public DestinationFolder As String
    Public ImagePrefix As String
    Public NumberOfDigits As Integer
    Public ViewImageMode As eViewImageMode
    Public JPEGOnly As Boolean
    Public AllowBULB As Boolean

    ''' <summary>
    ''' Kept from the constructor so Save writes to the section the values were read from.
    ''' </summary>
    Dim gRegistrySection As String

    Public Sub New(ByVal RegistrySection As String)

        gRegistrySection = RegistrySection

        Dim DestFolder As String = System.Environment.GetFolderPath(Environment.SpecialFolder.MyPictures) & "\LorsaRia"
        DestinationFolder = GetSetting(Application.ProductName, RegistrySection, "DestinationFolder", DestFolder)
        ' Trims one trailing backslash, so "C:\Pics\" becomes "C:\Pics" and callers can append "\"
        ' plus a file name.
        If DestinationFolder.Length > 0 AndAlso DestinationFolder.Substring(DestinationFolder.Length - 1, 1) = "\" Then DestinationFolder = DestinationFolder.Substring(0, DestinationFolder.Length - 1)
        ImagePrefix = GetSetting(Application.ProductName, RegistrySection, "ImagePrefix", "IMG_")
        ' Values come back as strings, so a stored value that is not numeric makes CInt throw
        ' here.
        NumberOfDigits = CInt(GetSetting(Application.ProductName, RegistrySection, "NumberOfDigits", 4))
        ViewImageMode = CInt(GetSetting(Application.ProductName, RegistrySection, "ViewImageMode", eViewImageMode.DefaultImageViewer))
        ' CBool accepts the "True"/"False" strings that Save writes through CStr.
        JPEGOnly = CBool(GetSetting(Application.ProductName, RegistrySection, "JPEGOnly", True))
        AllowBULB = CBool(GetSetting(Application.ProductName, RegistrySection, "AllowBULB", False))
    End Sub

    Public Sub Save()
        Call SaveSetting(Application.ProductName, gRegistrySection, "DestinationFolder", DestinationFolder)
        Call SaveSetting(Application.ProductName, gRegistrySection, "ImagePrefix", ImagePrefix)
        Call SaveSetting(Application.ProductName, gRegistrySection, "NumberOfDigits", CStr(NumberOfDigits))
        Call SaveSetting(Application.ProductName, gRegistrySection, "ViewImageMode", CStr(ViewImageMode))
        Call SaveSetting(Application.ProductName, gRegistrySection, "JPEGOnly", CStr(JPEGOnly))
        Call SaveSetting(Application.ProductName, gRegistrySection, "AllowBULB", CStr(AllowBULB))
    End Sub

End Class
