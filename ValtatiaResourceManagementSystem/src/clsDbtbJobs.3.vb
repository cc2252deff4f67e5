' Validates a caller-supplied sort expression term by term against a fixed list of tbJobs columns,
' and returns it unchanged when every term passes.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbtbJobs
#Region " Methods that return DataRows or schemas "

    ''' <summary> Ensure the sort expression only names columns of the tbJobs table, each optionally followed by ASC or DESC. </summary>
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        Dim astrColumns() As String = {"JobID", "JobCode", "JobName", "TenderNumber", "RegionName", "StateName", "Address1", "Address2", _
                                       "Northing", "Easting", "SalesManager", "ProjectManager", "ClientName", "ProductType", "JobStatus", _
                                       "IsLock", "IsActive", "CreatedBy", "CreatedDate", "ModifiedBy", "ModifiedDate"}
        If strOrderBy Is Nothing Then Throw New System.ApplicationException("Invalid sort expression.")
        For Each strTerm As String In strOrderBy.Split(","c)
            ' Splitting on any whitespace drops empty pieces, so "JobName   DESC" gives two parts,
            ' while an empty term, such as one after a trailing comma, gives zero and is rejected.
            Dim astrParts() As String = strTerm.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            If astrParts.Length < 1 OrElse astrParts.Length > 2 Then Throw New System.ApplicationException("Invalid sort expression: " & strOrderBy)
            Dim strColumn As String = astrParts(0)
            ' One pair of square brackets is stripped only for the lookup, so "[JobID]" matches
            ' JobID.
            If strColumn.Length >= 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then strColumn = strColumn.Substring(1, strColumn.Length - 2)
            ' Matching ignores case, so "jobname" passes as JobName.
            If Not Array.Exists(astrColumns, Function(s As String) String.Equals(s, strColumn, StringComparison.OrdinalIgnoreCase)) Then
                Throw New System.ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            ' The optional second part must be ASC or DESC, in any letter case.
            If astrParts.Length = 2 AndAlso Not String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) _
                    AndAlso Not String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
                Throw New System.ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
        Next
        ' The original string is returned with its brackets and spacing intact, not a rebuilt one.
        Return strOrderBy
    End Function

#End Region
End Class
