''' <summary>
''' Hilfen der Tests: ein Profil (PST-Dateien, Konten-Schlüssel) anlegen und wieder entfernen,
''' das Hauptformular so öffnen wie das Programm es erzeugt, und Meldungen (MsgBox) beantworten.
''' </summary>
Module Umgebung
    Public ReadOnly OutlookOrdner As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "Microsoft", "Outlook")
    Public ReadOnly StdOutlookPST As String = Path.Combine(OutlookOrdner, "Outlook.pst")
    Public ReadOnly StdArchivePST As String = Path.Combine(OutlookOrdner, "archive.pst")
    'Programmordner = Sicherungsordner
    Public ReadOnly ProgrammOrdner As String = Path.GetDirectoryName(GetType(Outlook_Tool.Outlook).Assembly.Location)
    Public Const KontenKey As String = "Software\Microsoft\Windows NT\CurrentVersion\Windows Messaging Subsystem\Profiles\Outlook\9375CFF0413111d3B88A00104B2A6676"

    Sub Aufraeumen()
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            f.Dispose()
        Next
        For Each Datei In {"outlook.pst", "archive.pst", "E-Mail-Konten.reg"}
            File.Delete(Path.Combine(ProgrammOrdner, Datei))
        Next
        File.Delete(StdOutlookPST)
        File.Delete(StdArchivePST)
        Registry.CurrentUser.DeleteSubKeyTree(KontenKey, False)
    End Sub

    Sub DateiAnlegen(ByVal Pfad As String, ByVal Bytes As Integer, Optional ByVal Inhalt As Byte = 1)
        Directory.CreateDirectory(Path.GetDirectoryName(Pfad))
        File.WriteAllBytes(Pfad, Enumerable.Repeat(Inhalt, Bytes).ToArray())
    End Sub

    'Beide PST-Dateien im Standard Ordner und der Konten-Schlüssel
    Sub ProfilAnlegen()
        DateiAnlegen(StdOutlookPST, 100, 7)
        DateiAnlegen(StdArchivePST, 50, 8)
        KontenAnlegen()
    End Sub

    Sub KontenAnlegen()
        Using Key = Registry.CurrentUser.CreateSubKey(KontenKey)
            Key.SetValue("NextAccountID", 3, RegistryValueKind.DWord)
            Using Konto = Key.CreateSubKey("00000002")
                Konto.SetValue("Account Name", "post@example.org")
                Konto.SetValue("Clsid", New Byte() {&HED, &H96, &H0, &H4A}, RegistryValueKind.Binary)
            End Using
        End Using
    End Sub

    Function Oeffnen() As Outlook_Tool.Outlook
        Dim Fenster As New Outlook_Tool.Outlook()
        Fenster.Show()
        Application.DoEvents()
        Return Fenster
    End Function

    Function Element(Of T As Control)(ByVal Fenster As Form, ByVal Name As String) As T
        Return CType(Fenster.Controls.Find(Name, True)(0), T)
    End Function

    Sub Klicken(ByVal Fenster As Form, ByVal Name As String)
        Element(Of Button)(Fenster, Name).PerformClick()
    End Sub

    'Löst das Click-Ereignis aus, auch wo PerformClick es nicht kann (Label, gesperrtes Formular)
    Sub KlickAusloesen(ByVal Element As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Element, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Führt Aktion aus, schließt jede Meldung, die dabei erscheint, und gibt ihre Texte zurück.
    ''' Bei wird aufgerufen, während eine Meldung offen ist.
    ''' </summary>
    Function Meldungen(ByVal Aktion As Action, Optional ByVal Bei As Action = Nothing) As List(Of String)
        Dim Texte As New List(Of String)
        Dim Gesehen As New HashSet(Of Form)
        Using Uhr As New Timer With {.Interval = 50}
            AddHandler Uhr.Tick,
                Sub()
                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                        If f.GetType().Name = "MessageBoxForm" AndAlso Gesehen.Add(f) Then
                            Texte.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                            If Bei IsNot Nothing Then Bei()
                            f.DialogResult = DialogResult.OK
                        End If
                    Next
                End Sub
            Uhr.Start()
            Aktion()
        End Using
        Return Texte
    End Function

    'Verlässt ein Textfeld, wie es der Benutzer mit der Tab-Taste tut
    Sub Eingeben(ByVal Feld As TextBox, ByVal Text As String)
        Feld.Focus()
        Feld.Text = Text
        Feld.FindForm().SelectNextControl(Feld, True, True, True, True)
        Application.DoEvents()
    End Sub
End Module
