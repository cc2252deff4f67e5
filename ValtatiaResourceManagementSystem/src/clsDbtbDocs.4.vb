Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common

Partial Friend NotInheritable Class clsDbtbDocs

  'The DataTable returned from this class' "Get" methods will usually need additional
  'columns to be added before it can be used by controls within forms. This is best
  'accomplished by inheriting a new class from the corresponding DataTable, and adding
  'the required columns in the new class' constructor.

#Region " Retrieval "

  ''' <summary>
  ''' ORDER BY cannot take a query parameter, so the caller's text is pasted straight into the SQL.
  ''' This pattern limits it to the four tbDocs columns, each optionally in brackets and optionally
  ''' followed by ASC or DESC, separated by commas, in any letter case. For example, "docname desc,
  ''' [DocID]" passes, while Nothing, an empty or blank string, "DocName;" or any other column or
  ''' expression throws.
  ''' </summary>
  Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
    'only columns of tbDocs, optionally bracketed, each with an optional sort direction
    If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^\s*\[?(DocID|DocName|DocData|IsActive)\]?(\s+(ASC|DESC))?(\s*,\s*\[?(DocID|DocName|DocData|IsActive)\]?(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
      ' Every caller calls this inside its own Try block, so this ArgumentException reaches the
      ' caller wrapped in an ApplicationException, with the rejected sort text in the inner
      ' message.
      Throw New ArgumentException("Invalid sort order: " & strOrderBy)
    End If
    ' The text is returned exactly as given, so the caller's casing, brackets and spacing go into
    ' the SQL unchanged.
    Return strOrderBy
  End Function


#End Region

End Class
