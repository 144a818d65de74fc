' Reads and writes registry values for the host mail application and for this add-in's own
' registration. uSetRegValues and uSetRegValue_SendPic write the "Send Pictures With Document"
' mail option for the current user, creating the key when absent. uGetRegValue_SendPic reads that
' option back and uses negative codes for a missing key or an error. The bitness and install
' readers return display strings, as used by uGetDiagnostics, and add a trailing asterisk to tell
' a missing key from a missing value.
Imports Microsoft.Win32

Module modRegistry

    ''' <summary>
    ''' Both host paths contain a fixed version segment, so settings stored under any other
    ''' version's key are neither read nor written here.
    ''' </summary>
    Private Const Reg_Options_Mail As String = "SOFTWARE\\Microsoft\\Office\\15.0\\Outlook\\Options\\Mail"
    Private Const Reg_Outlook_Bitness As String = "SOFTWARE\\Microsoft\\Office\\15.0\\Outlook"
    Private Const Reg_AddIn_Name As String = "SOFTWARE\\Microsoft\\Office\\Outlook\\Addins\\Ralsarex.OutlookAddIn"

    Public Sub uSetRegValues()
        'configure the tracking options

        Dim rkSendPicSubKey As RegistryKey

        Try

            ' The key is opened writable because a value is set below. CreateSubKey covers a user
            ' who has never had the key.
            rkSendPicSubKey = Registry.CurrentUser.OpenSubKey(Reg_Options_Mail, True)

            If rkSendPicSubKey Is Nothing Then
                rkSendPicSubKey = Registry.CurrentUser.CreateSubKey(Reg_Options_Mail)
            End If

            If Not rkSendPicSubKey Is Nothing Then

                ' The stored value is the inverse of gInsertImage: False writes 1 and True writes
                ' 0, matching the meaning given in uGetRegValue_SendPic (0 = send, 1 = do not
                ' send). Each branch closes the key and warns that a restart is needed.
                Select Case gInsertImage

                    Case Is = False
                        rkSendPicSubKey.SetValue("Send Pictures With Document", 1)
                        rkSendPicSubKey.Close()
                        MsgBox("Change will not take effect until Outlook is restarted", MsgBoxStyle.OkOnly, "Ralsarex")

                    Case Is = True
                        rkSendPicSubKey.SetValue("Send Pictures With Document", 0)
                        rkSendPicSubKey.Close()
                        MsgBox("Change will not take effect until Outlook is restarted", MsgBoxStyle.OkOnly, "Ralsarex")

                End Select

            End If

        Catch ex As Exception
            handleError(ex, "modUtilities", "uSetRegValues", "")
        End Try

    End Sub

    ''' <summary>
    ''' Unlike uSetRegValues, this always writes 0 whatever gInsertImage holds. True means the value
    ''' was written. False means the key could not be opened or created, or an exception was
    ''' reported through handleError.
    ''' </summary>
    Public Function uSetRegValue_SendPic() As Boolean

        Dim rkSendPicSubKey As RegistryKey
        Try

            rkSendPicSubKey = Registry.CurrentUser.OpenSubKey(Reg_Options_Mail, True)
            If rkSendPicSubKey Is Nothing Then
                rkSendPicSubKey = Registry.CurrentUser.CreateSubKey(Reg_Options_Mail)
            End If

            If Not rkSendPicSubKey Is Nothing Then
                rkSendPicSubKey.SetValue("Send Pictures With Document", 0)
                rkSendPicSubKey.Close()
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            handleError(ex, "modUtilities", "uSetRegValue_SendPic", "")
            Return False
        End Try
    End Function

    Public Function uGetRegValue_SendPic() As Integer

        'returns the value of the registry setting
        '0 = send pictures with message
        '1 = DO NOT send pictures with message


        Try

            ' -1 means the key is absent, and the GetValue default also gives -1 when the key
            ' exists without the value. -2 covers any exception, including a refused writable open
            ' or a value that CInt cannot convert.
            Dim rkSendPicSubKey As RegistryKey = Registry.CurrentUser.OpenSubKey(Reg_Options_Mail, True)
            If rkSendPicSubKey Is Nothing Then
                dbg("Reg Value = -1")
                Return -1
            End If
            rkSendPicSubKey.Close()
            Dim rVal As Integer = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\" + Reg_Options_Mail, "Send Pictures With Document", -1))
            dbg("Reg Value = " + rVal.ToString)
            Return rVal

        Catch ex As Exception
            dbg("Registry Error - " + ex.Message)
            Return -2
        End Try
    End Function

    Public Function uGetOutlookBitness() As String

        'expected value is 32 or 64
        Try
            ' The machine-wide key is opened read-only just to test that it exists. "n/a *" means
            ' there is no key, plain "n/a" means the key has no Bitness value, and "Error" means
            ' an exception occurred.
            Dim rkBitnessSubKey As RegistryKey = Registry.LocalMachine.OpenSubKey(Reg_Outlook_Bitness, False)
            If rkBitnessSubKey Is Nothing Then
                Return "n/a *"
            End If
            rkBitnessSubKey.Close()

            Dim rValue As String = CStr(My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\" + Reg_Outlook_Bitness, "Bitness", "n/a"))
            Return rValue

        Catch ex As Exception
            Return "Error"
        End Try

    End Function

    Public Function uGetRalsarexInstall() As String

        Try

            ' Same pattern for the current user: "Missing *" when the add-in key is absent, and
            ' "Missing" when the key has no Description value.
            Dim rkBaninstSubKey As RegistryKey = Registry.CurrentUser.OpenSubKey(Reg_AddIn_Name, False)
            If rkBaninstSubKey Is Nothing Then
                Return "Missing *"
            End If
            rkBaninstSubKey.Close()

            Dim rValue As String = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\" + Reg_AddIn_Name, "Description", "Missing"))
            Return rValue

        Catch ex As Exception
            Return "Error"
        End Try

    End Function

End Module
