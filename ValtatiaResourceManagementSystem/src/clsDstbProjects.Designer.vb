Option Strict Off
Option Explicit On

Friend Class clsDstbProjects
    Inherits Global.System.Data.DataSet

    ''' <summary>
    ''' Adds the typed table under the name the data classes fill, so the filled rows are typed.
    ''' </summary>
    Public Sub New()
        MyBase.New
        Me.DataSetName = "tbProjects"
        Me.Namespace = "http://tempuri.org/tbProjects.xsd"
        MyBase.Tables.Add(New clsDbtbProjects.clsDttbProjects())
    End Sub

End Class
