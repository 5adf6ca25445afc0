Imports Microsoft.Win32

Module clsNGSRegistry

    ''' <summary>
    ''' Codes 0 to 6 pick a root hive as the labels show. Any other code gives Nothing, so the
    ''' functions below return False or an empty string, except DeleteValue, which still returns
    ''' True.
    ''' </summary>
    Private Function GetRegKey(ByVal lngRoot As Integer) As RegistryKey

        Select Case lngRoot
            Case 0 '= HKEY_CLASSES_ROOT
                GetRegKey = Registry.ClassesRoot
            Case 1 '= HKEY_CURRENT_CONFIG
                GetRegKey = Registry.CurrentConfig
            Case 2 '= HKEY_CURRENT_USER
                GetRegKey = Registry.CurrentUser
            Case 3 '= HKEY_DYNAMIC_DATA
                GetRegKey = Registry.DynData
            Case 4 '= HKEY_LOCAL_MACHINE
                GetRegKey = Registry.LocalMachine
            Case 5 '= HKEY_PERFORMANCE_DATA
                GetRegKey = Registry.PerformanceData
            Case 6 '= HKEY_USERS
                GetRegKey = Registry.Users
        End Select

    End Function
    Public Function DoesKeyExist(ByVal lngRootKey As Integer, ByVal strKey As String) As Boolean

        Dim key As RegistryKey

        'find the base key
        key = GetRegKey(lngRootKey)
        Try
            key = key.OpenSubKey(strKey, False)
        Catch
            'i know this is not recommended to do, but since we are only
            'determing if it exists or does not simply bury it.
        End Try

        'determine if key is nothing.  if it is then it doesnt exist
        'otherwise it exist.
        If key Is Nothing Then
            DoesKeyExist = False
        Else
            DoesKeyExist = True
        End If

        'release resources
        If Not key Is Nothing Then
            key.Close()
            key = Nothing
        End If

    End Function
    Public Function CreateKey(ByVal lngrootkey As Integer, ByVal strKey As String) As Boolean

        Dim key As RegistryKey

        'find the base key and create the new subkey
        key = GetRegKey(lngrootkey)
        Try
            key = key.CreateSubKey(strKey)
        Catch
            'just bury it
            key = Nothing
        End Try

        'determine if key was created
        If key Is Nothing Then
            CreateKey = False
        Else
            CreateKey = True

            'release resources
            key.Close()
            key = Nothing
        End If

    End Function
    Public Function DeleteKey(ByVal lngrootkey As Integer, ByVal strKey As String, Optional ByVal bRecursive As Boolean = False) As Boolean

        Dim keybase As RegistryKey
        Dim keychild As RegistryKey

        ' Returning early on a missing key means the OpenSubKey below is expected to find the key
        ' before SubKeyCount is read.
        If DoesKeyExist(lngrootkey, strKey) = False Then
            Return False
        End If

        'find the base key
        keybase = GetRegKey(lngrootkey)

        'check to see if it has any children keys.  deletesubkey does not
        'delete children.  a more sufficient method is deletesubkeytree 
        'which works on the children recursively but we dont want to delete
        'children if it isnt necessary.  if it isnt necesary than we use 
        'delete subkey.
        keychild = keybase.OpenSubKey(strKey)
        If keychild.SubKeyCount > 0 Then
            keybase.DeleteSubKeyTree(strKey)
        Else
            keybase.DeleteSubKey(strKey)
        End If
        keychild.Close()


        keybase.Close()
        keybase = Nothing
        Return True

    End Function
    Public Function QueryValue(ByVal lngrootkey As Integer, ByVal strKey As String, ByVal strValName As String, ByVal objDefault As String) As String

        Dim key As RegistryKey

        'find the key/subkey and query for the value.  to default to a blank 
        'string if an error occurs.
        key = GetRegKey(lngrootkey)
        Try
            key = key.OpenSubKey(strKey)
            If key Is Nothing Then
                ' A missing subkey gives an empty string, not objDefault. objDefault is returned
                ' only when the key opens but the value is absent.
                QueryValue = ""
                Exit Function
            End If

            'query for the value
            QueryValue = key.GetValue(strValName, objDefault)

            'release resources
            key.Close()
            key = Nothing
        Catch
            QueryValue = ""
        End Try

    End Function
    Public Function CreateValue(ByVal lngrootkey As Integer, ByVal strKey As String, ByVal strValName As String, ByVal objVal As String) As Boolean

        Dim key As RegistryKey

        'check the key/subkey to see if it exists and if it doesnt
        'create it.  we do this because the setvalue function will not
        'create a value if the key as well does not exist.
        If DoesKeyExist(lngrootkey, strKey) = False Then
            If CreateKey(lngrootkey, strKey) = False Then
                ' Leaving here returns the Boolean default, False.
                Exit Function
            End If
        End If

        'find the key/subkey and set the specified value
        key = GetRegKey(lngrootkey)
        Try
            ' The key is opened writable because SetValue needs write access and would throw on a
            ' read-only handle.
            key = key.OpenSubKey(strKey, True)
        Catch
            CreateValue = False
            key = Nothing
        End Try
        If Not key Is Nothing Then
            key.SetValue(strValName, objVal)
            ' Flush writes the change out before returning instead of leaving it to the system's
            ' lazy write.
            key.Flush()
            CreateValue = True

            'release resources
            key.Close()
            key = Nothing
        Else
            CreateValue = False
        End If

    End Function
    Public Function DeleteValue(ByVal lngrootkey As Integer, ByVal strKey As String, ByVal strValName As String) As Boolean

        Dim key As RegistryKey

        'find the key/subkey and delete the specified value
        key = GetRegKey(lngrootkey)
        Try
            key = key.OpenSubKey(strKey, True)
            If Not key Is Nothing Then
                key.DeleteValue(strValName)
                key.Flush()
                key.Close()
                key = Nothing
            End If
        Catch
        End Try

        ' This is always True, even when the key or value is missing or the delete throws. Callers
        ' cannot tell from it whether anything was removed.
        DeleteValue = True

    End Function

End Module
