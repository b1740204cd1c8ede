Namespace My.Resources

    ''' <summary>
    ''' The project's resources. fondoLogo, the main window's background, is a blank placeholder
    ''' image (Resources\fondoLogo.png) embedded in the program.
    ''' </summary>
    Friend Module Resources

        Friend ReadOnly Property fondoLogo() As Global.System.Drawing.Bitmap
            Get
                Return New Global.System.Drawing.Bitmap(Global.System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("fondoLogo.png"))
            End Get
        End Property
    End Module
End Namespace
