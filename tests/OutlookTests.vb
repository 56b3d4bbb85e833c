Imports System.IO

''' <summary>
''' Tests des Hauptformulars, so wie das Programm es erzeugt, mit Profil und Sicherungen aus Umgebung.
''' </summary>
Public Class OutlookTests
    Implements IDisposable

    Public Sub New()
        Aufraeumen()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Aufraeumen()
    End Sub

    <Fact>
    Public Sub Start_ZeigtVersionDateienUndKonten()
        DateiAnlegen(StdOutlookPST, 3 * 1048576)
        DateiAnlegen(StdArchivePST, 1000)
        KontenAnlegen()
        Dim Fenster = Oeffnen()

        Dim Version = GetType(Outlook_Tool.Outlook).Assembly.GetName().Version
        Assert.Equal("E-Mail Konten Tool - V." & Version.Major & "." & Version.Minor, Fenster.Text)
        Assert.True(Element(Of CheckBox)(Fenster, "CBStandard1").Checked)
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
        DateiAnlegen(Path.Combine(ProgrammOrdner, "Outlook.pst"), 10)
        File.WriteAllText(Path.Combine(ProgrammOrdner, "E-Mail-Konten.reg"), "")
        Dim Fenster = Oeffnen()

        Assert.Equal("Outlook.pst nicht gefunden!", Element(Of TextBox)(Fenster, "TBoutlookPST").Text)
        Assert.Equal("", Element(Of Label)(Fenster, "LBLoutlookMB").Text)
        Assert.False(Element(Of CheckBox)(Fenster, "CBoutlooksave").Checked)
        Assert.False(Element(Of CheckBox)(Fenster, "CBkontensave").Enabled)
        Assert.True(Element(Of CheckBox)(Fenster, "CBkontenrestore").Enabled)
        Assert.True(Element(Of Button)(Fenster, "BTNimportieren").Enabled)
        Assert.True(Element(Of CheckBox)(Fenster, "CBoutlookrestore").Enabled)
        Assert.False(Element(Of CheckBox)(Fenster, "CBarchiverestore").Enabled)
    End Sub

    <Fact>
    Public Sub Info_ZeigtVersionUndSchliesst()
        Dim Fenster = Oeffnen()
        Element(Of Button)(Fenster, "BTNinfo").PerformClick()

        Dim Info = Application.OpenForms.OfType(Of Outlook_Tool.AboutBox).Single()
        Assert.Equal(Fenster.Version + Fenster.Build, Element(Of Label)(Info, "LBLversion").Text)
        Element(Of Button)(Info, "BTNok").PerformClick()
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

        Standard.Checked = False
        Assert.True(Element(Of Button)(Fenster, "BTNsuchen1").Enabled)
        Assert.True(Pfad.Enabled)
        'Eine eingegebene vorhandene Datei wird übernommen, eine fehlende zurückgesetzt
        Eingeben(Pfad, Eigene)
        Assert.Equal(Eigene, Pfad.Text)
        Eingeben(Pfad, Path.Combine(ProgrammOrdner, "Fehlt", "Outlook.pst"))
        Assert.Equal(Eigene, Pfad.Text)

        Standard.Checked = True
        Assert.False(Element(Of Button)(Fenster, "BTNsuchen1").Enabled)
        Assert.Equal(StdOutlookPST, Pfad.Text.Replace("\", "/"))
    End Sub

    <Fact>
    Public Sub Dateiwahl_WiederherstellenInEingegebenenOrdner()
        DateiAnlegen(Path.Combine(ProgrammOrdner, "Outlook.pst"), 10)
        Dim Ziel = Path.Combine(ProgrammOrdner, "Ziel")
        Directory.CreateDirectory(Ziel)
        Directory.CreateDirectory(OutlookOrdner)
        Dim Fenster = Oeffnen()
        Dim Wiederherstellen = Element(Of CheckBox)(Fenster, "CBoutlookrestore")
        Dim Pfad = Element(Of TextBox)(Fenster, "TBoutlookPST")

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
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Copyright, {EventArgs.Empty})
        Assert.Equal("(c) 2009 by Renvenor - http://vb.renvenor.example", Copyright.Text)
        Assert.True(Fenster.Visible)
    End Sub
End Class
