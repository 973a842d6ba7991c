Imports Microsoft.Win32
Imports System.Security.AccessControl

''' <summary>
''' All values live under one fixed subkey of HKEY_CURRENT_USER.
''' </summary>
Module MyRegistry
    Private Const RegPath As String = "Software\Pridatra GmbH\PBTestMaster"

    ''' <summary>
    ''' Returns DefValue when the subkey or the value does not exist. Any other stored value is
    ''' returned converted to String.
    ''' </summary>
    Public Function RegReadValue(ByVal KeyName As String, Optional ByVal DefValue As String = "") As String

        ' Open registry key for reading (current user privilege)
        Dim rkey As RegistryKey
        rkey = Registry.CurrentUser.OpenSubKey(RegPath)
        ' Schlüssel nicht gefunden:
        If rkey Is Nothing Then Return DefValue

        ' Read value from opened registry key
        Dim Val As Object
        Val = rkey.GetValue(KeyName)

        ' Close registry key, no more used
        rkey.Close()
        ' Value was not found
        If Val Is Nothing Then Return DefValue

        ' Return read Value, on error raised exception to the caller
        Return Val
    End Function

    ''' <summary>
    ''' Creates the subkey on first write. Errors are shown in a message box and reported as False,
    ''' and no exception reaches the caller.
    ''' </summary>
    Public Function RegWriteValue(ByVal KeyName As String, ByVal Val As String) As Boolean

        ' Open registry key for reading and writing (current user privilege)
        Dim rkey As RegistryKey
        rkey = Registry.CurrentUser.OpenSubKey(RegPath, True)
        ' Schlüssel nicht gefunden:
        If rkey Is Nothing Then
            ' create registry key for current user
            Dim sid As String = Environment.UserDomainName & "\" & Environment.UserName
            Dim unRegSec As New RegistrySecurity()
            ' InheritanceFlags.None means subkeys created later do not receive this rule.
            ' Mono maps no Windows account, and its registry takes the key without the rule.
            Try
                unRegSec.AddAccessRule(New RegistryAccessRule(sid, RegistryRights.QueryValues Or RegistryRights.SetValue Or RegistryRights.CreateSubKey Or RegistryRights.EnumerateSubKeys Or RegistryRights.Notify Or RegistryRights.Delete Or RegistryRights.ReadPermissions Or RegistryRights.ChangePermissions, InheritanceFlags.None, PropagationFlags.None, AccessControlType.Allow))
            Catch ex As System.Security.Principal.IdentityNotMappedException
            End Try
            Try
                rkey = Registry.CurrentUser.CreateSubKey(RegPath, RegistryKeyPermissionCheck.Default, unRegSec)
            Catch ex As Exception
                MessageBox.Show("Fehler beim Erzeugen des Unterschlüssels in der Registry. Werte können nicht geschrieben werden!" & ex.ToString, "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End Try
        End If

        ' Write Key/Value
        Try
            rkey.SetValue(KeyName, Val)
        Catch ex As Exception
            MessageBox.Show("Fehler beim Schreiben des Schlüssels in der Registry. Werte können nicht geschrieben werden!" & ex.ToString, "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            rkey.Close()
            Return False
        End Try

        ' Close registry key, no more used
        rkey.Close()
        Return True
    End Function

End Module
