''' <summary>
''' Holds the server, database, user and password values that ExtractServerConnectionString takes
''' from a connection string.
''' </summary>
Public Class SQLServerProperties

    Public Property ServerName As String

    Public Property DatabaseName As String

    Public Property Username As String

    Public Property Password As String

End Class
