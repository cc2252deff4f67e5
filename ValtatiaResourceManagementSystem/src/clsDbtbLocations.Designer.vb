Partial Friend NotInheritable Class clsDbtbLocations

#Region " Typed Data Table: constructors "

    Partial Friend Class clsDttbLocations

        ''' <summary>
        ''' New empty table named "tbLocations", the name the data methods fill rows into.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "tbLocations"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' The source table must belong to a DataSet, because its settings are compared with the
        ''' DataSet's. Case sensitivity, locale and namespace are copied only where they differ from
        ''' the DataSet.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New()
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString() <> table.DataSet.Locale.ToString()) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

    End Class

#End Region

End Class
