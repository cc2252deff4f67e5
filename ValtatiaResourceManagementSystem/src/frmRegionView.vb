' Shows active regions in a grid, adds rows, soft-deletes the selected row and writes grid edits
' back to tbRegions. On load, LoadData calls GetRegions, which stores a new adapter in m_daAdapter
' and fills a fresh table; that table becomes m_dtSource and the grid's data source.
' gridView_AfterRowUpdate reuses that adapter and table, so LoadData must succeed before an edit
' can be saved.
Imports System.Data.SqlClient
Public Class frmRegionView
    ''' <summary>
    ''' Replaced on each GetRegions call; the save handler builds its SQL commands from this
    ''' adapter's select text.
    ''' </summary>
    Private m_daAdapter As SqlDataAdapter
    Private m_dtSource As DataTable = New DataTable("tbRigs")
    Private m_toolTipInfo As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo()


#Region "LoadData"
    ''' <summary>
    ''' On a query error the message is shown and the empty table is still returned, so the grid
    ''' shows no rows.
    ''' </summary>
    Private Function GetRegions() As DataTable
        Dim dtSource As DataTable = New DataTable("Region")
        Dim strSelect As String
        Try
            strSelect = "Select RegionID, RegionName, IsActive"
            strSelect &= " FROM tbRegions "
            strSelect &= " WHERE IsActive=1"
            strSelect &= " ORDER BY RegionName"
            m_daAdapter = New SqlDataAdapter(strSelect, g_strConnectionString)
            m_daAdapter.Fill(dtSource)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error")
        End Try
        Return dtSource
    End Function
#End Region

#Region "UltraExplorerBar1_ItemClick"
    Private Sub UltraExplorerBar1_ItemClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.ItemEventArgs) Handles UltraExplorerBar1.ItemClick
        Dim oCurrentRow As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim guidRegionID As Guid
        Dim Parameters As List(Of SqlParameter)

        Try
            Select Case e.Item.Key
                Case "New Row"
                    ' Key and IsActive are set in code because LoadData hides both columns from
                    ' the user.
                    oCurrentRow = gridView.DisplayLayout.Bands(0).AddNew
                    guidRegionID = Guid.NewGuid
                    oCurrentRow.Cells.Item("RegionID").Value = guidRegionID
                    oCurrentRow.Cells.Item("IsActive").Value = True

                Case "Delete Row"
                    If Not gridView.ActiveRow Is Nothing Then
                        If MessageBox.Show("Are you sure you want to delete this record?", "Confirm...", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                            ' Deletion is soft: only IsActive is set to False, and the reload
                            ' drops the row because GetRegions selects IsActive=1.
                            Dim ID As Guid = CType(gridView.ActiveRow.Cells("RegionID").Value, Guid)
                            Parameters = New List(Of SqlParameter)
                            Parameters.Add(New SqlParameter("@IsActive", False))
                            clsDbtbRegions.Update(ID, Parameters.ToArray)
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
#End Region

#Region "LoadData"
    Private Sub LoadData()
        Try
            m_dtSource = GetRegions()
            gridView.DataSource = m_dtSource
            gridView.DisplayLayout.Bands(0).Columns.Item("RegionID").Hidden = True
            gridView.DisplayLayout.Bands(0).Columns.Item("IsActive").Hidden = True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub
#End Region

#Region "gridView_AfterRowUpdate"
    Private Sub gridView_AfterRowUpdate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles gridView.AfterRowUpdate
        Try
            ' The builder generates commands from the adapter's select, and GetUpdateCommand
            ' forces that generation here.
            Dim oCommandBuilder As SqlCommandBuilder = New SqlCommandBuilder(m_daAdapter)
            Dim oUpdate As SqlCommand = oCommandBuilder.GetUpdateCommand()
            ' Commits pending cell edits into m_dtSource so the adapter sees the changed row.
            gridView.UpdateData()
            m_daAdapter.AcceptChangesDuringFill = True
            m_daAdapter.AcceptChangesDuringUpdate = True
            ' Only added or modified rows are sent; AcceptChangesDuringUpdate then marks them
            ' unchanged, so they are not sent again.
            m_daAdapter.Update(m_dtSource)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error")
        End Try

    End Sub
#End Region

    Private Sub frmRegionView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadData()
    End Sub

#Region "gridView_InitializeLayout"
    Private Sub gridView_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles gridView.InitializeLayout
        With e
            ' Changes only the header text; the column stays bound to RegionName.
            .Layout.Bands(0).Columns.Item("RegionName").Header.Caption = "Region"
        End With
    End Sub
#End Region
End Class
