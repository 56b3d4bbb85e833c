Namespace My.Resources

    'Diese Klasse wurde für die Ressourcen in Resources.resx geschrieben.
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        'Gibt die ResourceManager-Instanz dieser Klasse zurück.
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Outlook_Tool.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        'Kopfbild des Hauptformulars (Label1).
        Friend ReadOnly Property Outlook() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Outlook"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
