''' <summary>
''' Registry access for settings. A path names a value: its last segment is the value name and
''' the rest is the key, e.g. "Software\CALDATEC\DbEditor\PosH" is value PosH of key
''' Software\CALDATEC\DbEditor.
''' </summary>
Module basRegistry
    Public Enum RegistryRoot
        CurrentUser
    End Enum

    Private Function RootKey(ByVal Root As RegistryRoot) As Microsoft.Win32.RegistryKey
        Return Microsoft.Win32.Registry.CurrentUser
    End Function

    Private Function KeyPart(ByVal Path As String) As String
        Return Path.Substring(0, Path.LastIndexOf("\"))
    End Function

    Private Function ValuePart(ByVal Path As String) As String
        Return Path.Substring(Path.LastIndexOf("\") + 1)
    End Function

    Public Sub create_Sub_Key(ByVal Root As RegistryRoot, ByVal KeyPath As String)
        RootKey(Root).CreateSubKey(KeyPath).Close()
    End Sub

    ''' <summary>
    ''' The key is created when it is missing.
    ''' </summary>
    Public Sub set_Key_Value(ByVal Root As RegistryRoot, ByVal Path As String, ByVal Value As String)
        Using Key As Microsoft.Win32.RegistryKey = RootKey(Root).CreateSubKey(KeyPart(Path))
            Key.SetValue(ValuePart(Path), Value)
        End Using
    End Sub

    ''' <summary>
    ''' Returns "" when the key or the value is missing.
    ''' </summary>
    Public Function read_value(ByVal Root As RegistryRoot, ByVal Path As String) As String
        Using Key As Microsoft.Win32.RegistryKey = RootKey(Root).OpenSubKey(KeyPart(Path))
            If Key Is Nothing Then Return ""
            Return Key.GetValue(ValuePart(Path), "").ToString
        End Using
    End Function

    Public Sub delete_Value(ByVal Root As RegistryRoot, ByVal Path As String)
        delete_Key_Value(Root, Path, ValuePart(Path))
    End Sub

    ''' <summary>
    ''' Removes value Name from the key of Path, the path SaveKey stored the value under.
    ''' </summary>
    Public Sub delete_Key_Value(ByVal Root As RegistryRoot, ByVal Path As String, ByVal Name As String)
        Using Key As Microsoft.Win32.RegistryKey = RootKey(Root).OpenSubKey(KeyPart(Path), True)
            If Key IsNot Nothing Then Key.DeleteValue(Name, False)
        End Using
    End Sub
End Module
