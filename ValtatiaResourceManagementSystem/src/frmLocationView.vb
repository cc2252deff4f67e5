' Shows active locations in an editable grid and writes edits straight back to the tbLocations
' table. LoadData fills the shared m_dtSource through GetLocations, which also keeps the
' SqlDataAdapter that gridView_AfterRowUpdate later reuses to save changed rows. The explorer bar
' adds rows with a fresh Guid key, or marks a location inactive and reloads. The states combo must
' be bound before the first load, because the grid layout uses it as the State column's value
' list.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Public Class frmLocationView
    Private m_daAdapter As SqlClient.SqlDataAdapter
    Private m_dtSource As New DataTable("tbLocations")
    Private m_toolTipInfo As New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo
    ''' <summary>
    ''' Only active rows are selected, so inactive ones leave the grid on reload. If the query
    ''' fails, the error is shown and an empty table is returned.
    ''' </summary>
    Private Function GetLocations() As DataTable
        Dim _DT As New DataTable("Locations")
        Try
            Dim _strSQL As String = _
              "Select LocationID, LocationName, [StreetAddress2], Suburb, State, PostCode, [Latitude], [Longitude], [IsActive]"
            _strSQL &= " FROM tbLocations "
            _strSQL &= " WHERE IsActive=1"
            _strSQL &= " ORDER BY State ASC, [LocationName] ASC"
            ' The adapter is kept in a field so a command builder can later derive save commands
            ' from this SELECT, which includes the LocationID key.
            m_daAdapter = New SqlClient.SqlDataAdapter(_strSQL, g_strConnectionString)
            m_daAdapter.Fill(_DT)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error")
        End Try
        Return _DT
    End Function
    Private Sub UltraExplorerBar1_ItemClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.ItemEventArgs) Handles UltraExplorerBar1.ItemClick
        Try
            Select Case e.Item.Key
                Case "New Row"
                    Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow = Me.gridView.DisplayLayout.Bands(0).AddNew
                    ' New rows get their key here, and IsActive is set to True so they still
                    ' appear after a reload.
                    Dim _locationID As Guid = Guid.NewGuid
                    row.Cells("LocationID").Value = _locationID
                    row.Cells("IsActive").Value = True

                Case "Delete Row"
                    If Not (Me.gridView.ActiveRow Is Nothing) Then

                        If MessageBox.Show("Are you sure you want to delete this record?", "Confirm...", _
                                           MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                            Dim _locationID As Guid = Me.gridView.ActiveRow.Cells("LocationID").Value
                            Dim _lstPara As New List(Of SqlClient.SqlParameter)
                            ' Deleting only sets IsActive to False. The row stays in the table but
                            ' drops out of GetLocations' results.
                            _lstPara.Add(New SqlClient.SqlParameter("@IsActive", False))
                            'Delete
                            clsDbtbLocations.Update(_locationID, _lstPara.ToArray)
                            'Reload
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

    ''' <summary>
    ''' Replacing m_dtSource also changes which table AfterRowUpdate saves.
    ''' </summary>
    Private Sub LoadData()
        Try
            'Set data source
            m_dtSource = GetLocations()
            Me.gridView.DataSource = m_dtSource

            Me.gridView.DisplayLayout.Bands(0).Columns("LocationID").Hidden = True
            Me.gridView.DisplayLayout.Bands(0).Columns("IsActive").Hidden = True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub gridView_AfterRowUpdate(ByVal sender As Object, ByVal e As RowEventArgs) Handles gridView.AfterRowUpdate
        Try
            ' Attaching the builder lets Update generate commands for added and changed rows.
            Dim cb As New SqlClient.SqlCommandBuilder(m_daAdapter)
            Dim cmdupdate As SqlClient.SqlCommand = cb.GetUpdateCommand()
            ' This commits any pending cell edit to m_dtSource before saving.
            Me.gridView.UpdateData()
            m_daAdapter.AcceptChangesDuringFill = True
            ' Saved rows are marked unchanged, so they are not sent again on the next update.
            m_daAdapter.AcceptChangesDuringUpdate = True
            m_daAdapter.Update(m_dtSource)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error")
        End Try
    End Sub

    Private Sub frmLocationView_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Set drop down data source
        Dim dtStates As DataTable = clsDbtbStates.GetDataTableSort("StateName ASC")
        Me.cboState.DataSource = dtStates
        ' The State column therefore stores the state name text, not StateID.
        Me.cboState.ValueMember = "StateName"
        Me.cboState.DisplayMember = "StateName"
        Me.cboState.DisplayLayout.Bands(0).Columns("StateID").Hidden = True
        Me.cboState.DisplayLayout.Bands(0).Columns("IsActive").Hidden = True


        ' LoadData comes last so cboState is ready when InitializeLayout fires.
        LoadData()


    End Sub

    Private Sub gridView_InitializeLayout(ByVal sender As Object, ByVal e As InitializeLayoutEventArgs) Handles gridView.InitializeLayout
        'Set drop down
        e.Layout.Bands(0).Columns("State").ValueList = Me.cboState
        e.Layout.Bands(0).Columns("State").Style = ColumnStyle.DropDownList
        ' The format pads short codes, so 800 shows as 0800, and the mask limits input to four
        ' digits.
        e.Layout.Bands(0).Columns("PostCode").Format = "0000"
        e.Layout.Bands(0).Columns("PostCode").MaskInput = "nnnn"
    End Sub
End Class
