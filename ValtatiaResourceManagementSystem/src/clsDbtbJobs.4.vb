Partial Friend NotInheritable Class clsDbtbJobs
#Region "Methods"
    ''' <summary>
    '''     Checks that the sort criteria only hold column names with an optional sort direction.
    ''' </summary>
    ''' <param name="strOrderBy">The data sort criteria.</param>
    ''' <returns>The unchanged sort criteria.</returns>
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' One sort term is an optional table or alias prefix ending in a dot, then a column name,
        ' with each part optionally in square brackets, then an optional ASC or DESC after
        ' whitespace. \w allows only letters, digits and underscore, so spaces inside names,
        ' quotes, semicolons, parentheses and "--" all fail the match. Example: "j.[JobCode] DESC,
        ' JobName" passes, while "JobCode; DELETE" does not.
        Const strTerm As String = "(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?\s*"

        ' Nothing skips the check and is returned as is, so the calling statement then ends in a
        ' bare ORDER BY, which the server rejects. An empty or blank string fails the pattern
        ' because every term needs at least one word character. IgnoreCase is what lets "asc" or
        ' "Desc" through.
        If strOrderBy IsNot Nothing AndAlso _
           Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, _
                "^\s*" & strTerm & "(,\s*" & strTerm & ")*$", _
                System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
            ' Each caller runs this inside its own Try, so callers receive this wrapped in a
            ' second ApplicationException, with this one as InnerException.
            Throw (New ApplicationException("Invalid sort criteria: " + strOrderBy))
        End If

        ' The text is spliced into the SQL verbatim with no quoting, so the pattern above alone
        ' decides what may follow ORDER BY.
        Return strOrderBy
    End Function
#End Region
End Class
