Imports Microsoft
Imports System.Windows.Forms

''' <summary>
''' Licence values are kept under HKLM. Every member opens its own key handle and closes it before
''' returning, so no handle is held between calls.
''' </summary>
Public Class Kernel : Inherits KernelDispose

#Region "Global Declarations"

    ''' <summary>
    ''' This parent key must already exist. CreateRegKey only adds the REG_KEY_APP subkey beneath
    ''' it.
    ''' </summary>
    Private Const REG_KEY As String = "SOFTWARE\MICROSOFT\WINDOWS NT\CURRENTVERSION\SETUP"
    Private Const REG_KEY_APP As String = "winsfac"

    ''' <summary>
    ''' Create and register on a specific area of the Registry.
    ''' </summary>
    ''' <returns>Returns boolean value.</returns>
    ''' <remarks></remarks>
    Public Function CreateRegKey() As Boolean
        Dim result As Boolean = False
        Dim reg As Win32.RegistryKey = Nothing
        Try
            ' OpenSubKey returns Nothing when the key is missing or cannot be opened. The next
            ' line then throws, so the user sees a message box and the method returns False.
            reg = Win32.Registry.LocalMachine.OpenSubKey(REG_KEY, True)
            ' CreateSubKey opens the subkey if it already exists, so calling this again leaves the
            ' stored values in place.
            reg.CreateSubKey(REG_KEY_APP)
            result = True
        Catch ex As Exception
            result = False
            MessageBox.Show(ex.Message, My.Application.Info.Title + " - Kernel [CreateRegKey]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' This runs on failure as well, so the handle is always released.
            If Not IsNothing(reg) Then
                reg.Close()
            End If
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Create and register the product's serial number on a specific area of the Registry.
    ''' </summary>
    ''' <returns>Returns boolean value.</returns>
    ''' <remarks></remarks>
    ''' 
    Public Function CreateRegSerialKeyValue(ByVal value As String) As Boolean
        Dim result As Boolean = False
        Dim reg As Win32.RegistryKey = Nothing
        Try
            ' This needs CreateRegKey to have run first. Without the subkey, reg is Nothing,
            ' SetValue throws and the method returns False. An existing "Serial" value is
            ' overwritten.
            reg = Win32.Registry.LocalMachine.OpenSubKey(REG_KEY + "\" + REG_KEY_APP, True)
            reg.SetValue("Serial", value)
            result = True
        Catch ex As Exception
            result = False
            MessageBox.Show(ex.Message, My.Application.Info.Title + " - Kernel [CreateRegKeyValue]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            If Not IsNothing(reg) Then
                reg.Close()
            End If
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Create and register the product's unique key on a specific area of the Registry.
    ''' </summary>
    ''' <returns>Returns boolean value.</returns>
    ''' <remarks></remarks>
    ''' 
    Public Function CreateRegKeyValue(ByVal value As String) As Boolean
        Dim result As Boolean = False
        Dim reg As Win32.RegistryKey = Nothing
        Try
            ' The same precondition applies here. The value is named "Key" and is read back by
            ' GetRegProductKey.
            reg = Win32.Registry.LocalMachine.OpenSubKey(REG_KEY + "\" + REG_KEY_APP, True)
            reg.SetValue("Key", value)
            result = True
        Catch ex As Exception
            result = False
            MessageBox.Show(ex.Message, My.Application.Info.Title + " - Kernel [CreateRegKeyValue]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            If Not IsNothing(reg) Then
                reg.Close()
            End If
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Create and register In development key values on a specific area of the Registry.
    ''' </summary>
    ''' <returns>Returns boolean value.</returns>
    ''' <remarks></remarks>
    Public Function CreateRegKeyValue() As Boolean
        ' This overload takes no argument. It resets Serial and Key to empty strings and writes
        ' back the current development key under "Check".
        Dim result As Boolean = False
        Dim reg As Win32.RegistryKey = Nothing
        Dim _PD_KEY As String = ""
        Try
            reg = Win32.Registry.LocalMachine.OpenSubKey(REG_KEY + "\" + REG_KEY_APP, True)
            ' The key is read before anything is written so that "Check" keeps its value. If
            ' "Check" is absent, the getter gives "" and "Check" is created empty.
            _PD_KEY = Me.GetDevelopmentKey
            Using SECUR As New Security
                ' The values are emptied, not deleted. CheckRegOpenSubKey therefore still returns
                ' True afterwards, because it only tests that the names exist.
                reg.SetValue("Serial", "")
                reg.SetValue("Key", "")
                reg.SetValue("Check", _PD_KEY)
            End Using
            result = True
        Catch ex As Exception
            result = False
            MessageBox.Show(ex.Message, My.Application.Info.Title + " - Kernel [CreateRegKeyValue]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            If Not IsNothing(reg) Then
                reg.Close()
            End If
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Open the current registry.
    ''' </summary>
    ''' <returns>Returns boolean value.</returns>
    ''' <remarks></remarks>
    Public Function CheckRegOpenSubKey() As Boolean
        ' Returns True only when the subkey opens and both the "Serial" and "Key" value names
        ' exist. Their contents are not checked. Any exception gives False, and no message is
        ' shown.
        Dim result As Boolean = True
        Dim reg As Win32.RegistryKey = Nothing
        Try
            reg = Win32.Registry.LocalMachine.OpenSubKey(REG_KEY + "\" + REG_KEY_APP, True)
            result = Not IsNothing(reg)
            If result Then
                If Not reg.GetValueNames.Contains("Serial") Then
                    result = False
                    ' Exit Try passes through Finally, so the key is still closed.
                    Exit Try
                End If
                If Not reg.GetValueNames.Contains("Key") Then
                    result = False
                    Exit Try
                End If
            End If
        Catch ex As Exception
            result = False
        Finally
            If Not IsNothing(reg) Then
                reg.Close()
            End If
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Get the registered product's serial number from its specifc area of registry.
    ''' </summary>
    ''' <value>Returns registry's product serial number.</value>
    ''' <returns>Returns registry's product serial number.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property GetRegSerialKey() As String
        Get
            ' Never returns Nothing. A missing subkey, a missing value or a failed open all give
            ' "". The key is opened with write access, so a caller without write rights on it also
            ' gets "".
            Dim result As String = ""
            Dim reg As Win32.RegistryKey = Nothing
            Try
                reg = Win32.Registry.LocalMachine.OpenSubKey(REG_KEY + "\" + REG_KEY_APP, True)
                result = reg.GetValue("Serial")
                If IsNothing(result) Then
                    result = ""
                End If
            Catch ex As Exception
                result = ""
            Finally
                If Not IsNothing(reg) Then
                    reg.Close()
                End If
            End Try
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Get the registration product's key from the particular area of the registry.
    ''' </summary>
    ''' <value>Returns key's value in String.</value>
    ''' <returns>Returns registered key.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property GetRegProductKey() As String
        Get
            ' Same rules as GetRegSerialKey, applied to the "Key" value.
            Dim result As String = ""
            Dim reg As Win32.RegistryKey = Nothing
            Try
                reg = Win32.Registry.LocalMachine.OpenSubKey(REG_KEY + "\" + REG_KEY_APP, True)
                result = reg.GetValue("Key")
                If IsNothing(result) Then
                    result = ""
                End If
            Catch ex As Exception
                result = ""
            Finally
                If Not IsNothing(reg) Then
                    reg.Close()
                End If
            End Try
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Get the registration product's development key from the particular area of the registry.
    ''' </summary>
    ''' <value>Returns key's value in String.</value>
    ''' <returns>Returns registration development key.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property GetDevelopmentKey() As String
        Get
            ' Returns the stored "Check" value as it is. DecryptDevelopmentKey gives the decrypted
            ' form.
            Dim result As String = ""
            Dim reg As Win32.RegistryKey = Nothing
            Try
                reg = Win32.Registry.LocalMachine.OpenSubKey(REG_KEY + "\" + REG_KEY_APP, True)
                result = reg.GetValue("Check")
                If IsNothing(result) Then
                    result = ""
                End If
            Catch ex As Exception
                result = ""
            Finally
                If Not IsNothing(reg) Then
                    reg.Close()
                End If
            End Try
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Decrypt registration development key.
    ''' </summary>
    ''' <value></value>
    ''' <returns>Returns decrypted value of the development key.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property DecryptDevelopmentKey() As String
        Get
            Dim result As String = ""
            Dim reg As Win32.RegistryKey = Nothing
            Try
                reg = Win32.Registry.LocalMachine.OpenSubKey(REG_KEY + "\" + REG_KEY_APP, True)
                result = reg.GetValue("Check")
                ' If "Check" is missing, result is Nothing and Trim throws. The catch then returns
                ' "".
                If result.Trim.Length > 0 Then
                    Using SECUR As New Security
                        ' The decryption key is the application serial from Security. This is the
                        ' same value ValidateRegSerialKey compares against.
                        result = DecryptDevlopmentKeys(SECUR.GenerateApplicationSerial, result)
                    End Using
                Else
                    result = ""
                End If
            Catch ex As Exception
                result = ""
            Finally
                If Not IsNothing(reg) Then
                    reg.Close()
                End If
            End Try
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Get Decrypted Development Key.
    ''' </summary>
    ''' <param name="pKeyCode">Machine Id.</param>
    ''' <param name="pKey">Encrypted Development Key.</param>
    ''' <returns>Return Decrypted String.</returns>
    ''' <remarks></remarks>
    Private Function DecryptDevlopmentKeys(ByVal pKeyCode As String, ByVal pKey As String) As String
        ' Any decryption failure gives "" instead of an exception. Callers therefore cannot tell a
        ' failed decryption from an empty value.
        Dim _RES As String = ""
        Try
            Using SECUR As New Security
                _RES = SECUR.Decrypt(pKey, pKeyCode)
            End Using
        Catch ex As Exception
            _RES = ""
        End Try
        Return _RES
    End Function

    ''' <summary>
    ''' Validate registered serial key.
    ''' </summary>
    ''' <returns>Returns boolean value.</returns>
    ''' <remarks></remarks>
    Public Function ValidateRegSerialKey(Optional ByVal SerialKey As String = "") As Boolean
        ' With no argument, the serial stored in the registry is checked. Otherwise the given
        ' serial is checked. Either way the comparison with the generated serial is exact and
        ' case-sensitive.
        Dim result As Boolean = True
        Dim serial As String = ""
        Try
            Using SECUR As New Security
                serial = SECUR.GenerateApplicationSerial
            End Using
            ' An argument made only of spaces counts as empty, so the registry value is used
            ' instead.
            If SerialKey.Trim.Length = 0 Then
                Dim tserial As String = Me.GetRegSerialKey
                If tserial = serial Then
                    result = True
                Else
                    result = False
                End If
            Else
                If SerialKey = serial Then
                    result = True
                Else
                    result = False
                End If
            End If
        Catch ex As Exception
            result = False
        Finally
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Validate Application Key.
    ''' </summary>
    ''' <param name="appFeature"></param>
    ''' <param name="appSerial"></param>
    ''' <param name="appKey"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ValidateKey(ByVal appFeature As Integer,
                                ByVal appSerial As String,
                                ByVal appKey As String) As Boolean
        ' The result comes from Security.ValidateApplicationKey. Any exception there is treated as
        ' an invalid key.
        Dim result As Boolean = True
        Dim serial As String = ""
        Try
            Using SECUR As New Security
                result = SECUR.ValidateApplicationKey(appKey, appSerial, appFeature)
            End Using
        Catch ex As Exception
            result = False
        Finally
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Delete registered serial key and application key.
    ''' </summary>
    ''' <returns>Returns boolean value.</returns>
    ''' <remarks></remarks>
    Public Function DeleteRegKeyValue() As Boolean
        Dim result As Boolean = False
        Dim reg As Win32.RegistryKey = Nothing
        Try
            reg = Win32.Registry.LocalMachine.OpenSubKey(REG_KEY + "\" + REG_KEY_APP, True)
            ' DeleteValue throws when the value does not exist. If "Serial" is absent, "Key" is
            ' left in place and the method returns False after showing the error.
            reg.DeleteValue("Serial")
            reg.DeleteValue("Key")
            result = True
        Catch ex As Exception
            result = False
            MessageBox.Show(ex.Message, My.Application.Info.Title + " - Kernel [DeleteRegKeyValue]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            If Not IsNothing(reg) Then
                reg.Close()
            End If
        End Try
        Return result
    End Function

#End Region


End Class
