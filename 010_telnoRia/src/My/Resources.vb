Namespace My.Resources

    ''' <summary>
    ''' The project's resources: images embedded from the Resources folder.
    ''' </summary>
    Friend Module Resources

        Friend ReadOnly Property GnomeExit() As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(GetType(Resources).Assembly.GetManifestResourceStream("telnoRia.Resources.GnomeExit.png"))
            End Get
        End Property

    End Module

End Namespace
