Namespace My.Resources

    ''' <summary>
    ''' The program's art. Each image is a blank placeholder until the program's own art is drawn.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        ''' <summary>
        ''' Each call builds a new Bitmap of the given size, so every property read hands the caller
        ''' a separate object that the caller owns and must dispose.
        ''' </summary>
        Private Function Placeholder(width As Integer, height As Integer) As Bitmap
            Return New Bitmap(width, height)
        End Function

        ''' <summary>
        ''' 100x100 matches the PictureBox size used in the About box, so Zoom shows the logo
        ''' without scaling.
        ''' </summary>
        Friend ReadOnly Property ProgramLogo() As Bitmap
            Get
                Return Placeholder(100, 100)
            End Get
        End Property

        ''' <summary>
        ''' This and the three 16x16 properties below differ only in name, and each read returns its
        ''' own blank image.
        ''' </summary>
        Friend ReadOnly Property pencil_yellow() As Bitmap
            Get
                Return Placeholder(16, 16)
            End Get
        End Property

        Friend ReadOnly Property tools_orange() As Bitmap
            Get
                Return Placeholder(16, 16)
            End Get
        End Property

        Friend ReadOnly Property help_olive() As Bitmap
            Get
                Return Placeholder(16, 16)
            End Get
        End Property

        Friend ReadOnly Property info_blue() As Bitmap
            Get
                Return Placeholder(16, 16)
            End Get
        End Property

    End Module
End Namespace
