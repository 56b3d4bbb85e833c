<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Outlook
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Outlook))
        Me.Label1 = New System.Windows.Forms.Label
        Me.BTNexportieren = New System.Windows.Forms.Button
        Me.BTNimportieren = New System.Windows.Forms.Button
        Me.BTNinfo = New System.Windows.Forms.Button
        Me.CBoutlooksave = New System.Windows.Forms.CheckBox
        Me.CBarchivesave = New System.Windows.Forms.CheckBox
        Me.TBoutlookPST = New System.Windows.Forms.TextBox
        Me.TBarchivePST = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.LBLarchiveMB = New System.Windows.Forms.Label
        Me.CBarchiverestore = New System.Windows.Forms.CheckBox
        Me.CBstandard2 = New System.Windows.Forms.CheckBox
        Me.BTNsuchen2 = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.LBLoutlookMB = New System.Windows.Forms.Label
        Me.CBoutlookrestore = New System.Windows.Forms.CheckBox
        Me.CBStandard1 = New System.Windows.Forms.CheckBox
        Me.BTNsuchen1 = New System.Windows.Forms.Button
        Me.LBCopyright = New System.Windows.Forms.Label
        Me.GBkonten = New System.Windows.Forms.GroupBox
        Me.CBkontenrestore = New System.Windows.Forms.CheckBox
        Me.CBkontensave = New System.Windows.Forms.CheckBox
        Me.PGBcopy = New System.Windows.Forms.ProgressBar
        Me.BTNabbrechen = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GBkonten.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.Image = My.Resources.Resources.Outlook
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(434, 184)
        Me.Label1.TabIndex = 0
        '
        'BTNexportieren
        '
        Me.BTNexportieren.Location = New System.Drawing.Point(16, 411)
        Me.BTNexportieren.Name = "BTNexportieren"
        Me.BTNexportieren.Size = New System.Drawing.Size(166, 23)
        Me.BTNexportieren.TabIndex = 1
        Me.BTNexportieren.Text = "E-Mail Daten &speichern"
        Me.BTNexportieren.UseVisualStyleBackColor = True
        '
        'BTNimportieren
        '
        Me.BTNimportieren.Location = New System.Drawing.Point(252, 411)
        Me.BTNimportieren.Name = "BTNimportieren"
        Me.BTNimportieren.Size = New System.Drawing.Size(166, 23)
        Me.BTNimportieren.TabIndex = 2
        Me.BTNimportieren.Text = "E-Mail Daten &wiederherstellen"
        Me.BTNimportieren.UseVisualStyleBackColor = True
        '
        'BTNinfo
        '
        Me.BTNinfo.Location = New System.Drawing.Point(188, 411)
        Me.BTNinfo.Name = "BTNinfo"
        Me.BTNinfo.Size = New System.Drawing.Size(58, 23)
        Me.BTNinfo.TabIndex = 3
        Me.BTNinfo.Text = "&Info"
        Me.BTNinfo.UseVisualStyleBackColor = True
        '
        'CBoutlooksave
        '
        Me.CBoutlooksave.AutoSize = True
        Me.CBoutlooksave.Location = New System.Drawing.Point(105, 21)
        Me.CBoutlooksave.Name = "CBoutlooksave"
        Me.CBoutlooksave.Size = New System.Drawing.Size(60, 17)
        Me.CBoutlooksave.TabIndex = 4
        Me.CBoutlooksave.Text = "sichern"
        Me.CBoutlooksave.UseVisualStyleBackColor = True
        '
        'CBarchivesave
        '
        Me.CBarchivesave.AutoSize = True
        Me.CBarchivesave.Location = New System.Drawing.Point(106, 21)
        Me.CBarchivesave.Name = "CBarchivesave"
        Me.CBarchivesave.Size = New System.Drawing.Size(60, 17)
        Me.CBarchivesave.TabIndex = 5
        Me.CBarchivesave.Text = "sichern"
        Me.CBarchivesave.UseVisualStyleBackColor = True
        '
        'TBoutlookPST
        '
        Me.TBoutlookPST.Location = New System.Drawing.Point(7, 44)
        Me.TBoutlookPST.Name = "TBoutlookPST"
        Me.TBoutlookPST.Size = New System.Drawing.Size(279, 20)
        Me.TBoutlookPST.TabIndex = 6
        '
        'TBarchivePST
        '
        Me.TBarchivePST.Location = New System.Drawing.Point(7, 43)
        Me.TBarchivePST.Name = "TBarchivePST"
        Me.TBarchivePST.Size = New System.Drawing.Size(277, 20)
        Me.TBarchivePST.TabIndex = 7
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.LBLarchiveMB)
        Me.GroupBox1.Controls.Add(Me.CBarchiverestore)
        Me.GroupBox1.Controls.Add(Me.CBstandard2)
        Me.GroupBox1.Controls.Add(Me.CBarchivesave)
        Me.GroupBox1.Controls.Add(Me.BTNsuchen2)
        Me.GroupBox1.Controls.Add(Me.TBarchivePST)
        Me.GroupBox1.Location = New System.Drawing.Point(14, 325)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(408, 80)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Archive Ordner"
        '
        'LBLarchiveMB
        '
        Me.LBLarchiveMB.Location = New System.Drawing.Point(304, 23)
        Me.LBLarchiveMB.Name = "LBLarchiveMB"
        Me.LBLarchiveMB.Size = New System.Drawing.Size(78, 13)
        Me.LBLarchiveMB.TabIndex = 13
        Me.LBLarchiveMB.Text = "Dateigröße MB"
        Me.LBLarchiveMB.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CBarchiverestore
        '
        Me.CBarchiverestore.AutoSize = True
        Me.CBarchiverestore.Location = New System.Drawing.Point(187, 21)
        Me.CBarchiverestore.Name = "CBarchiverestore"
        Me.CBarchiverestore.Size = New System.Drawing.Size(102, 17)
        Me.CBarchiverestore.TabIndex = 12
        Me.CBarchiverestore.Text = "wiederherstellen"
        Me.CBarchiverestore.UseVisualStyleBackColor = True
        '
        'CBstandard2
        '
        Me.CBstandard2.AutoSize = True
        Me.CBstandard2.Location = New System.Drawing.Point(7, 21)
        Me.CBstandard2.Name = "CBstandard2"
        Me.CBstandard2.Size = New System.Drawing.Size(94, 17)
        Me.CBstandard2.TabIndex = 11
        Me.CBstandard2.Text = "Standard Pfad"
        Me.CBstandard2.UseVisualStyleBackColor = True
        '
        'BTNsuchen2
        '
        Me.BTNsuchen2.Location = New System.Drawing.Point(290, 42)
        Me.BTNsuchen2.Name = "BTNsuchen2"
        Me.BTNsuchen2.Size = New System.Drawing.Size(106, 23)
        Me.BTNsuchen2.TabIndex = 11
        Me.BTNsuchen2.Text = "Datei suchen"
        Me.BTNsuchen2.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.LBLoutlookMB)
        Me.GroupBox2.Controls.Add(Me.CBoutlookrestore)
        Me.GroupBox2.Controls.Add(Me.CBStandard1)
        Me.GroupBox2.Controls.Add(Me.BTNsuchen1)
        Me.GroupBox2.Controls.Add(Me.CBoutlooksave)
        Me.GroupBox2.Controls.Add(Me.TBoutlookPST)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 239)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(410, 80)
        Me.GroupBox2.TabIndex = 9
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Persönliche Ordner"
        '
        'LBLoutlookMB
        '
        Me.LBLoutlookMB.Location = New System.Drawing.Point(295, 23)
        Me.LBLoutlookMB.Name = "LBLoutlookMB"
        Me.LBLoutlookMB.Size = New System.Drawing.Size(100, 13)
        Me.LBLoutlookMB.TabIndex = 12
        Me.LBLoutlookMB.Text = "Dateigröße MB"
        Me.LBLoutlookMB.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CBoutlookrestore
        '
        Me.CBoutlookrestore.AutoSize = True
        Me.CBoutlookrestore.Location = New System.Drawing.Point(189, 21)
        Me.CBoutlookrestore.Name = "CBoutlookrestore"
        Me.CBoutlookrestore.Size = New System.Drawing.Size(102, 17)
        Me.CBoutlookrestore.TabIndex = 11
        Me.CBoutlookrestore.Text = "wiederherstellen"
        Me.CBoutlookrestore.UseVisualStyleBackColor = True
        '
        'CBStandard1
        '
        Me.CBStandard1.AutoSize = True
        Me.CBStandard1.Location = New System.Drawing.Point(7, 21)
        Me.CBStandard1.Name = "CBStandard1"
        Me.CBStandard1.Size = New System.Drawing.Size(94, 17)
        Me.CBStandard1.TabIndex = 10
        Me.CBStandard1.Text = "Standard Pfad"
        Me.CBStandard1.UseVisualStyleBackColor = True
        '
        'BTNsuchen1
        '
        Me.BTNsuchen1.Location = New System.Drawing.Point(292, 44)
        Me.BTNsuchen1.Name = "BTNsuchen1"
        Me.BTNsuchen1.Size = New System.Drawing.Size(106, 23)
        Me.BTNsuchen1.TabIndex = 10
        Me.BTNsuchen1.Text = "Datei suchen"
        Me.BTNsuchen1.UseVisualStyleBackColor = True
        '
        'LBCopyright
        '
        Me.LBCopyright.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LBCopyright.Location = New System.Drawing.Point(0, 451)
        Me.LBCopyright.Name = "LBCopyright"
        Me.LBCopyright.Size = New System.Drawing.Size(434, 21)
        Me.LBCopyright.TabIndex = 10
        Me.LBCopyright.Text = "LBCopyright"
        Me.LBCopyright.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GBkonten
        '
        Me.GBkonten.Controls.Add(Me.CBkontenrestore)
        Me.GBkonten.Controls.Add(Me.CBkontensave)
        Me.GBkonten.Location = New System.Drawing.Point(12, 187)
        Me.GBkonten.Name = "GBkonten"
        Me.GBkonten.Size = New System.Drawing.Size(410, 46)
        Me.GBkonten.TabIndex = 11
        Me.GBkonten.TabStop = False
        Me.GBkonten.Text = "E-Mail Konto/Konten"
        '
        'CBkontenrestore
        '
        Me.CBkontenrestore.AutoSize = True
        Me.CBkontenrestore.Location = New System.Drawing.Point(189, 20)
        Me.CBkontenrestore.Name = "CBkontenrestore"
        Me.CBkontenrestore.Size = New System.Drawing.Size(102, 17)
        Me.CBkontenrestore.TabIndex = 1
        Me.CBkontenrestore.Text = "wiederherstellen"
        Me.CBkontenrestore.UseVisualStyleBackColor = True
        '
        'CBkontensave
        '
        Me.CBkontensave.AutoSize = True
        Me.CBkontensave.Location = New System.Drawing.Point(105, 20)
        Me.CBkontensave.Name = "CBkontensave"
        Me.CBkontensave.Size = New System.Drawing.Size(60, 17)
        Me.CBkontensave.TabIndex = 0
        Me.CBkontensave.Text = "sichern"
        Me.CBkontensave.UseVisualStyleBackColor = True
        '
        'PGBcopy
        '
        Me.PGBcopy.Location = New System.Drawing.Point(12, 440)
        Me.PGBcopy.Name = "PGBcopy"
        Me.PGBcopy.Size = New System.Drawing.Size(325, 23)
        Me.PGBcopy.TabIndex = 12
        '
        'BTNabbrechen
        '
        Me.BTNabbrechen.Location = New System.Drawing.Point(343, 440)
        Me.BTNabbrechen.Name = "BTNabbrechen"
        Me.BTNabbrechen.Size = New System.Drawing.Size(75, 23)
        Me.BTNabbrechen.TabIndex = 13
        Me.BTNabbrechen.Text = "Abbrechen"
        Me.BTNabbrechen.UseVisualStyleBackColor = True
        '
        'Outlook
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(434, 472)
        Me.Controls.Add(Me.GBkonten)
        Me.Controls.Add(Me.LBCopyright)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.BTNinfo)
        Me.Controls.Add(Me.BTNimportieren)
        Me.Controls.Add(Me.BTNexportieren)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PGBcopy)
        Me.Controls.Add(Me.BTNabbrechen)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(450, 510)
        Me.MinimumSize = New System.Drawing.Size(450, 510)
        Me.Name = "Outlook"
        Me.Text = "Outlook.vb"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GBkonten.ResumeLayout(False)
        Me.GBkonten.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BTNexportieren As System.Windows.Forms.Button
    Friend WithEvents BTNimportieren As System.Windows.Forms.Button
    Friend WithEvents BTNinfo As System.Windows.Forms.Button
    Friend WithEvents CBoutlooksave As System.Windows.Forms.CheckBox
    Friend WithEvents CBarchivesave As System.Windows.Forms.CheckBox
    Friend WithEvents TBoutlookPST As System.Windows.Forms.TextBox
    Friend WithEvents TBarchivePST As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents BTNsuchen1 As System.Windows.Forms.Button
    Friend WithEvents CBstandard2 As System.Windows.Forms.CheckBox
    Friend WithEvents BTNsuchen2 As System.Windows.Forms.Button
    Friend WithEvents CBStandard1 As System.Windows.Forms.CheckBox
    Friend WithEvents CBarchiverestore As System.Windows.Forms.CheckBox
    Friend WithEvents CBoutlookrestore As System.Windows.Forms.CheckBox
    Friend WithEvents LBCopyright As System.Windows.Forms.Label
    Friend WithEvents GBkonten As System.Windows.Forms.GroupBox
    Friend WithEvents CBkontensave As System.Windows.Forms.CheckBox
    Friend WithEvents CBkontenrestore As System.Windows.Forms.CheckBox
    Friend WithEvents LBLoutlookMB As System.Windows.Forms.Label
    Friend WithEvents LBLarchiveMB As System.Windows.Forms.Label
    Friend WithEvents PGBcopy As System.Windows.Forms.ProgressBar
    Friend WithEvents BTNabbrechen As System.Windows.Forms.Button

End Class
