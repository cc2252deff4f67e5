Option Strict On
Option Explicit On

Partial Friend NotInheritable Class clsDbtbDocs

   ' Typed table declaration (corresponds with the physical table)

#Region "Typed table declaration"

   Partial Friend Class clsDttbDocs
      Inherits TypedTableBase(Of clsDrtbDocs)

   End Class

#End Region

End Class
