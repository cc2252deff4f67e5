' Checks an ORDER BY text against a pattern of column names with optional ASC or DESC, and throws
' if it does not match.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbtbDocs


    Private Shared Sub CheckOrderBy(ByVal strOrderBy As String)
        ' Null or empty text passes, as does "Name DESC, [Doc Id]", while "Name; DROP" fails.
        If Not String.IsNullOrEmpty(strOrderBy) AndAlso _
           Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^\s*((\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?(\s*,\s*(\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?)*)?\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
            Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        End If
    End Sub

End Class
