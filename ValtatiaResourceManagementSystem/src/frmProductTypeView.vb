' Shows the active product types from tbProductTypes in an editable grid and writes grid edits
' back to the database. On form load, LoadData calls GetData, which builds the adapter, fills a
' new table and binds it to the grid. After each row edit, AfterRowUpdate saves changes through
' that same adapter, so GetData must run before any edit is saved. The explorer bar adds rows or
' marks the selected row inactive and then reloads.
Imports Infragistics.Win.UltraWinExplorerBar
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolTip
Imports System.Data.SqlClient
Public Class frmProductTypeView

    ''' <summary>
    ''' Replaced on every GetData call; AfterRowUpdate builds its commands from this adapter's
    ''' SELECT text.
    ''' </summary>
    Private m_daAdapter As SqlClient.SqlDataAdapter
    Private m_dtSource As New DataTable("tbProductType")
    Private m_toolTipInfo As New UltraToolTipInfo

    ''' <summary>
    ''' If the query fails, the error is shown and an empty table is returned, so the grid shows no
    ''' rows.
    ''' </summary>
    Private Function GetData() As DataTable
        Dim dt As New DataTable("ProductType")
        Try
            Dim strSQL As String


            strSQL = "Select ProductTypeID, ProductTypeName, IsActive"
            strSQL += " FROM tbProductTypes "
            strSQL += " WHERE IsActive=1"
            strSQL += " ORDER BY ProductTypeName"

            m_daAdapter = New SqlClient.SqlDataAdapter(strSQL, g_strConnectionString)
            m_daAdapter.Fill(dt)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error")
        End Try
        Return dt
    End Function

    Private Sub UltraExplorerBar1_ItemClick(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.ItemEventArgs) Handles UltraExplorerBar1.ItemClick
        Try
            Select Case e.Item.Key
                Case "New Row"
                    ' Both key and IsActive are hidden columns the user cannot fill, so they are
                    ' set here: a fresh Guid and True.
                    Dim row As UltraGridRow = gridView.DisplayLayout.Bands(0).AddNew
                    Dim newID As Guid = Guid.NewGuid
                    row.Cells("ProductTypeID").Value = newID
                    row.Cells("IsActive").Value = True

                Case "Delete Row"
                    If Not gridView.ActiveRow Is Nothing Then

                        If MessageBox.Show("Are you sure you want to delete this record?", "Confirm...", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                            ' The row is not removed; only IsActive is set to False. The reload
                            ' then drops it because GetData keeps only rows with IsActive=1.
                            Dim ProductTypeID As Guid = gridView.ActiveRow.Cells("ProductTypeID").Value
                            Dim lstProperty As New List(Of SqlParameter)
                            lstProperty.Add(New SqlParameter("@IsActive", False))
                            clsDbtbProductTypes.Update(ProductTypeID, lstProperty.ToArray)
                            'Reload du lieu
                            LoadData()
                        End If
                    Else
                        MessageBox.Show("Please choose a record!")
                    End If
            End Select
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error")
        End Try

    End Sub

    Private Sub LoadData()
        Try
            m_dtSource = GetData()
            gridView.DataSource = m_dtSource
            gridView.DisplayLayout.Bands(0).Columns("ProductTypeID").Hidden = True
            gridView.DisplayLayout.Bands(0).Columns("IsActive").Hidden = True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub gridView_AfterRowUpdate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles gridView.AfterRowUpdate
        Try
            ' The builder derives its commands from the SELECT, which includes the key
            ' ProductTypeID. UpdateData pushes pending grid edits into m_dtSource before Update
            ' writes the changed rows.
            Dim cb As New SqlClient.SqlCommandBuilder(m_daAdapter)
            cb.GetUpdateCommand()
            gridView.UpdateData()
            m_daAdapter.AcceptChangesDuringFill = True
            m_daAdapter.AcceptChangesDuringUpdate = True
            m_daAdapter.Update(m_dtSource)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error")
        End Try
    End Sub
    Private Sub frmProductTypeView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadData()
    End Sub

    Private Sub gridView_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles gridView.InitializeLayout
        e.Layout.Bands(0).Columns("ProductTypeName").Header.Caption = "Product Type"
    End Sub
End Class
