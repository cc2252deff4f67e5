Friend Class clsDstbYards
    Inherits Global.System.Data.DataSet

    ''' <summary>
    ''' Adds the typed table under the name the data classes fill, so the filled rows are typed.
    ''' </summary>
    Public Sub New()
        MyBase.New
        Me.DataSetName = "tbYards"
        Me.Namespace = "http://tempuri.org/tbYards.xsd"
        MyBase.Tables.Add(New clsDbtbYards.clsDttbYards())
    End Sub

End Class
