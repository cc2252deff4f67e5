Option Strict Off
Option Explicit On

Friend Class clsDstbTasks
    Inherits Global.System.Data.DataSet

    ''' <summary>
    ''' Adds the typed table under the name the data classes fill, so the filled rows are typed.
    ''' </summary>
    Public Sub New()
        MyBase.New
        Me.DataSetName = "tbTasks"
        Me.Namespace = "http://tempuri.org/tbTasks.xsd"
        MyBase.Tables.Add(New clsDbtbTasks.clsDttbTasks())
    End Sub

End Class
