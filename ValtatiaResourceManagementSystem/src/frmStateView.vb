' Shows the active states from tbStates in an editable grid, saves grid edits back through the
' same data adapter, and deletes by clearing IsActive instead of removing rows. LoadData builds
' the adapter in GetStates and binds its table. AfterRowUpdate reuses that adapter, so a load must
' succeed before any edit can be saved. New rows get a fresh GUID key and start as active.
Option Explicit On
Option Strict On
Imports System.Data.SqlClient
Imports System.Data.OleDb

Imports Infragistics.Win.UltraWinToolTip
Public Class frmStateView
    ''' <summary>
    ''' Replaced on every load; SqlCommandBuilder derives the save commands from its select text.
    ''' </summary>
    Private m_daAdapter As SqlDataAdapter
    Dim m_dtSource As New DataTable("tbState")
    Dim m_toolTipInfo As New UltraToolTipInfo
    Private Function GetStates() As DataTable
        Dim dtStates As New DataTable("State")
        Try
            Dim strSQL As String = "Select StateID, StateName, IsActive"
            strSQL = strSQL & " FROM tbStates "
            ' Only active rows are loaded, so a row whose IsActive is cleared disappears on the
            ' next reload.
            strSQL = strSQL & " WHERE IsActive=1"
            strSQL = strSQL & " ORDER BY StateName"
            m_daAdapter = New SqlDataAdapter(strSQL, mdlDeclaration.g_strConnectionString)
            ' If the query fails, the error is shown and an empty table is returned.
            m_daAdapter.Fill(dtStates)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error")
        End Try
        Return dtStates
    End Function
    Private Sub UltraExplorerBar1_ItemClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.ItemEventArgs) Handles UltraExplorerBar1.ItemClick
        Try
            Select Case e.Item.Key
                Case "New Row"
                    Dim newRow As Infragistics.Win.UltraWinGrid.UltraGridRow
                    ' StateID and IsActive are hidden columns, so the user cannot fill them and
                    ' they are set here.
                    newRow = gridView.DisplayLayout.Bands(0).AddNew
                    Dim guidNewID As System.Guid = System.Guid.NewGuid
                    newRow.Cells("StateID").Value = guidNewID
                    newRow.Cells("IsActive").Value = True
                    Exit Select
                Case "Delete Row"
                    Dim guidID As System.Guid
                    Dim lstParameters As List(Of SqlParameter)
                    If Not gridView.ActiveRow Is Nothing Then
                        If MessageBox.Show("Are you sure you want to delete this record?", "Confirm...", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                            ' The cast requires the StateID cell to hold a Guid value.
                            guidID = CType(gridView.ActiveRow.Cells("StateID").Value, System.Guid)
                            lstParameters = New List(Of SqlParameter)
                            lstParameters.Add(New SqlParameter("@IsActive", False))
                            ' Sets IsActive to False on the row with this ID, then reloads so the
                            ' row drops out of the grid.
                            clsDbtbStates.Update(guidID, lstParameters.ToArray)
                            LoadData()
                        End If
                    Else
                        MessageBox.Show("Please choose a record!")
                    End If
                    Exit Select
            End Select
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error")

        End Try

    End Sub
    Private Sub LoadData()
        Try
            m_dtSource = GetStates()
            gridView.DataSource = m_dtSource
            ' The key and flag columns stay in the bound table for saving but are hidden from the
            ' user.
            gridView.DisplayLayout.Bands(0).Columns.Item("StateID").Hidden = True
            gridView.DisplayLayout.Bands(0).Columns.Item("IsActive").Hidden = True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub gridView_AfterRowUpdate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles gridView.AfterRowUpdate
        Try
            ' The builder can only generate commands if the selected columns include a primary or
            ' unique key.
            Dim cb As New SqlCommandBuilder(m_daAdapter)
            cb.GetUpdateCommand()
            ' Commits any pending cell edit to the bound DataTable before Update reads the row
            ' states.
            gridView.UpdateData()
            m_daAdapter.AcceptChangesDuringFill = True
            m_daAdapter.AcceptChangesDuringUpdate = True
            ' Writes added and modified rows, which are then marked unchanged so they are not sent
            ' again.
            m_daAdapter.Update(m_dtSource)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error")
        End Try
    End Sub

    Private Sub frmStateView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadData()

    End Sub

    Private Sub gridView_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles gridView.InitializeLayout
        With e.Layout.Bands(0)
            ' Shows the StateName column under the header "State".
            .Columns.Item("StateName").Header.Caption = "State"
        End With
    End Sub
End Class
