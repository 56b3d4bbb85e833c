<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AboutBox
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
        Me.LBLname = New System.Windows.Forms.Label
        Me.LBLversion = New System.Windows.Forms.Label
        Me.LBLcopyright = New System.Windows.Forms.Label
        Me.BTNok = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'LBLname
        '
        Me.LBLname.Location = New System.Drawing.Point(12, 12)
        Me.LBLname.Name = "LBLname"
        Me.LBLname.Size = New System.Drawing.Size(300, 13)
        Me.LBLname.TabIndex = 0
        Me.LBLname.Text = "E-Mail Konten Tool"
        '
        'LBLversion
        '
        Me.LBLversion.Location = New System.Drawing.Point(12, 35)
        Me.LBLversion.Name = "LBLversion"
        Me.LBLversion.Size = New System.Drawing.Size(300, 13)
        Me.LBLversion.TabIndex = 1
        Me.LBLversion.Text = "Version"
        '
        'LBLcopyright
        '
        Me.LBLcopyright.Location = New System.Drawing.Point(12, 58)
        Me.LBLcopyright.Name = "LBLcopyright"
        Me.LBLcopyright.Size = New System.Drawing.Size(300, 13)
        Me.LBLcopyright.TabIndex = 2
        Me.LBLcopyright.Text = "(c) 2009 by Renvenor - http://vb.renvenor.example"
        '
        'BTNok
        '
        Me.BTNok.Location = New System.Drawing.Point(237, 84)
        Me.BTNok.Name = "BTNok"
        Me.BTNok.Size = New System.Drawing.Size(75, 23)
        Me.BTNok.TabIndex = 3
        Me.BTNok.Text = "&OK"
        Me.BTNok.UseVisualStyleBackColor = True
        '
        'AboutBox
        '
        Me.AcceptButton = Me.BTNok
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(324, 119)
        Me.Controls.Add(Me.LBLname)
        Me.Controls.Add(Me.LBLversion)
        Me.Controls.Add(Me.LBLcopyright)
        Me.Controls.Add(Me.BTNok)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AboutBox"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Info"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LBLname As System.Windows.Forms.Label
    Friend WithEvents LBLversion As System.Windows.Forms.Label
    Friend WithEvents LBLcopyright As System.Windows.Forms.Label
    Friend WithEvents BTNok As System.Windows.Forms.Button

End Class
