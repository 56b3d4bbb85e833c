''' <summary>
''' Stand-in for Windows' registry editor (regedit.exe), which does not exist on this machine.
''' It does the two calls of the Outlook tool and no more, on Microsoft.Win32.Registry, the store
''' that the tool reads: "/E Datei Key" writes a key of HKEY_CURRENT_USER with its subkeys and their
''' values (string, dword, binary) to Datei in regedit's text form, and writes no file where the key
''' does not exist; "Datei" writes the keys and values of such a file back.
''' </summary>
Module Regedit
    Const Wurzel As String = "HKEY_CURRENT_USER\"

    Function Main(ByVal Args() As String) As Integer
        If Args.Length = 3 AndAlso Args(0).ToUpper() = "/E" Then
            Return Exportieren(Args(1), Args(2))
        ElseIf Args.Length = 1 Then
            Return Importieren(Args(0))
        End If
        Return 1
    End Function

    Function Exportieren(ByVal Datei As String, ByVal Pfad As String) As Integer
        Using Key = Registry.CurrentUser.OpenSubKey(Pfad.Substring(Wurzel.Length))
            If Key Is Nothing Then Return 1
            Dim Zeilen As New List(Of String) From {"Windows Registry Editor Version 5.00", ""}
            KeySchreiben(Key, Zeilen)
            File.WriteAllLines(Datei, Zeilen, Encoding.Unicode)
        End Using
        Return 0
    End Function

    Sub KeySchreiben(ByVal Key As RegistryKey, ByVal Zeilen As List(Of String))
        Zeilen.Add("[" + Key.Name + "]")
        For Each Name In Key.GetValueNames()
            Dim Wert As Object = Key.GetValue(Name)
            Dim Text As String
            Select Case Key.GetValueKind(Name)
                Case RegistryValueKind.DWord
                    Text = "dword:" + CInt(Wert).ToString("x8")
                Case RegistryValueKind.Binary
                    Text = "hex:" + String.Join(",", CType(Wert, Byte()).Select(Function(b) b.ToString("x2")))
                Case Else
                    Text = Zitieren(CStr(Wert))
            End Select
            Zeilen.Add(If(Name = "", "@", Zitieren(Name)) + "=" + Text)
        Next
        Zeilen.Add("")
        For Each Name In Key.GetSubKeyNames()
            Using Unterkey = Key.OpenSubKey(Name)
                KeySchreiben(Unterkey, Zeilen)
            End Using
        Next
    End Sub

    Function Importieren(ByVal Datei As String) As Integer
        Dim Key As RegistryKey = Nothing
        For Each Zeile In File.ReadAllLines(Datei)
            If Zeile.StartsWith("[" + Wurzel) Then
                If Key IsNot Nothing Then Key.Close()
                Key = Registry.CurrentUser.CreateSubKey(Zeile.Substring(Wurzel.Length + 1, Zeile.Length - Wurzel.Length - 2))
            ElseIf Key IsNot Nothing AndAlso (Zeile.StartsWith("@=") OrElse Zeile.StartsWith("""")) Then
                Dim Pos As Integer = 1
                Dim Name As String = If(Zeile.StartsWith("@"), "", Entzitieren(Zeile, Pos))
                Dim Wert As String = Zeile.Substring(Pos + 1)
                If Wert.StartsWith("dword:") Then
                    Key.SetValue(Name, Convert.ToInt32(Wert.Substring(6), 16), RegistryValueKind.DWord)
                ElseIf Wert.StartsWith("hex:") Then
                    Dim Bytes = Wert.Substring(4).Split({","c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(h) Convert.ToByte(h, 16)).ToArray()
                    Key.SetValue(Name, Bytes, RegistryValueKind.Binary)
                Else
                    Pos = 1
                    Key.SetValue(Name, Entzitieren(Wert, Pos), RegistryValueKind.String)
                End If
            End If
        Next
        If Key IsNot Nothing Then Key.Close()
        Return 0
    End Function

    'Text in Anführungszeichen, mit \ vor \ und "
    Function Zitieren(ByVal Text As String) As String
        Return """" + Text.Replace("\", "\\").Replace("""", "\""") + """"
    End Function

    'Liest den Text in Anführungszeichen ab Pos (hinter dem ersten "); Pos steht danach hinter dem schließenden "
    Function Entzitieren(ByVal Zeile As String, ByRef Pos As Integer) As String
        Dim Text As New StringBuilder
        Do While Zeile(Pos) <> """"c
            If Zeile(Pos) = "\"c Then Pos += 1
            Text.Append(Zeile(Pos))
            Pos += 1
        Loop
        Pos += 1
        Return Text.ToString()
    End Function
End Module
