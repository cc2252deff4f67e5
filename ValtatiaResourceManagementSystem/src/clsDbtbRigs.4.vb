#Region " Imports "

Option Explicit On
Option Strict On

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports System.Collections.Generic
Imports System.Data.OleDb

#End Region

Partial Friend NotInheritable Class clsDbtbRigs

#Region " Instance Methods "


#Region " Helpers "

    ''' <summary>
    ''' Ensures that an ORDER BY clause holds only field names, brackets, commas and sort directions.
    ''' </summary>
    ''' <param name="strOrderBy">Field names and sort direction.</param>
    ''' <exception cref="ApplicationException">Thrown when the clause holds any other character.</exception>
    Private Shared Sub CheckOrderBy(ByVal strOrderBy As String)

        ' A Nothing clause returns without inspection. An empty string passes too, since the loop
        ' has no characters to test.
        If strOrderBy Is Nothing Then Return

        For Each chrValue As Char In strOrderBy

            ' Only letters, digits, underscore, space, comma, dot and square brackets pass. For
            ' example, "[RigName] DESC, Yard" passes, while "RigName;" or "RigName--" throws.
            ' Char.IsLetterOrDigit also accepts non-ASCII letters and digits.
            If Not Char.IsLetterOrDigit(chrValue) AndAlso "_ ,.[]".IndexOf(chrValue) < 0 Then

                Throw New ApplicationException("Invalid character in ORDER BY clause: " & strOrderBy)

            End If

        Next

    End Sub

#End Region

#End Region

End Class
