''' <summary>
''' Shows the active job statuses in a grid and saves edits back to the database. LoadData reads the
''' active rows through a SqlDataAdapter kept in a field and binds the resulting table to the grid.
''' When a grid row is committed, the same adapter and table write the changes back. A new row gets
''' a fresh Guid key and is marked active. Deleting a row only passes IsActive=False for it to
''' clsDbtbJobStatus.Update and then reloads. LoadData has to run before any row update, because it
''' creates the adapter.
''' </summary>
Public Class frmJobStatusView
    Private m_daAdapter As System.Data.SqlClient.SqlDataAdapter
    Private m_dtSource As New DataTable("tbJobStatus")
    Private m_toolTipInfo As New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo

    ''' <summary>
    ''' If the query fails, the error is shown and an empty table is returned.
    ''' </summary>
    Private Function GetJobStatuses() As DataTable
        Dim dt As New DataTable("State")
        Try
            Dim sSQL As String = "Select JobStatusID, JobStatusName, IsActive"
            sSQL &= " FROM tbJobStatus "
            sSQL &= " WHERE IsActive=1"
            sSQL &= " ORDER BY JobStatusName"
            ' The adapter is replaced on each call and kept in the field, because
            ' gridView_AfterRowUpdate builds its write commands from this select.
            m_daAdapter = New System.Data.SqlClient.SqlDataAdapter(sSQL, g_strConnectionString)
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
                    ' Get a row from Band
                    Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow = gridView.DisplayLayout.Bands(0).AddNew()
                    ' The key is made here, so the new row already has a JobStatusID when the
                    ' adapter inserts it.
                    Dim guidJobStatusID As Guid = Guid.NewGuid()
                    row.Cells("JobStatusID").Value = guidJobStatusID
                    row.Cells("IsActive").Value = True


                Case "Delete Row"
                    If Not gridView.ActiveRow() Is Nothing Then
                        If MessageBox.Show("Are you sure you want to delete this record?", "Confirm...", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                            ' This is a soft delete: the record stays in the table with its
                            ' IsActive flag set to false.
                            Dim guidJobStatusID As Guid = gridView.ActiveRow.Cells("JobStatusID").Value
                            Dim lst As List(Of System.Data.SqlClient.SqlParameter) = New List(Of System.Data.SqlClient.SqlParameter)
                            lst.Add(New System.Data.SqlClient.SqlParameter("@IsActive", False))
                            clsDbtbJobStatus.Update(guidJobStatusID, lst.ToArray)
                            ' Reloading runs the IsActive=1 query again, so the deactivated row
                            ' leaves the grid.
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
            ' The grid is bound to this same table object, which is the one the adapter later
            ' updates.
            m_dtSource = Me.GetJobStatuses
            Me.gridView.DataSource = m_dtSource
            With Me.gridView
                .DisplayLayout.Bands(0).Columns("JobStatusID").Hidden = True
                .DisplayLayout.Bands(0).Columns("IsActive").Hidden = True
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub gridView_AfterRowUpdate(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles gridView.AfterRowUpdate
        Try
            ' The command builder derives the insert, update and delete commands from the
            ' adapter's select text. GetUpdateCommand throws here if the selected columns have no
            ' usable key.
            Dim cb As New SqlClient.SqlCommandBuilder(m_daAdapter)
            Dim cmd As SqlClient.SqlCommand = cb.GetUpdateCommand()
            ' Pending grid edits must reach m_dtSource before Update reads the row states.
            gridView.UpdateData()
            m_daAdapter.AcceptChangesDuringFill = True
            m_daAdapter.AcceptChangesDuringUpdate = True
            m_daAdapter.Update(m_dtSource)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error")
        End Try
    End Sub

    Private Sub frmJobStatusView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.LoadData()

    End Sub

    Private Sub gridView_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles gridView.InitializeLayout
        e.Layout.Bands(0).Columns("JobStatusName").Header.Caption = "Job Status"
    End Sub
End Class
