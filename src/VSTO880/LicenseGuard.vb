Namespace VSTO880
''' <summary>
''' The licence check. A command runs when this machine is registered or the licence server
''' grants a trial. Registered means the code stored in the registry equals the one derived
''' from this machine's fingerprint; any failure counts as not registered.
''' </summary>
Friend Module LicenseGuard
    Private Const RegistrationValue As String = "RegCode"

    Private Function MachineKey() As String
        Return RegistrySettings.GetSubKeyName()
    End Function

    Friend Function IsRegistered() As Boolean
        Try
            Dim stored As String = RegistrySettings.ReadSetting(RegistrationValue)
            Return stored <> String.Empty AndAlso stored = fz(New MachineFingerprint().ComputeKey(RegistrationValue), MachineKey(), 16)
        Catch
            Return False
        End Try
    End Function

    Friend Function IsTrialActive() As Boolean
        Try
            Return LicenseServer.LicenseClient.IsTrialActive(MachineKey())
        Catch
            Return False
        End Try
    End Function

    Friend Sub ShowRegistration()
        MsgBox("This command needs a registered copy or an active trial.", MsgBoxStyle.Exclamation)
    End Sub

    ''' <summary>Asks the licence server to confirm this machine; a refusal is shown.</summary>
    Friend Function Connect() As Boolean
        Dim granted As Boolean
        Try
            granted = LicenseServer.LicenseClient.Connect(MachineKey())
        Catch
            granted = False
        End Try
        If Not granted Then
            ShowRegistration()
        End If
        Return granted
    End Function

    ''' <summary>Clears the stored registration.</summary>
    Friend Sub Disconnect()
        Try
            RegistrySettings.WriteSetting(RegistrationValue, String.Empty)
        Catch
        End Try
    End Sub

    ''' <summary>Asks the licence server about this machine; runs off the UI thread at start-up.</summary>
    Friend Sub verify()
        Try
            LicenseServer.LicenseClient.Verify(MachineKey())
        Catch
        End Try
    End Sub

    ''' <summary>Derives a code of the given length from text and key (keyed SHA-1, upper-case hex).</summary>
    Friend Function fz(ByVal text As String, ByVal key As String, ByVal length As Integer) As String
        Using hmac As New System.Security.Cryptography.HMACSHA1(System.Text.Encoding.UTF8.GetBytes(key))
            Dim hex As String = BitConverter.ToString(hmac.ComputeHash(System.Text.Encoding.UTF8.GetBytes(text))).Replace("-", String.Empty)
            Return hex.Substring(0, length)
        End Using
    End Function
End Module
End Namespace
