Namespace My.Resources

    ''' <summary>
    ''' The project's resources, read from the files embedded beside this one.
    ''' </summary>
    Friend Module Resources

        ''' <summary>
        ''' The logo shown in the library's dialogs; a blank placeholder image.
        ''' </summary>
        Friend ReadOnly Property Hexagon_MI_RGB_hires_VB6 As Bitmap
            Get
                Return New Bitmap(GetType(Resources).Assembly.GetManifestResourceStream("Hexagon_MI_RGB_hires_VB6.png"))
            End Get
        End Property

    End Module

End Namespace
