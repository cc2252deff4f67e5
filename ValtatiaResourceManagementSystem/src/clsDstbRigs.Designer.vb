Friend Class clsDstbRigs
    Inherits Global.System.Data.DataSet

    ''' <summary>
    ''' Adds the typed table under the name the data classes fill, so the filled rows are typed.
    ''' </summary>
    Public Sub New()
        MyBase.New
        Me.DataSetName = "tbRigs"
        Me.Namespace = "http://tempuri.org/tbRigs.xsd"
        MyBase.Tables.Add(New clsDbtbRigs.clsDttbRigs())
    End Sub

End Class
