' Supplies the program's fixed texts and images as read-only properties of one module, reached as
' My.Resources.Name with no resource manager or culture lookup. Each string property returns a
' constant literal. Each image property builds a new, fully transparent Bitmap of a fixed size on
' every read, so no two reads share a picture.
Namespace My.Resources

    ''' <summary>
    ''' The program's resources. The images are blank placeholders of the size the program shows
    ''' them at; the strings are the texts the program writes and shows.
    ''' </summary>
    Friend Module Resources

#Region "Strings"

        ''' <summary>
        ''' The label is part of the returned text, so a caller shows it as it is without adding its
        ''' own caption.
        ''' </summary>
        Friend ReadOnly Property TextCompanyWebsite() As String
            Get
                Return "Company Website: http://www.company.example"
            End Get
        End Property

        Friend ReadOnly Property TextCompanyEmail() As String
            Get
                Return "Company E-mail: support@company.example"
            End Get
        End Property

        ''' <summary>
        ''' The same literal comes back on every read and in every culture, so text compared against
        ''' it always matches exactly.
        ''' </summary>
        Friend ReadOnly Property MessageXMLWarning() As String
            Get
                Return "Modifying this generated file will probably render it invalid."
            End Get
        End Property

        Friend ReadOnly Property MessageFileCannotBeAccessed() As String
            Get
                Return "The file cannot be accessed."
            End Get
        End Property

        ''' <summary>
        ''' ChrW turns the code point into a one-character string, so the symbol is the same
        ''' whatever the encoding of the source file or the current culture.
        ''' </summary>
        Friend ReadOnly Property SymbolDivision() As String
            Get
                Return ChrW(&HF7)
            End Get
        End Property

        ''' <summary>
        ''' Like SymbolDivision, a single-character string built with ChrW from its code point.
        ''' </summary>
        Friend ReadOnly Property SymbolMultiplication() As String
            Get
                Return ChrW(&HD7)
            End Get
        End Property

#End Region

#Region "Images"

        ''' <summary>
        ''' A new Bitmap is created on each read. A caller that disposes the image it got affects no
        ''' other caller. A caller that keeps the image must dispose it itself to free its GDI+
        ''' memory.
        ''' </summary>
        Friend ReadOnly Property Image16() As Bitmap
            Get
                Return New Bitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Collapse_All() As Bitmap
            Get
                Return New Bitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Expand_All() As Bitmap
            Get
                Return New Bitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Execute16() As Bitmap
            Get
                Return New Bitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Undo16() As Bitmap
            Get
                Return New Bitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Cut16() As Bitmap
            Get
                Return New Bitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Copy16() As Bitmap
            Get
                Return New Bitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Paste16() As Bitmap
            Get
                Return New Bitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Thesaurus16() As Bitmap
            Get
                Return New Bitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Spell_Check16() As Bitmap
            Get
                Return New Bitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Help_3() As Bitmap
            Get
                Return New Bitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Ellipsis2() As Bitmap
            Get
                Return New Bitmap(16, 16)
            End Get
        End Property

        ''' <summary>
        ''' The 32 by 32 images follow the same rule: each read allocates its own picture.
        ''' </summary>
        Friend ReadOnly Property Save() As Bitmap
            Get
                Return New Bitmap(32, 32)
            End Get
        End Property

        Friend ReadOnly Property Spell_Check() As Bitmap
            Get
                Return New Bitmap(32, 32)
            End Get
        End Property

        Friend ReadOnly Property Arrow_Orange() As Bitmap
            Get
                Return New Bitmap(32, 32)
            End Get
        End Property

        Friend ReadOnly Property Font() As Bitmap
            Get
                Return New Bitmap(32, 32)
            End Get
        End Property

        ''' <summary>
        ''' The only image that is not square, 184 by 90, so a control sized to it takes those
        ''' dimensions.
        ''' </summary>
        Friend ReadOnly Property logo() As Bitmap
            Get
                Return New Bitmap(184, 90)
            End Get
        End Property

        ''' <summary>
        ''' Like the smaller images, the 64 by 64 ones are new and blank on every read, so drawing
        ''' on one leaves later reads unchanged.
        ''' </summary>
        Friend ReadOnly Property NewDoc64() As Bitmap
            Get
                Return New Bitmap(64, 64)
            End Get
        End Property

        Friend ReadOnly Property Open64() As Bitmap
            Get
                Return New Bitmap(64, 64)
            End Get
        End Property

        Friend ReadOnly Property web64() As Bitmap
            Get
                Return New Bitmap(64, 64)
            End Get
        End Property

        Friend ReadOnly Property Help64() As Bitmap
            Get
                Return New Bitmap(64, 64)
            End Get
        End Property

        Friend ReadOnly Property Lifesaver64() As Bitmap
            Get
                Return New Bitmap(64, 64)
            End Get
        End Property

        Friend ReadOnly Property video64b() As Bitmap
            Get
                Return New Bitmap(64, 64)
            End Get
        End Property

        Friend ReadOnly Property update64() As Bitmap
            Get
                Return New Bitmap(64, 64)
            End Get
        End Property

        ''' <summary>
        ''' Adding an image means adding another property like this one, because nothing here reads
        ''' pictures from files or from the assembly.
        ''' </summary>
        Friend ReadOnly Property cart64() As Bitmap
            Get
                Return New Bitmap(64, 64)
            End Get
        End Property

#End Region

    End Module

End Namespace
