Imports Microsoft.Win32
Module RegistryManip

    Private Const IntToBoolSettings = "|ckPercCompText||optMD||optMEFName||optPD||optTaskMS|"

    ''' <summary>
    ''' The key path is sRootFolder joined directly to sSubFolder, so sRootFolder must end with a
    ''' backslash. SetValue stores an Integer as a DWORD and a String as text.
    ''' </summary>
    Public Sub SaveRegSetting(sRootFolder As String, sSubFolder As String, sSettingName As String, Value As Object)


        Dim regKey As RegistryKey

        'Open the selected main key
        regKey = Registry.CurrentUser.OpenSubKey(sRootFolder & sSubFolder, True)

        If regKey Is Nothing Then
            'SubFolder doesn't exist; create it now.
            regKey = Registry.CurrentUser.CreateSubKey(sRootFolder & sSubFolder)
        End If

        'Write the setting value
        regKey.SetValue(sSettingName, Value)

        'Close the key
        regKey.Close()

    End Sub

    Public Function GetRegSetting(sRootFolder As String, sSubFolder As String, sSettingName As String, Optional sNotFound As String = "") As String

        Dim sValueFound As String
        Dim regKey As RegistryKey

        'Open the selected main key in order to get setting
        regKey = Registry.CurrentUser.OpenSubKey(sRootFolder & sSubFolder)

        If regKey IsNot Nothing Then
            'If Key Exists
            sValueFound = CStr(regKey.GetValue(sSettingName))
            regKey.Close()

            ' A stored empty string is treated like a missing value and returns sNotFound.
            If sValueFound = "" Then  'If not setting with that name
                sValueFound = sNotFound
            End If
        Else
            'Key Does not exist; use the sNotFound value passed in
            sValueFound = sNotFound
        End If
        'Return Value
        GetRegSetting = sValueFound
    End Function


End Module
