' Checks a caller-supplied sort clause item by item against the shared astrOrderByColumns list,
' returning the text unchanged if every item passes and throwing otherwise.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbtbJobStages

#Region "Sort Order Check"

  ' Only known columns with an optional ASC or DESC may be used to sort
  Private Shared Function CheckOrderBy(strOrderBy As String) As String
    Dim strItem As String
    Dim astrWords() As String
    Dim strColumn As String
    Dim blnFound As Boolean

    ' Each comma-separated item must be a listed column alone or followed by ASC or DESC in any
    ' case; for example "[Name] desc, Id" passes only if both Name and Id are listed.
    For Each strItem In Split(strOrderBy, ",")
      astrWords = strItem.Split(New Char() {" "c, ControlChars.Tab}, _
          StringSplitOptions.RemoveEmptyEntries)
      blnFound = False
      If astrWords.Length = 1 OrElse astrWords.Length = 2 Then
        strColumn = astrWords(0)
        ' Brackets are stripped only from names of three or more characters, so "[]" stays as it
        ' is and fails the lookup.
        If strColumn.Length > 2 AndAlso strColumn.StartsWith("[") AndAlso _
            strColumn.EndsWith("]") Then
          strColumn = strColumn.Substring(1, strColumn.Length - 2)
        End If
        For Each strName As String In astrOrderByColumns
          If String.Equals(strName, strColumn, StringComparison.OrdinalIgnoreCase) Then
            blnFound = True
          End If
        Next
        If astrWords.Length = 2 AndAlso _
            Not (String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse _
            String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase)) Then
          blnFound = False
        End If
      End If
      ' An empty item, such as one left by a trailing comma or an empty input, splits into no
      ' words and so throws here.
      If Not blnFound Then
        Throw New ApplicationException("Invalid sort order: " & strOrderBy)
      End If
    Next

    Return strOrderBy
  End Function
#End Region


End Class
