' Reads and writes string settings under a per-user registry key. The subkey name is derived from
' a machine fingerprint on first use and then cached. ReadSetting and WriteSetting each open the
' fixed parent key for writing, create the named subkey if it is missing, and then get or set one
' value.
Namespace VSTO880
Friend Module RegistrySettings
    Private RegKey As String
    ''' <summary>
    '''  获取注册表信息
    ''' </summary>
    Friend Function GetSubKeyName() As String
        ' RegKey starts as Nothing, which VB's = treats as equal to String.Empty. The name is
        ' therefore built on the first call and reused afterwards.
        If RegKey = String.Empty Then
            RegKey = LicenseGuard.fz(New MachineFingerprint().ComputeKey(ResourceStrings.GetResourceString(-1402917871)), ResourceStrings.GetResourceString(-1402927554), 16)
        End If
        Return RegKey
    End Function

    ''' <summary>
    '''  获取注册表信息内容
    ''' </summary>
    ''' <param name="key"></param>
    Friend Function ReadSetting(ByVal key As String) As String
        Dim RegCU As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(ResourceStrings.GetResourceString(-1402927572), True)
        ' A missing subkey is created and then opened again for writing, because the key that
        ' CreateSubKey returns is not kept.
        Dim RegProduct As Microsoft.Win32.RegistryKey = RegCU.OpenSubKey(GetSubKeyName(), True)
        If RegProduct Is Nothing Then
            RegCU.CreateSubKey(GetSubKeyName())
            RegProduct = RegCU.OpenSubKey(GetSubKeyName(), True)
        End If
        Dim value As String = String.Empty
        Try
            value = RegProduct.GetValue(key).ToString
        Catch
            value = ResourceStrings.GetResourceString(-1402913486)
            RegProduct.SetValue(key, value.ToString, Microsoft.Win32.RegistryValueKind.String)
        End Try
        ' Both a missing value and a stored marker string read back as String.Empty.
        If value = ResourceStrings.GetResourceString(-1402913486) Then
            Return String.Empty
        Else
            Return value
        End If
    End Function

    Friend Sub WriteSetting(ByVal key As String, ByVal value As String)
        Dim RegCU As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(ResourceStrings.GetResourceString(-1402927572), True)
        Dim RegProduct As Microsoft.Win32.RegistryKey = RegCU.OpenSubKey(GetSubKeyName(), True)
        If RegProduct Is Nothing Then
            RegCU.CreateSubKey(GetSubKeyName())
            RegProduct = RegCU.OpenSubKey(GetSubKeyName(), True)
        End If
        ' Every value is written as a REG_SZ string.
        RegProduct.SetValue(key, value.ToString, Microsoft.Win32.RegistryValueKind.String)
    End Sub

    ''' <summary>
    ''' Wraps any object in a single Friend field.
    ''' </summary>
    Friend NotInheritable Class ObjectHolder
        Friend Payload As Object
        Public Sub New(ByVal value As Object)
            Payload = value
        End Sub
    End Class
End Module
End Namespace
