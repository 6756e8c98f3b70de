Namespace My.Resources

    ''' <summary>
    ''' The project's resources. LoupeCurseur is the magnifier program, built from
    ''' stubs/LoupeCurseur and embedded by CineGraph.vbproj as "LoupeCurseur.exe".
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Friend ReadOnly Property LoupeCurseur() As Byte()
            Get
                Using flux = GetType(Resources).Assembly.GetManifestResourceStream("LoupeCurseur.exe"), copie As New IO.MemoryStream
                    flux.CopyTo(copie)
                    Return copie.ToArray()
                End Using
            End Get
        End Property
    End Module
End Namespace
