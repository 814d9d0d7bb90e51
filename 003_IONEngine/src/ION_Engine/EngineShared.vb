Option Explicit On
Option Strict On

Namespace ION_Engine
''' <summary>
''' Shared members of the engine service class that the job processes call (the licence checks
''' and the file copy buffer).
''' </summary>
Partial Public Class ION_Engine

    Friend Shared Function GetFileCopyBufferFromRegistry() As Integer
        Dim objKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\TalroTix\ION", False)
        If objKey Is Nothing Then objKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\TalroTix\ION")
        Dim intReturn As Integer = CType(objKey.GetValue("FileCopyBuffer", 1024000), Integer)
        objKey.Close()
        Return intReturn
    End Function

    ''' <summary>
    ''' Only evaluation licences can expire here. Every other licence type returns False whatever
    ''' its ExpirationDate.
    ''' </summary>
    Friend Shared Function IsLicenseExpired(ByVal objGS As GlobalSettings) As Boolean

        If objGS.LicenseType = GlobalSettings.LicenseTypes.Evaluation Then
            'evaluation license only expires if the current date is beyond the expiration date
            If DateDiff(DateInterval.Day, Date.Now, objGS.ExpirationDate) < 0 Then
                Return True
            End If
        End If

        'if we got here, the license is not expired
        Return False

    End Function

    Friend Shared Function IsLicenseInactive(ByVal objGS As GlobalSettings) As Boolean

        If objGS.LicenseState = GlobalSettings.LicenseStates.Unlicensed Then
            Return True
        Else
            Return False
        End If

    End Function

End Class
End Namespace
