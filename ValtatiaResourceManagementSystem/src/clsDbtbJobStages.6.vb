' Validates caller-supplied ORDER BY text against a column-list pattern, returning it unchanged or
' throwing.
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbtbJobStages


#Region " GetDataTable "

    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        'allow only column names, each with an optional sort direction
        If Not Regex.IsMatch(strOrderBy, "^\s*\[?[\w\.]+\]?(\s+(ASC|DESC))?\s*(,\s*\[?[\w\.]+\]?(\s+(ASC|DESC))?\s*)*$", RegexOptions.IgnoreCase) Then
            ' Empty or blank text also throws, since the pattern needs at least one name; "Name
            ' DESC, [Stage.Id]" passes.
            Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        End If
        Return strOrderBy
    End Function
#End Region

End Class
