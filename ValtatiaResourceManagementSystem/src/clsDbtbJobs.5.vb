' Screens ORDER BY text for statement separators, quotes and SQL comment markers, throwing on any
' match; Nothing passes unchecked.
Partial Friend NotInheritable Class clsDbtbJobs

#Region "SELECT"


#Region "GetDataTable"

  Private Shared Sub CheckOrderBy(ByVal strOrderBy As String)

    If strOrderBy Is Nothing Then Return

    ' Substring checks, so "Name DESC" passes but "Name;" or "Name --x" throws.
    If strOrderBy.Contains(";") OrElse strOrderBy.Contains("'") OrElse _
     strOrderBy.Contains("--") OrElse strOrderBy.Contains("/*") Then
      Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
    End If

  End Sub


#End Region


#End Region

End Class
