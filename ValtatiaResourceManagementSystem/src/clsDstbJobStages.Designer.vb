'''<summary>
'''Typed DataSet holding the one table tbJobStages (clsDbtbJobStages.clsDttbJobStages).
'''</summary>
Friend Class clsDstbJobStages
    Inherits Global.System.Data.DataSet

    ''' <summary>
    ''' Adds the typed table under the name the data classes fill, so the filled rows are typed.
    ''' </summary>
    Public Sub New()
        MyBase.New
        Me.DataSetName = "tbJobStages"
        Me.Namespace = "http://tempuri.org/tbJobStages.xsd"
        MyBase.Tables.Add(New clsDbtbJobStages.clsDttbJobStages())
    End Sub

End Class
