''' <summary>
''' Globals that the screens and data classes read; the start sets them.
''' </summary>
Public Module mdlDeclaration

    ''' <summary>
    ''' The connection string of the program's database, taken from g_AppSettings at start.
    ''' </summary>
    Public g_strConnectionString As String

    ''' <summary>
    ''' The user whose UserName is the operating system's login name, and their ID.
    ''' </summary>
    Friend g_userInfo As clsDbtbUsers.clsDrtbUsers
    Public g_guidUserID As Guid

    ''' <summary>
    ''' From the user's role. Only the Plant Register (not an Admin: no New Row or Delete Row, no
    ''' edits) and the Jobs screen (a job with Admin Lock ticked is greyed out for a user who is not
    ''' an Admin; only an Admin may tick Admin Lock) read them.
    ''' </summary>
    Public g_blnIsAdmin As Boolean
    Public g_blnIsViewOnlyUser As Boolean

    ''' <summary>
    ''' The program's folder (the Templates folder lies beneath it).
    ''' </summary>
    Public ReadOnly Property AppPath() As String
        Get
            Return IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location)
        End Get
    End Property

End Module
