''' <summary>
''' Tests des Hauptformulars, so wie das Programm es erzeugt, mit Profil und Sicherungen aus Umgebung.
''' </summary>
Public Class OutlookTests
    Implements IDisposable

    ''' <summary>
    ''' Aufraeumen closes every open form and deletes the backups in the program folder, both
    ''' default PST files and the account key, so each test starts from an empty profile even if an
    ''' earlier run aborted.
    ''' </summary>
    Public Sub New()
        Aufraeumen()
    End Sub

    ''' <summary>
    ''' Runs the same cleanup after each test, so files and registry entries created here do not
    ''' leak into the next test.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Aufraeumen()
    End Sub

    <Fact>
    Public Sub Start_ZeigtVersionDateienUndKonten()
        ProfilAnlegen()
        ' Overwrites the 100-byte Outlook.pst from ProfilAnlegen with 3 × 1048576 = 3145728 bytes,
        ' exactly 3 MiB, so the size label must read "3 MB", while the 50-byte archive shows "0
        ' MB".
        DateiAnlegen(StdOutlookPST, 3 * 1048576)
        ' Oeffnen shows the form and pumps the message loop, so the Load handler has filled every
        ' control before the checks below.
        Dim Fenster = Oeffnen()

        Dim Version = GetType(Outlook_Tool.Outlook).Assembly.GetName().Version
        Assert.Equal("E-Mail Konten Tool - V." & Version.Major & "." & Version.Minor, Fenster.Text)
        Assert.True(Element(Of CheckBox)(Fenster, "CBStandard1").Checked)
        ' Backslashes are turned into slashes so that a path the form builds with \ still matches
        ' the Path.Combine result on a system whose separator is /.
        Assert.Equal(StdOutlookPST, Element(Of TextBox)(Fenster, "TBoutlookPST").Text.Replace("\", "/"))
        Assert.Equal(StdArchivePST, Element(Of TextBox)(Fenster, "TBarchivePST").Text.Replace("\", "/"))
        Assert.Equal("3 MB", Element(Of Label)(Fenster, "LBLoutlookMB").Text)
        Assert.Equal("0 MB", Element(Of Label)(Fenster, "LBLarchiveMB").Text)
        Assert.True(Element(Of CheckBox)(Fenster, "CBoutlooksave").Checked)
        Assert.True(Element(Of CheckBox)(Fenster, "CBkontensave").Enabled)
        Assert.True(Element(Of CheckBox)(Fenster, "CBkontensave").Checked)
        'Ohne Sicherung bleibt Wiederherstellen gesperrt
        Assert.False(Element(Of Button)(Fenster, "BTNimportieren").Enabled)
        Assert.False(Element(Of CheckBox)(Fenster, "CBoutlookrestore").Enabled)
    End Sub

    <Fact>
    Public Sub Start_OhneProfil_NurVorhandeneSicherungenWiederherstellbar()
        DateiAnlegen(Path.Combine(ProgrammOrdner, "outlook.pst"), 10)
        ' An empty .reg file is enough: the test expects the account restore option to be enabled
        ' just because the file exists.
        File.WriteAllText(Path.Combine(ProgrammOrdner, "E-Mail-Konten.reg"), "")
        Dim Fenster = Oeffnen()

        Assert.Equal("Outlook.pst nicht gefunden!", Element(Of TextBox)(Fenster, "TBoutlookPST").Text)
        Assert.Equal("", Element(Of Label)(Fenster, "LBLoutlookMB").Text)
        Assert.False(Element(Of CheckBox)(Fenster, "CBoutlooksave").Checked)
        Assert.False(Element(Of CheckBox)(Fenster, "CBkontensave").Enabled)
        Assert.True(Element(Of CheckBox)(Fenster, "CBkontenrestore").Enabled)
        Assert.True(Element(Of Button)(Fenster, "BTNimportieren").Enabled)
        Assert.True(Element(Of CheckBox)(Fenster, "CBoutlookrestore").Enabled)
        ' No archive.pst backup was created, so only the archive restore option stays disabled.
        Assert.False(Element(Of CheckBox)(Fenster, "CBarchiverestore").Enabled)
    End Sub

    <Fact>
    Public Sub Info_ZeigtVersionUndSchliesst()
        Dim Fenster = Oeffnen()
        Element(Of Button)(Fenster, "BTNinfo").PerformClick()

        ' Single also asserts that the Info click opened exactly one AboutBox.
        Dim Info = Application.OpenForms.OfType(Of Outlook_Tool.AboutBox).Single()
        Assert.Equal(Fenster.Version + Fenster.Build, Element(Of Label)(Info, "LBLversion").Text)
        Element(Of Button)(Info, "BTNok").PerformClick()
        ' IsDisposed, not just Visible, shows that OK really closed the window.
        Assert.True(Info.IsDisposed)
    End Sub

    <Fact>
    Public Sub Dateiwahl_StandardPfadUndEingaben()
        DateiAnlegen(StdOutlookPST, 10)
        Dim Eigene = Path.Combine(ProgrammOrdner, "Eigene", "Outlook.pst")
        DateiAnlegen(Eigene, 10)
        Dim Fenster = Oeffnen()
        Dim Standard = Element(Of CheckBox)(Fenster, "CBStandard1")
        Dim Pfad = Element(Of TextBox)(Fenster, "TBoutlookPST")

        ' Clearing the default checkbox must unlock both the browse button and the path field.
        Standard.Checked = False
        Assert.True(Element(Of Button)(Fenster, "BTNsuchen1").Enabled)
        Assert.True(Pfad.Enabled)
        'Eine eingegebene vorhandene Datei wird übernommen, eine fehlende zurückgesetzt
        Eingeben(Pfad, Eigene)
        Assert.Equal(Eigene, Pfad.Text)
        ' The entered folder does not exist, so the field falls back to the last accepted path
        ' instead of keeping the typed text.
        Eingeben(Pfad, Path.Combine(ProgrammOrdner, "Fehlt", "Outlook.pst"))
        Assert.Equal(Eigene, Pfad.Text)

        ' Checking the default again replaces the custom path with the standard Outlook.pst
        ' location.
        Standard.Checked = True
        Assert.False(Element(Of Button)(Fenster, "BTNsuchen1").Enabled)
        Assert.Equal(StdOutlookPST, Pfad.Text.Replace("\", "/"))
    End Sub

    <Fact>
    Public Sub Dateiwahl_WiederherstellenInEingegebenenOrdner()
        DateiAnlegen(Path.Combine(ProgrammOrdner, "outlook.pst"), 10)
        Dim Ziel = Path.Combine(ProgrammOrdner, "Ziel")
        Directory.CreateDirectory(Ziel)
        ' The default Outlook folder is created but left empty, so only the backup in the program
        ' folder exists.
        Directory.CreateDirectory(OutlookOrdner)
        Dim Fenster = Oeffnen()
        Dim Wiederherstellen = Element(Of CheckBox)(Fenster, "CBoutlookrestore")
        Dim Pfad = Element(Of TextBox)(Fenster, "TBoutlookPST")

        ' Switching to restore makes the field show the target folder and disables export.
        Wiederherstellen.Checked = True
        Assert.Equal(OutlookOrdner, Pfad.Text.Replace("\", "/"))
        Assert.False(Element(Of Button)(Fenster, "BTNexportieren").Enabled)
        Eingeben(Pfad, Ziel)
        'Beim nächsten Einschalten zeigt das Feld den Ordner des neuen Ziels
        Wiederherstellen.Checked = False
        Wiederherstellen.Checked = True
        Assert.Equal(Ziel, Pfad.Text)
    End Sub

    <Fact>
    Public Sub Copyright_FehlerDesOeffnersWirdUebergangen()
        Dim Fenster = Oeffnen()
        Dim Copyright = Element(Of Label)(Fenster, "LBCopyright")
        'Mono findet hier kein Programm, das die Adresse öffnet; der Klick darf trotzdem nicht scheitern
        KlickAusloesen(Copyright)
        ' The click must leave the label text unchanged and the main window open.
        Assert.Equal("(c) 2009 by Renvenor - http://vb.renvenor.example", Copyright.Text)
        Assert.True(Fenster.Visible)
    End Sub

    <Fact>
    Public Sub Sichern_KopiertDateienUndKonten()
        ProfilAnlegen()
        Dim Fenster = Oeffnen()

        ' Meldungen returns the text of every message shown during the click, so comparing with a
        ' one-element array also proves that exactly one message appeared.
        Assert.Equal({"Exportieren erfolgreich beendet!"}, Meldungen(Sub() Klicken(Fenster, "BTNexportieren")))
        Assert.Equal(File.ReadAllBytes(StdOutlookPST), File.ReadAllBytes(Path.Combine(ProgrammOrdner, "outlook.pst")))
        Assert.Equal(File.ReadAllBytes(StdArchivePST), File.ReadAllBytes(Path.Combine(ProgrammOrdner, "archive.pst")))
        ' The expected line has the form KeySchreiben in the Regedit module writes for a string
        ' value, with both the name and the value quoted by Zitieren.
        Assert.Contains("""Account Name""=""post@example.org""", File.ReadAllText(Path.Combine(ProgrammOrdner, "E-Mail-Konten.reg")))
        Assert.True(Element(Of CheckBox)(Fenster, "CBoutlookrestore").Enabled)
        Assert.True(Element(Of CheckBox)(Fenster, "CBarchiverestore").Enabled)
        Assert.True(Element(Of CheckBox)(Fenster, "CBkontenrestore").Enabled)
        Assert.True(Element(Of Button)(Fenster, "BTNimportieren").Enabled)
        'Hält Outlook die Datei offen, scheitert die Kopie, und die letzte Sicherung bleibt
        Element(Of CheckBox)(Fenster, "CBoutlooksave").Checked = True
        ' FileShare.None keeps the source locked, so copying it fails and the export shows two
        ' messages instead of the single success message.
        Using Offen As New FileStream(StdOutlookPST, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
            Assert.Equal(2, Meldungen(Sub() Klicken(Fenster, "BTNexportieren")).Count)
        End Using
        ' Source and backup both still hold the 100 bytes of value 7, so the failed copy left the
        ' earlier backup intact.
        Assert.Equal(File.ReadAllBytes(StdOutlookPST), File.ReadAllBytes(Path.Combine(ProgrammOrdner, "outlook.pst")))
    End Sub

    <Fact>
    Public Sub Sichern_OhneKontenKeineRegDatei()
        ' The key exists while the form loads, so the account backup option is enabled; it is
        ' deleted only afterwards.
        KontenAnlegen()
        Dim Fenster = Oeffnen()
        Registry.CurrentUser.DeleteSubKeyTree(KontenKey)

        Assert.Equal({"Es wurden keine E-Mail Konten exportiert!"}, Meldungen(Sub() Klicken(Fenster, "BTNexportieren")))
        ' Exportieren in the Regedit module returns 1 and writes no file when the key is missing,
        ' which matches the expected message.
        Assert.False(File.Exists(Path.Combine(ProgrammOrdner, "E-Mail-Konten.reg")))
    End Sub

    <Fact>
    Public Sub Sichern_AbbruchBehaeltErsteKopie()
        ProfilAnlegen()
        Dim Fenster = Oeffnen()
        'Die fehlende Archivdatei meldet einen Fehler; währenddessen kommt der Abbruch
        File.Delete(StdArchivePST)

        ' The second action runs while the error about the missing archive is still open.
        ' KlickAusloesen is used because PerformClick may not work while the form is blocked.
        Dim Texte = Meldungen(Sub() Klicken(Fenster, "BTNexportieren"), Sub() KlickAusloesen(Element(Of Button)(Fenster, "BTNabbrechen")))
        Assert.Equal(2, Texte.Count)
        Assert.Equal("Abbruch durch Benutzer", Texte.Last())
        Assert.True(File.Exists(Path.Combine(ProgrammOrdner, "outlook.pst")))
        ' The copy of Outlook.pst made before the abort stays, but the account export after the
        ' archive step never runs.
        Assert.False(File.Exists(Path.Combine(ProgrammOrdner, "E-Mail-Konten.reg")))
    End Sub

    <Fact>
    Public Sub Wiederherstellen_BringtKontenUndDateienZurueck()
        ProfilAnlegen()
        Dim Fenster = Oeffnen()
        Meldungen(Sub() Klicken(Fenster, "BTNexportieren"))
        'Ein Abbruch, der erst nach dem Sichern ankommt, gilt nicht für das Wiederherstellen
        KlickAusloesen(Element(Of Button)(Fenster, "BTNabbrechen"))
        Registry.CurrentUser.DeleteSubKeyTree(KontenKey)
        ' Replaces the 100 bytes of 7 with 10 bytes of 1, so the byte check below can only pass if
        ' the backup is really copied back.
        DateiAnlegen(StdOutlookPST, 10, 1)
        File.Delete(StdArchivePST)

        Element(Of CheckBox)(Fenster, "CBkontenrestore").Checked = True
        Element(Of CheckBox)(Fenster, "CBoutlookrestore").Checked = True
        Element(Of CheckBox)(Fenster, "CBarchiverestore").Checked = True
        Assert.Equal({"Wiederherstellen erfolgreich beendet!"}, Meldungen(Sub() Klicken(Fenster, "BTNimportieren")))
        Assert.Equal(Enumerable.Repeat(CByte(7), 100), File.ReadAllBytes(StdOutlookPST))
        Assert.Equal(Enumerable.Repeat(CByte(8), 50), File.ReadAllBytes(StdArchivePST))
        Using Key = Registry.CurrentUser.OpenSubKey(KontenKey)
            ' Each value takes a different import branch. NextAccountID was exported as
            ' "dword:00000003" and parsed back with base 16 to 3, Clsid as "hex:ed,96,00,4a", and
            ' Account Name as a quoted string.
            Assert.Equal(3, Key.GetValue("NextAccountID"))
            Assert.Equal(RegistryValueKind.DWord, Key.GetValueKind("NextAccountID"))
            Assert.Equal("post@example.org", Key.OpenSubKey("00000002").GetValue("Account Name"))
            Assert.Equal(New Byte() {&HED, &H96, &H0, &H4A}, Key.OpenSubKey("00000002").GetValue("Clsid"))
        End Using
    End Sub

    <Fact>
    Public Sub Wiederherstellen_OhneAuswahlUndOhneKonten()
        ProfilAnlegen()
        Dim Fenster = Oeffnen()
        ' The export creates the backups, so the restore options can be enabled and the empty
        ' selection is the only reason for the prompt.
        Meldungen(Sub() Klicken(Fenster, "BTNexportieren"))

        Assert.Equal({"Bitte wählen Sie zu erst was Sie wiederherstellen möchten!"}, Meldungen(Sub() Klicken(Fenster, "BTNimportieren")))
        'Nur die PST-Datei, der Konten-Schlüssel fehlt
        Registry.CurrentUser.DeleteSubKeyTree(KontenKey)
        Element(Of CheckBox)(Fenster, "CBoutlookrestore").Checked = True
        ' Even with only the PST selected, the test expects the failure message once the account
        ' key is gone.
        Assert.Equal({"Wiederherstellen nicht erfolgreich beendet!"}, Meldungen(Sub() Klicken(Fenster, "BTNimportieren")))
    End Sub
End Class
