' Wraps reading, creating, writing and deleting registry subkeys under a root key passed in,
' returning a result instead of throwing. Writing opens the subkey for writing and, when it cannot
' be opened, creates it through the create helper and then calls itself again. Create, write and
' delete failures show a critical message box naming the root, error text and path, while reads
' fall back silently to the default.
Imports Microsoft.Win32
Module iB_Registry

    ''' <summary>
    ''' Returns Def on any failure, with no message; a missing subkey makes the next call throw, and
    ''' a missing value gives Def.
    ''' </summary>
    Public Function iBGetRegKey(ByVal Type As RegistryKey, ByVal SubKey As String, ByVal KeyName As String, Optional ByVal Def As String = "") As String
        Dim Key As RegistryKey
        Try
            Key = Type.OpenSubKey(SubKey)
            ' A value of any registry type is turned into text, so a DWORD of 5 comes back as "5".
            iBGetRegKey = Key.GetValue(KeyName, Def).ToString
            Key.Close()
            Key = Nothing
        Catch ex As Exception
            Key = Nothing
            iBGetRegKey = Def
        End Try
    End Function

    Function iBCreateRegKey(ByVal Type As RegistryKey, ByVal SubKey As String) As Boolean
        Dim Key As RegistryKey
        Try
            Key = Type.CreateSubKey(SubKey)
            Key.Close()
            Key = Nothing
            iBCreateRegKey = True
        Catch ex As Exception
            Key = Nothing
            iBCreateRegKey = False
            MsgBox("Error: " & (Type.ToString) & """" & ex.Message & """" & vbLf & vbCr & SubKey, MsgBoxStyle.Critical, "Registry Client::iBCreateRegKey")
        End Try
    End Function

    Public Function iBSetRegKey(ByVal Type As RegistryKey, ByVal SubKey As String, ByVal KeyName As String, ByVal KeyValue As String) As Boolean
        Dim Key As RegistryKey
        Try
            ' Opening for writing gives Nothing for a missing subkey, so SetValue then throws and
            ' the handler finds Key still Nothing.
            Key = Type.OpenSubKey(SubKey, True)
            Key.SetValue(KeyName, KeyValue)
            Key.Close()
            Key = Nothing
            iBSetRegKey = True
        Catch ex As Exception
            ' A subkey that could not be opened is taken as missing: create it and retry. If
            ' creation fails, only iBCreateRegKey's message shows.
            If Key Is Nothing Then
                ' If creation fails, the function keeps its default result of False.
                If iBCreateRegKey(Type, SubKey) Then
                    iBSetRegKey = iBSetRegKey(Type, SubKey, KeyName, KeyValue)
                End If
                Key = Nothing
            Else
                MsgBox("Error: " & (Type.ToString) & """" & ex.Message & """" & vbLf & vbCr & SubKey & "\" & KeyName, MsgBoxStyle.Critical, "Registry Client::iBSetRegKey")
                iBSetRegKey = False
                Key.Close()
                Key = Nothing
            End If
        End Try
    End Function
    Public Function iBDeleteRegKey(ByVal Type As RegistryKey, ByVal SubKey As String) As Boolean
        Try
            ' Removes the subkey with all its children, and a missing subkey throws, giving False
            ' with a message.
            Type.DeleteSubKeyTree(SubKey)
            iBDeleteRegKey = True
        Catch ex As Exception
            iBDeleteRegKey = False
            MsgBox("Error: " & (Type.ToString) & """" & ex.Message & """" & vbLf & vbCr & SubKey, MsgBoxStyle.Critical, "Registry Client::iBDeleteRegKey")
        End Try
    End Function

End Module
