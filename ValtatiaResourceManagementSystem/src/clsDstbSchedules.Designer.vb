Option Strict Off
Option Explicit On

Friend Class clsDstbSchedules
    Inherits Global.System.Data.DataSet

    ''' <summary>
    ''' Adds the typed table under the name the data classes fill, so the filled rows are typed.
    ''' </summary>
    Public Sub New()
        MyBase.New
        Me.DataSetName = "tbSchedules"
        Me.Namespace = "http://tempuri.org/tbSchedules.xsd"
        MyBase.Tables.Add(New clsDbtbSchedules.clsDttbSchedules())
    End Sub

End Class
