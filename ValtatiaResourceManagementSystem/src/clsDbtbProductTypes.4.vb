' This class contains data access logic for the table tbProductTypes
Partial Friend NotInheritable Class clsDbtbProductTypes

#Region " Methods "

    ' Checks that a sort clause holds only column names, commas and sort
    ' directions
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' Nothing is returned unchanged and an empty string matches the pattern, so neither is
        ' rejected here. Only letters, digits, underscores, square brackets, whitespace, commas
        ' and dots pass. For example, "[ProductTypeName] DESC, [IsActive]" is accepted, while any
        ' text with a semicolon, quote, dash or parenthesis throws.
        If strOrderBy IsNot Nothing AndAlso _
         Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^\s*((\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?(\s*,\s*(\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?)*)?\s*$", Text.RegularExpressions.RegexOptions.IgnoreCase) Then
            ' Every caller builds its SQL inside its Try block, so callers receive this exception
            ' wrapped in a second ApplicationException, with this one as the inner exception.
            Throw New ApplicationException("Invalid sort clause: " + strOrderBy)
        End If
        ' The check looks only at characters and does not check that the names are columns of
        ' tbProductTypes. An unknown column passes here and fails only when the server runs the
        ' query.
        Return strOrderBy
    End Function


#End Region

End Class
