Imports System.IO

Namespace My.Resources

    ''' <summary>
    ''' The checkers' images, each a PNG file under Resources embedded in the assembly under its
    ''' own file name.
    ''' </summary>
    Friend Module Resources

        ''' <summary>
        ''' Reads the embedded resource named exactly as given plus ".png", such as "Dwg.png" for
        ''' Load("Dwg"). The lookup is case-sensitive, and an unknown name gives a Nothing stream
        ''' that Image.FromStream fails on.
        ''' </summary>
        Private Function Load(name As String) As Bitmap
            Using stream As Stream = GetType(Resources).Assembly.GetManifestResourceStream(name & ".png")
                ' A copy, so the bitmap does not depend on the stream staying open.
                Using img As Image = Image.FromStream(stream)
                    ' The caller gets this copy and must dispose it; the decoded image and the
                    ' stream are both closed on leaving the Using blocks.
                    Return New Bitmap(img)
                End Using
            End Using
        End Function

        ''' <summary>
        ''' Each read decodes the PNG again and returns a new bitmap. Nothing is cached, so reading
        ''' a property twice gives two separate objects.
        ''' </summary>
        Friend ReadOnly Property Attribute As Bitmap
            Get
                Return Load("Attribute")
            End Get
        End Property

        Friend ReadOnly Property CheckFolderFile As Bitmap
            Get
                Return Load("CheckFolderFile")
            End Get
        End Property

        Friend ReadOnly Property CheckLayer As Bitmap
            Get
                Return Load("CheckLayer")
            End Get
        End Property

        Friend ReadOnly Property CheckTitleBlock As Bitmap
            Get
                Return Load("CheckTitleBlock")
            End Get
        End Property

        ''' <summary>
        ''' The lower-case name matters, because it must match the embedded file name letter for
        ''' letter.
        ''' </summary>
        Friend ReadOnly Property colour As Bitmap
            Get
                Return Load("colour")
            End Get
        End Property

        Friend ReadOnly Property Dwg As Bitmap
            Get
                Return Load("Dwg")
            End Get
        End Property

        Friend ReadOnly Property Entities As Bitmap
            Get
                Return Load("Entities")
            End Get
        End Property

        Friend ReadOnly Property LineTypes As Bitmap
            Get
                Return Load("LineTypes")
            End Get
        End Property

        Friend ReadOnly Property OpenFolder As Bitmap
            Get
                Return Load("OpenFolder")
            End Get
        End Property

        Friend ReadOnly Property TextStyles As Bitmap
            Get
                Return Load("TextStyles")
            End Get
        End Property

    End Module

End Namespace
