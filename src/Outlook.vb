''' <summary>
''' Backs up and restores a mail profile made of three parts: the personal folder file, the archive
''' folder file, and the account settings under the registry key in ExpRegKey. Export copies the
''' selected .pst files into the application's directory and has regedit write the key into a .reg
''' file there. Import copies those files back to the chosen targets and merges the .reg file
''' through regedit. Every handler shares the path fields OutlookPST and ArchivePST; they start at
''' the standard locations and change through the browse buttons, the text boxes and the standard
''' checkboxes. Checkbox handlers keep the save and restore options apart and switch the path boxes
''' between file mode for backup and folder mode for restore.
''' </summary>
Public Class Outlook
    'Bezeichnungen der Dateien für Im-/Export (Pfad = Anwendungsverzeichnis!)
    Dim ExpVerzeichis As String = My.Application.Info.DirectoryPath
    ''' <summary>
    ''' Used both to build RegDatei and in the error message when an old export cannot be deleted.
    ''' </summary>
    Dim RegDateiname As String = "E-Mail-Konten.reg"
    ''' <summary>
    ''' Built once when the form is created; the file backups outlook.pst and archive.pst go into
    ''' the same directory, so import looks exactly where export wrote.
    ''' </summary>
    Dim RegDatei As String = ExpVerzeichis + "\" + RegDateiname
    'Registry Key auf dem die reg. Datei exportiert wird
    Dim ExpRegKey As String = "HKEY_CURRENT_USER\Software\Microsoft\Windows NT\CurrentVersion\Windows Messaging Subsystem\Profiles\Outlook\9375CFF0413111d3B88A00104B2A6676"

    ''' <summary>
    ''' The code strips the file name by cutting the path at its last separator. Example:
    ''' "C:\X\Outlook.pst" becomes "C:\X".
    ''' </summary>
    Dim StdOutlookPST As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData) + "\Microsoft\Outlook\Outlook.pst"
    ''' <summary>
    ''' Default for ArchivePST, restored whenever CBstandard2 is checked.
    ''' </summary>
    Dim StdArchivePST As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData) + "\Microsoft\Outlook\archive.pst"
    ''' <summary>
    ''' Current source for backup and target for restore; CBStandard1 resets it to the default,
    ''' while the browse dialog and TBoutlookPST_Leave replace it.
    ''' </summary>
    Dim OutlookPST As String = StdOutlookPST
    Dim ArchivePST As String = StdArchivePST
    ''' <summary>
    ''' Only major and minor are shown, so version 1.2.3 gives "V.1.2"; the build number goes into
    ''' Build as " (Build:3)".
    ''' </summary>
    Public Version As String = "V." + My.Application.Info.Version.Major.ToString + "." + My.Application.Info.Version.Minor.ToString
    Public Build As String = " (Build:" + My.Application.Info.Version.Build.ToString + ")"

    ''' <summary>
    ''' Set to True by the import just before RegAuswerten, which sets it to False only when the
    ''' account key cannot be read, so afterwards it tells whether accounts exist again.
    ''' </summary>
    Private AuswertungNachImport As Boolean
    ''' <summary>
    ''' Set by the cancel button and reset at the start of each export or import; the copy routines
    ''' look at it only between their steps, after 33 and 66 percent.
    ''' </summary>
    Private Abbrechen As Boolean

    ''' <summary>
    ''' Order matters: all restore options start disabled, BackupDaten enables those whose backup
    ''' files exist, and RegAuswerten enables account saving if the key is readable. Checking a
    ''' standard box fires its handler, which sets the path and evaluates the folder, before
    ''' OrdnerAuswerten fills the path boxes and sizes for backup mode.
    ''' </summary>
    Private Sub Outlook_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Version anzeigen
        Me.Text = "E-Mail Konten Tool" + " - " + Version
        LBCopyright.Text = "(c) 2009 by Renvenor - http://vb.renvenor.example"
        ' Size labels stay empty until GroesseAuswerten finds the files.
        LBLoutlookMB.Text = Nothing
        LBLarchiveMB.Text = Nothing

        'Buttons Disablen
        BTNimportieren.Enabled = False
        CBarchiverestore.Enabled = False
        CBoutlookrestore.Enabled = False
        CBkontensave.Enabled = False
        CBkontenrestore.Enabled = False

        'Progressbar Disablen
        PGBcopy.Visible = False
        'Aborbutton Disablen
        BTNabbrechen.Visible = False

        'ToolTips laden
        ToolTip()

        'Backupdateien auswerten
        BackupDaten()
        'Registry auswerten
        RegAuswerten()

        ' If the box was unchecked, checking it raises CBStandard1_CheckedChanged, which sets
        ' OutlookPST to the standard path before OrdnerAuswerten runs.
        If System.IO.File.Exists(StdOutlookPST) Then
            CBStandard1.Checked = True
        End If
        If System.IO.File.Exists(StdArchivePST) Then
            CBstandard2.Checked = True
        End If
        'grössen/Pfade auswerten
        OrdnerAuswerten()
    End Sub

    'Event nach Linksklick auf den Abbruch Button
    Private Sub BTNabbrechen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNabbrechen.Click
        'Abbruchvariable setzen = True
        Abbrechen = True
    End Sub

    ''' <summary>
    ''' Runs three steps in fixed order (personal folder file, archive file, accounts) and advances
    ''' the progress bar 0, 33, 66, 100. A cancel request ends the routine through CopyAbbrechen,
    ''' but files already copied stay in place.
    ''' </summary>
    Private Sub BTNexportieren_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNexportieren.Click
        'ProgressBar und Abbruchbutton Anzeigen
        PGBcopy.Visible = True
        BTNabbrechen.Visible = True
        'Copyright ausblenden
        LBCopyright.Visible = False

        PGBcopy.Value = 0
        Abbrechen = False

        'Checkbox überprüfen ob die Persönliche Ordner Datei gesichert werden soll
        If CBoutlooksave.Checked = True Then
            ' File.Copy overwrites the old backup only once the source file could be opened, so a
            ' failed copy keeps it.
            Try
                ' The backup name is fixed, so each export replaces the previous outlook.pst in
                ' the application directory.
                System.IO.File.Copy(OutlookPST, ExpVerzeichis + "\outlook.pst", True)

                If System.IO.File.Exists(ExpVerzeichis + "\outlook.pst") = False Then
                    MsgBox("Outlook.pst konnte nicht kopiert werden!", MsgBoxStyle.Critical)
                End If
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "outlook.pst")
            End Try
        End If

        ' Cancellation is only honoured here and at 66 percent, never in the middle of a copy.
        PGBcopy.Value = 33
        If Abbrechen = True Then
            CopyAbbrechen()
            Exit Sub
        End If

        'Checkbox überprüfen ob die Archive Ordner Datei gesichert werden soll
        If CBarchivesave.Checked = True Then
            Try
                ' Like the personal folder copy, an existing archive.pst backup is overwritten.
                System.IO.File.Copy(ArchivePST, ExpVerzeichis + "\archive.pst", True)

                If System.IO.File.Exists(ExpVerzeichis + "\archive.pst") = False Then
                    MsgBox("Archive.pst konnte nicht kopiert werden!", MsgBoxStyle.Critical)
                End If
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "archive.pst")
            End Try
        End If

        PGBcopy.Value = 66
        If Abbrechen = True Then
            CopyAbbrechen()
            Exit Sub
        End If

        'Checkbox überprüfen ob die Konten gesichert werden sollen
        If CBkontensave.Checked = True Then
            ' The old export is removed first, so that the existence check after regedit proves a
            ' new file was written; a stale file would otherwise count as success.
            If System.IO.File.Exists(RegDatei) = True Then
                System.IO.File.Delete(RegDatei)
            End If
            ' If the delete left the file in place, the export is skipped and the message at the
            ' end of this block reports it.
            If System.IO.File.Exists(RegDatei) = False Then
                Try
                    ' regedit /E writes the key with its subkeys into the file; both arguments are
                    ' quoted because the path and the key can contain spaces. Shell waits for
                    ' regedit to exit, so the check below sees the finished file.
                    Shell("regedit.exe /E " + """" + RegDatei + """" + " " + """" + ExpRegKey + """", AppWinStyle.NormalNoFocus, True)
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
                ' The success message and the reset of the save boxes only happen in the accounts
                ' branch; with CBkontensave unchecked, the export ends without any message.
                If System.IO.File.Exists(RegDatei) = False Then
                    PGBcopy.Value = 100
                    MsgBox("Es wurden keine E-Mail Konten exportiert!", MsgBoxStyle.Critical, "Fehler")
                Else
                    'Wenn Dateien und Konten erfolgreich exportiert wurden, dann Fertig!
                    PGBcopy.Value = 100
                    MsgBox("Exportieren erfolgreich beendet!", MsgBoxStyle.Information)
                    'Checkboxen auf False setzen
                    CBoutlooksave.Checked = False
                    CBarchivesave.Checked = False
                    'Backupdateien neu prüfen, um die Restore Button's zu aktivieren
                    BackupDaten()
                End If
            Else
                MsgBox("Die Datei " + RegDateiname + " im Verzeichnis " + ExpVerzeichis + " konnte nicht gelöscht werden!", MsgBoxStyle.Critical, "Fehler")
            End If
        End If
        'ProgressBar und Abbruchbutton Ausblenden
        PGBcopy.Visible = False
        BTNabbrechen.Visible = False
        LBCopyright.Visible = True
    End Sub


    ''' <summary>
    ''' Restores in fixed order: accounts, personal folder file, archive file. A step whose backup
    ''' file is missing is skipped without a message. Any exception sets RestoreError, which
    ''' suppresses the final result message, so the message boxes from the failing steps are then
    ''' the only feedback.
    ''' </summary>
    Private Sub BTNimportieren_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNimportieren.Click
        Dim RestoreError As Boolean = False
        'ProgressBar und Abbruchbutton Anzeigen
        PGBcopy.Visible = True
        BTNabbrechen.Visible = True
        'Copyright ausblenden
        LBCopyright.Visible = False

        PGBcopy.Value = 0
        Abbrechen = False
        'Checkbox überprüfen ob die Konten wiederhergestellt werden sollen
        If CBkontenrestore.Checked = True Or CBoutlookrestore.Checked = True Or CBarchiverestore.Checked = True Then
            If CBkontenrestore.Checked = True Then
                If System.IO.File.Exists(RegDatei) = True Then
                    Try
                        ' The form is minimized while regedit merges the file; without /s regedit
                        ' shows its own confirmation dialogs, and Shell blocks here until it
                        ' exits.
                        WindowState = FormWindowState.Minimized
                        Shell("regedit.exe " + """" + RegDatei + """", AppWinStyle.NormalNoFocus, True)
                        WindowState = FormWindowState.Normal
                    Catch ex As Exception
                        MsgBox(ex.Message)
                        RestoreError = True
                    End Try
                End If
            End If

            PGBcopy.Value = 33
            If Abbrechen = True Then
                CopyAbbrechen()
                Exit Sub
            End If
            If CBoutlookrestore.Checked = True Then
                If System.IO.File.Exists(ExpVerzeichis + "\outlook.pst") Then
                    Try
                        ' In restore mode OutlookPST is the chosen folder plus "\Outlook.pst"; an
                        ' existing file at that target is overwritten.
                        System.IO.File.Copy(ExpVerzeichis + "\outlook.pst", OutlookPST, True)
                        If System.IO.File.Exists(OutlookPST) = False Then
                            MsgBox("Outlook.pst konnte nicht kopiert werden!", MsgBoxStyle.Critical)
                        End If
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Critical, "outlook.pst")
                        RestoreError = True
                    End Try
                End If
            End If

            PGBcopy.Value = 66
            If Abbrechen = True Then
                CopyAbbrechen()
                Exit Sub
            End If

            If CBarchiverestore.Checked = True Then
                If System.IO.File.Exists(ExpVerzeichis + "\archive.pst") Then
                    Try
                        ' Target is the folder chosen for the archive plus its file name;
                        ' overwrite is enabled as for the personal folder file.
                        System.IO.File.Copy(ExpVerzeichis + "\archive.pst", ArchivePST, True)
                        If System.IO.File.Exists(ArchivePST) = False Then
                            MsgBox("Archive.pst konnte nicht kopiert werden!", MsgBoxStyle.Critical)
                        End If
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Critical, "outlook.pst")
                        RestoreError = True
                    End Try
                End If
            End If

            ' Only with no caught exception is the registry re-read and a result reported.
            If RestoreError <> True Then
                AuswertungNachImport = True
                ' When the key is readable this also checks CBkontensave, whose handler unchecks
                ' CBkontenrestore.
                RegAuswerten()

                ' Success is judged only by the account key being readable, whatever options were
                ' chosen; restoring just .pst files on a machine without that key reports the
                ' failure message.
                If AuswertungNachImport = True Then
                    PGBcopy.Value = 100
                    MsgBox("Wiederherstellen erfolgreich beendet!", MsgBoxStyle.Information)
                Else
                    PGBcopy.Value = 100
                    MsgBox("Wiederherstellen nicht erfolgreich beendet!", MsgBoxStyle.Exclamation)
                End If

            End If
        Else
            MsgBox("Bitte wählen Sie zu erst was Sie wiederherstellen möchten!", MsgBoxStyle.Question)
        End If

        'Progressbar auf 100% setzen
        PGBcopy.Value = 100
        'ProgressBar und Abbruchbutton Ausblenden
        PGBcopy.Visible = False
        BTNabbrechen.Visible = False
        'Ausblenden und Anzeigen des Copyright
        LBCopyright.Visible = True
    End Sub

    Private Sub BTNinfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNinfo.Click
        'Anzeigen der Info's
        AboutBox.Show()
    End Sub

    ''' <summary>
    ''' Save and restore for accounts exclude each other; unchecking one leaves the other as it is.
    ''' </summary>
    Private Sub CBkontenrestore_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBkontenrestore.CheckedChanged
        'Checkbox Konten speichern/wiederherst. immer den anderen Wert zuweisen
        If CBkontenrestore.Checked = True Then
            CBkontensave.Checked = False
        End If
    End Sub

    Private Sub CBkontensave_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBkontensave.CheckedChanged
        'Checkbox Konten speichern/wiederherst. immer den anderen Wert zuweisen
        If CBkontensave.Checked = True Then
            CBkontenrestore.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' The button has two modes chosen by CBoutlookrestore: in restore mode it picks a target
    ''' folder, in backup mode the source file. The caption is switched by
    ''' CBoutlookrestore_CheckedChanged to match.
    ''' </summary>
    Private Sub BTNsuchen1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNsuchen1.Click
        'Überprüfen ob der Button auf Suchen oder Ordner suchen steht
        If CBoutlookrestore.Checked = True Then
            Dim FolderBrowserDialog1 As New FolderBrowserDialog
            With FolderBrowserDialog1
                .Description = "Bitte geben Sie den Ziel Ordner an"
                ' The chosen folder must already exist because no new folder can be made from the
                ' dialog.
                .ShowNewFolderButton = False
                .RootFolder = System.Environment.SpecialFolder.MyComputer
            End With
            If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' Always appends "\Outlook.pst" to the chosen folder.
                OutlookPST = FolderBrowserDialog1.SelectedPath + "\Outlook.pst"
                TBoutlookPST.Text = OutlookPST
            End If
            FolderBrowserDialog1.Dispose()
        Else
            'OpenFiledialog initialisieren
            Dim Dialog As New OpenFileDialog
            'Aktuelle Daten
            Dim CurrentVerzeichnis As String = My.Computer.FileSystem.CurrentDirectory
            'Filter für nur *.pst
            With Dialog
                ' The filter only lists files named exactly outlook.pst.
                .Filter = "Outlook-Ordner-Datei (outlook.pst)|outlook.pst"
                .Title = "Datei auswählen"
                .InitialDirectory = CurrentVerzeichnis
                .FilterIndex = 1
            End With
            'Datei auswählen/prüfen/übernehmen
            If Dialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' Accepts any file name containing ".pst" anywhere, so the filter above is the
                ' main restriction.
                If Dialog.FileName.Contains(".pst") = True Then
                    OutlookPST = Dialog.FileName
                    TBoutlookPST.Text = OutlookPST
                    TBoutlookPST.Enabled = True

                    ' Checking the save box runs CBoutlooksave_CheckedChanged, which checks again
                    ' that the chosen file exists before the size is read.
                    CBoutlooksave.Checked = True

                    GroesseAuswerten()
                End If
            End If
        End If

    End Sub


    ''' <summary>
    ''' Mirror of BTNsuchen1_Click for the archive; here the restore target gets the lower-case name
    ''' "archive.pst".
    ''' </summary>
    Private Sub BTNsuchen2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNsuchen2.Click
        'Überprüfen ob der Button auf Suchen oder Ordner suchen steht
        If CBarchiverestore.Checked = True Then
            Dim FolderBrowserDialog1 As New FolderBrowserDialog
            With FolderBrowserDialog1
                .Description = "Bitte geben Sie den Ziel Ordner an"
                .ShowNewFolderButton = False
                .RootFolder = System.Environment.SpecialFolder.MyComputer
            End With
            If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ArchivePST = FolderBrowserDialog1.SelectedPath + "\archive.pst"
                TBarchivePST.Text = ArchivePST
            End If
            FolderBrowserDialog1.Dispose()
        Else
            'OpenFiledialog initialisieren
            Dim Dialog As New OpenFileDialog
            'Aktuelle Daten
            Dim CurrentVerzeichnis As String = My.Computer.FileSystem.CurrentDirectory
            'Filter für nur *.pst
            With Dialog
                .Filter = "Archive-Ordner-Datei (archive.pst)|archive.pst"
                .Title = "Datei auswählen"
                .InitialDirectory = CurrentVerzeichnis
                .FilterIndex = 1
            End With
            'Datei auswählen/prüfen/übernehmen
            If Dialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                If Dialog.FileName.Contains(".pst") = True Then
                    ArchivePST = Dialog.FileName
                    TBarchivePST.Text = ArchivePST
                    TBarchivePST.Enabled = True

                    CBarchivesave.Checked = True
                    GroesseAuswerten()
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Restoring the archive disables both save options and the export button. Unchecking
    ''' re-enables them only when the personal folder restore is also off, so either restore option
    ''' alone blocks export.
    ''' </summary>
    Private Sub CBarchiverestore_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBarchiverestore.CheckedChanged
        If CBarchiverestore.Checked = True Then
            CBarchivesave.Checked = False
            CBarchivesave.Enabled = False
            CBoutlooksave.Checked = False
            CBoutlooksave.Enabled = False
            BTNexportieren.Enabled = False
            ' The caption shows that the browse button now selects a folder.
            BTNsuchen2.Text = "Ordner suchen"
            'Prüft ob der Ordner vorhanden ist, wenn Ja - wird er als Standard festgelegt
            RestoreOrdnerAuswerten()
        Else
            If CBoutlookrestore.Checked = False Then
                CBarchivesave.Enabled = True
                CBoutlooksave.Enabled = True
            End If
            BTNsuchen2.Text = "Datei suchen"
            If CBoutlookrestore.Checked = False Then
                BTNexportieren.Enabled = True
            End If
            ' The box is disabled again in file mode until a file is confirmed.
            TBarchivePST.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Setting Checked to False inside this handler raises it once more with False, which does
    ''' nothing, so there is no loop; assigning True when it is already True raises no event.
    ''' </summary>
    Private Sub CBarchivesave_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBarchivesave.CheckedChanged
        If CBarchivesave.Checked = True Then
            If System.IO.File.Exists(ArchivePST) = True Then
                TBarchivePST.Text = ArchivePST
                TBarchivePST.Enabled = True
                CBarchivesave.Checked = True
            Else
                ' The box then shows a message instead of a path, while ArchivePST keeps its
                ' value.
                TBarchivePST.Text = "Archiv.pst nicht gefunden!"
                CBarchivesave.Checked = False
                TBarchivePST.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirror of CBarchiverestore_CheckedChanged for the personal folder file, using
    ''' CBarchiverestore to decide when export becomes available again.
    ''' </summary>
    Private Sub CBoutlookrestore_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBoutlookrestore.CheckedChanged
        If CBoutlookrestore.Checked = True Then
            CBarchivesave.Checked = False
            CBarchivesave.Enabled = False
            CBoutlooksave.Checked = False
            CBoutlooksave.Enabled = False
            BTNexportieren.Enabled = False
            BTNsuchen1.Text = "Ordner suchen"
            'Prüft ob der Ordner vorhanden ist, wenn Ja - wird er als Standard festgelegt
            RestoreOrdnerAuswerten()
        Else
            If CBarchiverestore.Checked = False Then
                CBoutlooksave.Enabled = True
                CBarchivesave.Enabled = True
            End If
            BTNsuchen1.Text = "Datei suchen"
            If CBarchiverestore.Checked = False Then
                BTNexportieren.Enabled = True
            End If
            TBoutlookPST.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same existence rule as CBarchivesave_CheckedChanged: the box can only stay checked when
    ''' OutlookPST names an existing file.
    ''' </summary>
    Private Sub CBoutlooksave_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBoutlooksave.CheckedChanged
        If CBoutlooksave.Checked = True Then

            If System.IO.File.Exists(OutlookPST) = True Then
                TBoutlookPST.Text = OutlookPST
                TBoutlookPST.Enabled = True
                CBoutlooksave.Checked = True
            Else
                TBoutlookPST.Text = "Outlook.pst nicht gefunden!"
                CBoutlooksave.Checked = False
                TBoutlookPST.Enabled = False
            End If

        End If
    End Sub

    ''' <summary>
    ''' Checked means the standard path is used and manual entry is locked; unchecked unlocks
    ''' browsing and typing but keeps the current path. The folder check and evaluation below run in
    ''' both cases.
    ''' </summary>
    Private Sub CBStandard1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBStandard1.CheckedChanged
        If CBStandard1.Checked = True Then
            BTNsuchen1.Enabled = False
            TBoutlookPST.Enabled = False
            OutlookPST = StdOutlookPST
        Else
            BTNsuchen1.Enabled = True
            TBoutlookPST.Enabled = True
            TBoutlookPST.Text = OutlookPST
        End If

        'Ordnerexistenz prüfen
        Dim Ordner As String = OutlookPST.Remove(OutlookPST.LastIndexOfAny({"\"c, "/"c}))
        If System.IO.Directory.Exists(Ordner) = False Then
            Dim Antwort As MsgBoxResult = MsgBox("Der Standard Ordner ist nicht vorhanden!" + vbCrLf + "Soll der Ordner jetzt erstellt werden?", MsgBoxStyle.YesNo Or MsgBoxStyle.Information, "Ordner nicht vorhanden")
            If Antwort = MsgBoxResult.Yes Then
                System.IO.Directory.CreateDirectory(Ordner)
                ' After the folder is created, restore mode is switched on, which fires
                ' CBoutlookrestore_CheckedChanged and evaluates the new folder as a restore
                ' target.
                CBoutlookrestore.Checked = True
            End If
        End If

        'Ordner auswerten, dazu ermitteln ob Live Restore oder nicht
        If CBoutlookrestore.Checked = True Then
            RestoreOrdnerAuswerten()
        Else
            OrdnerAuswerten()
        End If
    End Sub


    ''' <summary>
    ''' Mirror of CBStandard1_CheckedChanged for the archive path and its checkboxes.
    ''' </summary>
    Private Sub CBstandard2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBstandard2.CheckedChanged
        If CBstandard2.Checked = True Then
            BTNsuchen2.Enabled = False
            TBarchivePST.Enabled = False
            ArchivePST = StdArchivePST
        Else
            BTNsuchen2.Enabled = True
            TBarchivePST.Enabled = True
            TBarchivePST.Text = ArchivePST
        End If

        ' Same folder rule as above.
        Dim Ordner As String = ArchivePST.Remove(ArchivePST.LastIndexOfAny({"\"c, "/"c}))
        If System.IO.Directory.Exists(Ordner) = False Then
            Dim Antwort As MsgBoxResult = MsgBox("Der Standard Ordner ist nicht vorhanden!" + vbCrLf + "Soll der Ordner jetzt erstellt werden?", MsgBoxStyle.YesNo Or MsgBoxStyle.Information, "Ordner nicht vorhanden")
            If Antwort = MsgBoxResult.Yes Then
                System.IO.Directory.CreateDirectory(Ordner)
                CBarchiverestore.Checked = True
            End If
        End If

        'Ordner auswerten, dazu ermitteln ob Live Restore oder nicht
        If CBarchiverestore.Checked = True Then
            RestoreOrdnerAuswerten()
        Else
            OrdnerAuswerten()
        End If

    End Sub
    ''' <summary>
    ''' Checks a typed path when the box loses focus. In restore mode the box holds a folder, and an
    ''' existing folder becomes the target with "\Outlook.pst" appended. In backup mode only an
    ''' existing file is accepted. Any other input is replaced by the current value.
    ''' </summary>
    Private Sub TBoutlookPST_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles TBoutlookPST.Leave
        'Abfrage überprüfen ob Live Restore
        If CBoutlookrestore.Checked = True Then
            'Abfrage ob die Eingabe leer ist, dann auf den Standard Pfad zurückschreiben daher die Bereinigung um outlook.pst
            'Localnamespace für Pfad Standard
            Dim FolderPST As String = OutlookPST.Remove(OutlookPST.LastIndexOfAny({"\"c, "/"c}))

            ' Example: OutlookPST "D:\Mail\Outlook.pst" and input "E:\Save", which exists, give
            ' OutlookPST "E:\Save\Outlook.pst"; input "E:\None", which does not exist, resets the
            ' box to "D:\Mail".
            If TBoutlookPST.Text <> FolderPST Then
                Try
                    If System.IO.Directory.Exists(TBoutlookPST.Text) Then
                        OutlookPST = TBoutlookPST.Text + "\" + "Outlook.pst"
                    Else
                        TBoutlookPST.Text = FolderPST
                    End If
                Catch

                    MsgBox("Die Eingabe: " + TBoutlookPST.Text + " ist ungültig!", MsgBoxStyle.Critical, "Fehler")
                    TBoutlookPST.Text = OutlookPST
                End Try
            End If
        Else
            ' An unchanged box is left alone, so leaving it without typing changes nothing.
            If TBoutlookPST.Text <> OutlookPST Then
                Try
                    If System.IO.File.Exists(TBoutlookPST.Text) Then
                        OutlookPST = TBoutlookPST.Text
                    Else
                        TBoutlookPST.Text = OutlookPST
                    End If
                Catch
                    MsgBox("Die Eingabe: " + TBoutlookPST.Text + " ist ungültig!", MsgBoxStyle.Critical, "Fehler")
                    TBoutlookPST.Text = OutlookPST
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirror of TBoutlookPST_Leave for the archive; in folder mode the name "Archive.pst" is
    ''' appended.
    ''' </summary>
    Private Sub TBarchivePST_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles TBarchivePST.Leave
        'Abfrage überprüfen ob Live Restore
        If CBarchiverestore.Checked = True Then
            'Abfrage ob die Eingabe leer ist, dann auf den Standard Pfad zurückschreiben deshalb die Bereinigung um archive.pst
            'Localnamespace für Pfad Standard
            Dim FolderPST As String = ArchivePST.Remove(ArchivePST.LastIndexOfAny({"\"c, "/"c}))

            If TBarchivePST.Text <> FolderPST Then
                Try
                    If System.IO.Directory.Exists(TBarchivePST.Text) Then
                        ArchivePST = TBarchivePST.Text + "\" + "Archive.pst"
                    Else
                        TBarchivePST.Text = FolderPST
                    End If
                Catch
                    MsgBox("Die Eingabe: " + TBarchivePST.Text + " ist ungültig!", MsgBoxStyle.Critical, "Fehler")
                    TBarchivePST.Text = ArchivePST
                End Try
            End If
        Else
            ' In backup mode only an existing file replaces ArchivePST; otherwise the box is reset
            ' to the current path.
            If TBarchivePST.Text <> ArchivePST Then
                Try
                    If System.IO.File.Exists(TBarchivePST.Text) Then
                        ArchivePST = TBarchivePST.Text
                    Else
                        TBarchivePST.Text = ArchivePST
                    End If
                Catch
                    MsgBox("Die Eingabe: " + TBarchivePST.Text + " ist ungültig!", MsgBoxStyle.Critical, "Fehler")
                End Try
            End If
        End If

    End Sub

    'ToolTip für Checkboxen und Buttons
    Private Sub ToolTip()
        ' A new ToolTip is created per call, and Load calls this once. Delays are in milliseconds:
        ' 1 second before showing, 30 seconds visible.
        Dim ToolTipEinstellungen As New ToolTip
        With ToolTipEinstellungen
            .UseFading = True
            .IsBalloon = True
            .InitialDelay = 1000
            .ReshowDelay = 1000
            .AutoPopDelay = 30000
            .ShowAlways = True

            .SetToolTip(CBStandard1, "Aktiviert: Benutzt den Standard Ordner von Outlook" + vbCrLf + "Deaktiviert: Benutzt einen vom Benutzer definierten Ordner")
            .SetToolTip(CBstandard2, "Aktiviert: Benutzt den Standard Ordner von Outlook" + vbCrLf + "Deaktiviert: Benutzt einen vom Benutzer definierten Ordner")
            .SetToolTip(CBoutlooksave, "Sichert die Persönliche Ordner Datei")
            .SetToolTip(CBarchivesave, "Sichert die Archive Ordner Datei")
            .SetToolTip(CBoutlookrestore, "Persönliche Ordner Datei wiederherstellen")
            .SetToolTip(CBarchiverestore, "Archive Ordner Datei wiederherstellen")
            .SetToolTip(BTNexportieren, "E-Mail Konten und aktivierte Ordner Dateien werden gesichert")
            .SetToolTip(BTNimportieren, "E-Mail Konten und aktivierte Ordner Dateien werden wiederhergestellt")
            .SetToolTip(BTNsuchen1, "Sichern: Outlook.pst Datei suchen" + vbCrLf + "Wiederherstellen: Ziel Ordner auswählen")
            .SetToolTip(BTNsuchen2, "Sichern: Outlook.pst Datei suchen" + vbCrLf + "Wiederherstellen: Ziel Ordner auswählen")
        End With
    End Sub

    ''' <summary>
    ''' Only resets the progress display and informs the user; Abbrechen stays True until the next
    ''' export or import resets it.
    ''' </summary>
    Public Sub CopyAbbrechen()

        PGBcopy.Visible = False
        BTNabbrechen.Visible = False
        LBCopyright.Visible = True

        MsgBox("Abbruch durch Benutzer", MsgBoxStyle.Critical, "Abbruch durch Benutzer")

    End Sub

    ''' <summary>
    ''' Any exception from starting the browser is ignored, so a click without a registered handler
    ''' does nothing.
    ''' </summary>
    Private Sub LBCopyright_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LBCopyright.Click
        Try
            System.Diagnostics.Process.Start("http://vb.renvenor.example")
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Only enables controls, never disables them, so options stay available after backup files are
    ''' deleted. The import button depends on the .reg file alone, not on the .pst backups.
    ''' </summary>
    Sub BackupDaten()
        'Datei auf Existenz prüfen, dann Button aktivieren
        If System.IO.File.Exists(RegDatei) Then
            BTNimportieren.Enabled = True
            CBkontenrestore.Enabled = True
        End If

        If System.IO.File.Exists(ExpVerzeichis + "\" + "outlook.pst") Then
            CBoutlookrestore.Enabled = True
            ' The box shows the backup path; during Load, OrdnerAuswerten overwrites this text
            ' afterwards.
            TBoutlookPST.Text = ExpVerzeichis + "\" + "outlook.pst"
        End If

        If System.IO.File.Exists(ExpVerzeichis + "\" + "archive.pst") Then
            CBarchiverestore.Enabled = True
            TBarchivePST.Text = ExpVerzeichis + "\" + "archive.pst"
        End If
    End Sub

    ''' <summary>
    ''' Converts bytes to whole megabytes with CInt, which rounds halves to even: 2,621,440 bytes
    ''' are 2.5 MB and show as "2 MB". A read error is swallowed, and the label then keeps its
    ''' previous text.
    ''' </summary>
    Sub GroesseAuswerten()
        'Bestimmung der datenmenge
        'Outlook.pst
        Try
            If System.IO.File.Exists(OutlookPST) Then
                Dim Fileinfo As New System.IO.FileInfo(OutlookPST)
                ' 1048576 is 1024 times 1024, the number of bytes per megabyte.
                LBLoutlookMB.Text = CInt(Fileinfo.Length / 1048576) & " " & "MB"
            Else
                LBLoutlookMB.Text = Nothing
            End If
        Catch

        End Try

        'Archive.pst
        Try
            If System.IO.File.Exists(ArchivePST) Then
                Dim Fileinfo As New System.IO.FileInfo(ArchivePST)
                LBLarchiveMB.Text = CInt(Fileinfo.Length / 1048576) & " " & "MB"
            Else
                LBLarchiveMB.Text = Nothing
            End If
        Catch

        End Try

    End Sub
    ''' <summary>
    ''' Sets up backup mode: each existing file is shown, enabled and checked for saving, and a
    ''' missing file gets a message in its box. Checking the save box runs its handler, which
    ''' repeats the existence check.
    ''' </summary>
    Sub OrdnerAuswerten()

        'Prüfung der Ordner und Dateien
        'Persönliche Ordner Datei
        If System.IO.File.Exists(OutlookPST) Then
            TBoutlookPST.Text = OutlookPST
            TBoutlookPST.Enabled = True
            CBoutlooksave.Checked = True
        Else
            TBoutlookPST.Text = "Outlook.pst nicht gefunden!"
            CBoutlooksave.Checked = False
            TBoutlookPST.Enabled = False
        End If
        'Archive Ordner Datei
        If System.IO.File.Exists(ArchivePST) Then
            TBarchivePST.Text = ArchivePST
            TBarchivePST.Enabled = True
            CBarchivesave.Checked = True
        Else
            TBarchivePST.Text = "Archiv.pst nicht gefunden!"
            CBarchivesave.Checked = False
            TBarchivePST.Enabled = False
        End If

        GroesseAuswerten()
    End Sub
    ''' <summary>
    ''' OpenSubKey returns Nothing when the key is missing, so GetValue then throws and the catch
    ''' disables account saving. GetValue on an existing key returns Nothing for a missing value
    ''' without throwing, so only the key itself decides.
    ''' </summary>
    Private Sub RegAuswerten()
        'Überprüfen ob die Konten noch vorhanden sind!"
        'Beim öffnen des Key wird eine Exception ausgelöst, wenn kein Eintrag vorhanden ist
        'Value: NextAccountID

        Try
            Dim AccountColl As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows NT\CurrentVersion\Windows Messaging Subsystem\Profiles\Outlook\9375CFF0413111d3B88A00104B2A6676")
            AccountColl.GetValue("NextAccountID")
            CBkontensave.Enabled = True
            ' Checking this box unchecks CBkontenrestore through its handler, so account backup is
            ' the default whenever the key exists.
            CBkontensave.Checked = True
            AccountColl.Close()
        Catch
            CBkontensave.Enabled = False
            CBkontensave.Checked = False
            ' Only the failure path writes this flag; setting it to True is left to the import.
            AuswertungNachImport = False
        End Try

    End Sub

    ''' <summary>
    ''' Sets up restore mode: each checked restore option shows its target folder instead of a file.
    ''' A missing folder unchecks that option, which fires its handler and re-enables the save
    ''' options, and then offers to switch to the standard folder. Answering Yes checks the standard
    ''' box, whose handler may create the folder and call this method again.
    ''' </summary>
    Sub RestoreOrdnerAuswerten()
        'Ordner suchen
        'Erster Schritt-> Pfad der PST's ohne Dateiname outlook.pst Craete Folder archive.pst
        Dim OutlookPSTFolder As String = OutlookPST.Remove(OutlookPST.LastIndexOfAny({"\"c, "/"c}))
        Dim ArchivePSTFolder As String = ArchivePST.Remove(ArchivePST.LastIndexOfAny({"\"c, "/"c}))

        'Zweiter Schritt: Prüfen ob der Ordner existiert
        'Wenn CB Outlook Restore Checked = true
        If CBoutlookrestore.Checked = True Then
            If System.IO.Directory.Exists(OutlookPSTFolder) Then
                TBoutlookPST.Text = OutlookPSTFolder
                ' While the standard path is in use the box stays locked.
                If CBStandard1.Checked = False Then
                    TBoutlookPST.Enabled = True
                End If
                ' Already True at this point, so no CheckedChanged event is raised.
                CBoutlookrestore.Checked = True
            Else
                TBoutlookPST.Text = "Ordner nicht gefunden!"
                CBoutlookrestore.Checked = False
                TBoutlookPST.Enabled = False

                Dim Antwort As MsgBoxResult = MsgBox("Outlook Ordner wurde nicht gefunden!" + vbCrLf + "Soll der Standard Ordner aktiviert werden?", MsgBoxStyle.Critical Or MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Ordner nicht gefunden")
                If Antwort = MsgBoxResult.Yes Then
                    CBStandard1.Checked = True
                End If
            End If
        End If

        ' Both sections run whichever checkbox triggered the call, so switching on one restore
        ' option also re-evaluates the other if it is checked.
        If CBarchiverestore.Checked = True Then
            If System.IO.Directory.Exists(ArchivePSTFolder) Then
                TBarchivePST.Text = ArchivePSTFolder
                If CBstandard2.Checked = False Then
                    TBarchivePST.Enabled = True
                End If
                CBarchiverestore.Checked = True
            Else
                TBarchivePST.Text = "Ordner nicht gefunden!"
                CBarchiverestore.Checked = False
                TBarchivePST.Enabled = False

                Dim Antwort As MsgBoxResult = MsgBox("Outlook Archive Ordner wurde nicht gefunden!" + vbCrLf + "Soll der Standard Ordner aktiviert werden?", MsgBoxStyle.Critical Or MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Ordner nicht gefunden")
                If Antwort = MsgBoxResult.Yes Then
                    CBstandard2.Checked = True
                End If
            End If
        End If

    End Sub

End Class
