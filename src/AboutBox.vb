''' <summary>
''' Info window of the main form's Info button: name, version and copyright of the program.
''' </summary>
Public Class AboutBox

    Private Sub AboutBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Version des Hauptformulars anzeigen
        LBLversion.Text = Outlook.Version + Outlook.Build
    End Sub

    Private Sub BTNok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNok.Click
        Me.Close()
    End Sub

End Class
