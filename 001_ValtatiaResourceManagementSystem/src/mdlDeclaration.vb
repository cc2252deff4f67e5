''' <summary>
''' Globals that the screens and data classes read; the start sets them.
''' </summary>
Public Module mdlDeclaration

    ''' <summary>
    ''' The connection string of the program's database, taken from g_AppSettings at start.
    ''' </summary>
    Public g_strConnectionString As String

    ''' <summary>
    ''' The program's folder (the Templates folder lies beneath it).
    ''' </summary>
    Public ReadOnly Property AppPath() As String
        Get
            Return IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location)
        End Get
    End Property

End Module
