''' <summary>
''' Reads, writes, deletes and tests per-user registry entries under
''' HKEY_CURRENT_USER\SOFTWARE\&lt;CompanyName&gt;\FileCopyFormatter, with an optional subkey for
''' each folder name. No method lets an exception escape: each catches it and stores the message in
''' err_regstr, and GetKey falls back to its default.
''' </summary>
Module Reg
    ''' <summary>
    ''' Holds the message of the latest caught registry exception. Success never clears it, so it
    ''' only tells a caller what failed last.
    ''' </summary>
    Public err_regstr As String


    Public Function GetKey(ByVal f_folder As String, ByVal f_parm As String, Optional ByVal DefVal As String = "") As String
        Dim rkey As Microsoft.Win32.RegistryKey

        Try
            If f_folder.Length > 0 Then
                ' CreateSubKey opens the key or creates it when it is absent, so even a read
                ' leaves an empty key behind.
                rkey = Microsoft.Win32.Registry.CurrentUser. _
                    CreateSubKey("SOFTWARE\" & CompanyName & "\FileCopyFormatter\" & f_folder)

            Else
                rkey = Microsoft.Win32.Registry.CurrentUser. _
                CreateSubKey("SOFTWARE\" & CompanyName & "\FileCopyFormatter")
            End If

            ' GetValue returns DefVal when f_parm is not present under the key.
            GetKey = rkey.GetValue(f_parm, DefVal)
            rkey.Close()
        Catch ex As Exception
            err_regstr = ex.Message
            GetKey = DefVal
        End Try

    End Function

    Public Sub SaveKey(ByVal f_folder As String, _
                       ByVal f_parm As String, _
                       ByVal f_value As String)
        Dim rkey As Microsoft.Win32.RegistryKey = Nothing

        Try
            If f_folder.Length > 0 Then     'note: keys that are in folder parm are 
                rkey = Microsoft.Win32.Registry.CurrentUser. _
                    CreateSubKey("SOFTWARE\" & CompanyName & "\FileCopyFormatter\" & f_folder)

            Else
                rkey = Microsoft.Win32.Registry.CurrentUser. _
                CreateSubKey("SOFTWARE\" & CompanyName & "\FileCopyFormatter")
            End If

            rkey.SetValue(f_parm, f_value)
        Catch ex As Exception
            err_regstr = ex.Message
        Finally
            ' The key is closed here whether SetValue succeeded or threw.
            If Not rkey Is Nothing Then rkey.Close()
        End Try

    End Sub
    Public Sub RemoveKeyFolder(ByVal f_folder As String)
        Dim rkey As Microsoft.Win32.RegistryKey = Nothing

        Try
            rkey = Microsoft.Win32.Registry.CurrentUser. _
                    CreateSubKey("SOFTWARE\" & CompanyName & "\FileCopyFormatter")
            ' Removes the folder key with all its subkeys. A folder key that does not exist
            ' throws, and the message ends up in err_regstr.
            rkey.DeleteSubKeyTree(f_folder)
        Catch ex As Exception
            err_regstr = ex.Message
        Finally
            If Not rkey Is Nothing Then rkey.Close()
        End Try
    End Sub

    Public Function ExistKeyFolder(ByVal f_folder As String) As Boolean
        Dim rkey As Microsoft.Win32.RegistryKey
        Dim RtnCode As Boolean = False

        Try
            rkey = Microsoft.Win32.Registry.CurrentUser. _
            OpenSubKey("SOFTWARE\\" & CompanyName & "\\FileCopyFormatter\\" & f_folder, True)

            ' OpenSubKey returns Nothing for a missing key, so RtnCode stays False.
            If Not rkey Is Nothing Then
                RtnCode = True
                rkey.Close()
            End If

        Catch ex As Exception
            err_regstr = ex.Message
        End Try
        Return RtnCode
    End Function

End Module
