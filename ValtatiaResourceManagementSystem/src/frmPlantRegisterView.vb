' Shows the active rows of tbRigs in an Infragistics grid as a plant register and writes each edit
' straight back to the database. The Load handler binds the yard combo before LoadData, because
' rebinding the grid raises InitializeLayout, which attaches that combo as the Yard column's value
' list and sets captions, formats and input masks. Cell edits, new rows and deletions go through
' clsDbtbRigs, keyed by each row's RigID GUID. Deletion only clears IsActive, and the reload then
' drops the row through GetRigs' filter. Export writes the visible grid to an Excel file, and
' InitializeColumn carries some column formats into it.
Imports System.IO
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinToolTip
Imports VB = Microsoft.VisualBasic

Public Class frmPlantRegisterView

	''' <summary>
	''' Replaced by every GetRigs call and used only to fill the returned table.
	''' </summary>
	Private m_daAdapter As SqlDataAdapter
	''' <summary>
	''' Bound to the grid and replaced as a whole by each LoadData call.
	''' </summary>
	Private m_dtSource As New DataTable("tbRigs")
	Private m_toolTipInfo As New UltraToolTipInfo

	''' <summary>
	''' Turns off band 0 editing and hides the add and delete items when the view-only flag is set;
	''' when the flag is false it changes nothing back.
	''' </summary>
	Private Sub ShowHideControls()
		If (g_blnIsViewOnlyUser) Then
			gridView.DisplayLayout.Bands(0).Override.AllowUpdate = DefaultableBoolean.False

			UltraExplorerBar1.Groups(0).Items("New Row").Visible = False
			UltraExplorerBar1.Groups(0).Items("Delete Row").Visible = False
		End If
	End Sub

	''' <summary>
	''' Returns active rigs whose name starts with the given text, sorted by name. For example, "R1"
	''' becomes "R1%" and matches "R12", while an empty string becomes "%" and matches every active
	''' rig. On failure it shows the error and returns the empty table, which has no columns.
	''' </summary>
	Private Function GetRigs(ByVal strRigName As String) As DataTable
		Dim dtAC As New DataTable("Rig")

		Try
			Dim strSQL As String = "Select r.RigID, r.RigName, r.Manufacturer, r.RigModel, r.OperatingWeight, r.Torque, r.StandardDepth, r.MaxDepth, r.YearManufacture, r.DateInService, r.DateOutService"
			strSQL &= " , r.ResourceRate, r.FuelRate, r.ResourceType, r.[ResourceSubType], r.ResourceID, r.LocationID, r.IsActive,  r.CreatedDate, r.ModifiedDate "
			strSQL &= " FROM tbRigs as r "
			strSQL &= " WHERE r.IsActive=1 AND r.RigName LIKE @RigName"
			strSQL &= " ORDER BY r.RigName ASC"

			m_daAdapter = New SqlDataAdapter(strSQL, g_strConnectionString)
			' The name is bound as a parameter, but any % or _ inside strRigName still works as a
			' LIKE wildcard.
			m_daAdapter.SelectCommand.Parameters.AddWithValue("@RigName", strRigName + "%")
			m_daAdapter.Fill(dtAC)
		Catch ex As Exception
			MessageBox.Show(ex.Message, "Error")
		End Try
		Return dtAC
	End Function

	''' <summary>
	''' Writes the grid as it is currently laid out, so hidden columns and display captions carry
	''' into the file.
	''' </summary>
	Private Sub ExportToExcel(ByVal strFileName As String)
		Try

			Me.UltraGridExcelExporter1.Export(gridView, strFileName)
			MessageBox.Show("Exported Successfully!", "Information")
		Catch ex1 As System.IO.IOException
			' This branch depends on the framework's English message text for a locked file.
			If ex1.Message.Contains("it is being used by another process.") Then
				MessageBox.Show("Unable to replace file. Please close Excel file then try again.", "Information")
				' The field is WithEvents, which the Handles clause requires, so a new instance is
				' also wired to InitializeColumn.
				UltraGridExcelExporter1 = New UltraGridExcelExporter()
			Else
				MsgBox(ex1.ToString)
				UltraGridExcelExporter1 = New UltraGridExcelExporter()
			End If

		Catch ex As Exception
			MsgBox(ex.ToString)
			UltraGridExcelExporter1 = New UltraGridExcelExporter()
		End Try
	End Sub

	Private Sub UltraExplorerBar1_ItemClick(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.ItemEventArgs) Handles UltraExplorerBar1.ItemClick
		Try

			Select Case e.Item.Key
				Case "New Row"

					' The grid row and the database row share one GUID and creation date, so later
					' AfterCellUpdate calls can find the saved row by RigID.
					Dim oNewRow As UltraGridRow = gridView.DisplayLayout.Bands(0).AddNew()
					Dim newGuid As Guid = Guid.NewGuid()
					Dim dtCreatedDate As Date = Date.Now
					clsDbtbRigs.InsertRig(newGuid, True, dtCreatedDate)
					oNewRow.Cells("RigID").Value = newGuid
					oNewRow.Cells("CreatedDate").Value = dtCreatedDate
					oNewRow.Cells.Item("IsActive").Value = True
				Case "Delete Row"
					If (Not gridView.ActiveRow Is Nothing) Then
						If (MessageBox.Show("Are you sure you want to delete this record?", "Confirm...", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes) Then
							' This is a soft delete: the row stays in tbRigs with IsActive set to
							' false, and the reload leaves it out.
							Dim gRigID As Guid = gridView.ActiveRow.Cells("RigID").Value
							Dim listParams As New List(Of SqlParameter)
							listParams.Add(New SqlParameter("@ModifiedDate", Date.Now))
							listParams.Add(New SqlParameter("@IsActive", False))
							clsDbtbRigs.Update(gRigID, listParams.ToArray())
							LoadData()
						End If
					Else
						MessageBox.Show("Please choose a record!")
					End If
				Case "Export Excel"
					If (gridView.Rows.Count > 0) Then
						SaveFileDialog1.Filter = "xls files (*.xls)|*.xls|All files (*.*)|*.*"
						SaveFileDialog1.FilterIndex = 1
						SaveFileDialog1.RestoreDirectory = True
						SaveFileDialog1.FileName = "Plant Register"

						If (SaveFileDialog1.ShowDialog() = DialogResult.OK) Then
							Dim strFileExcel As String = SaveFileDialog1.FileName
							ExportToExcel(strFileExcel)
						End If

					Else
						MessageBox.Show("There is no record on the grid view. Please do Search function first.", "Information")
					End If
			End Select
		Catch ex As Exception
			MessageBox.Show(ex.Message, "Error")
		End Try
	End Sub

	''' <summary>
	''' Loads every active rig. Assigning a new DataSource raises InitializeLayout, so the
	''' hidden-column settings that follow are applied to the new layout.
	''' </summary>
	Private Sub LoadData()
		Try
			Dim strRigName As String = ""
			m_dtSource = GetRigs(strRigName)
			gridView.DataSource = m_dtSource
			gridView.DisplayLayout.Bands(0).Columns("RigID").Hidden = True
			gridView.DisplayLayout.Bands(0).Columns("IsActive").Hidden = True
			gridView.DisplayLayout.Bands(0).Columns("CreatedDate").Hidden = True
			gridView.DisplayLayout.Bands(0).Columns("ModifiedDate").Hidden = True
		Catch ex As Exception
			MessageBox.Show(ex.Message)
		End Try
	End Sub

	Private Sub gridView_AfterCellUpdate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles gridView.AfterCellUpdate
		Try
			Dim activeCell As UltraGridCell = e.Cell
			Dim cellRigID As Guid = e.Cell.Row.Cells("RigID").Value
			Dim listParam As New List(Of SqlParameter)
			Select Case e.Cell.Column.Header.Caption
				Case "RigID"
					'do nothing
				Case "Yard"
					listParam.Add(New SqlParameter("@LocationID", e.Cell.Value))
					clsDbtbRigs.Update(cellRigID, listParam.ToArray())
				Case Else
					listParam.Add(New SqlParameter("@" + e.Cell.Column.Key.ToString(), e.Cell.Value))
					clsDbtbRigs.Update(cellRigID, listParam.ToArray())
			End Select
		Catch ex As Exception
			MessageBox.Show(ex.Message, "Error")
		End Try
	End Sub

	Private Sub frmRigsView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		' Makes data-error info from the bound table visible as red cells and row selectors on
		' yellow rows.
		gridView.DisplayLayout.Override.SupportDataErrorInfo = Infragistics.Win.UltraWinGrid.SupportDataErrorInfo.RowsAndCells
		gridView.DisplayLayout.Override.DataErrorCellAppearance.BackColor = Color.Red
		gridView.DisplayLayout.Override.DataErrorRowSelectorAppearance.BackColor = Color.Red
		gridView.DisplayLayout.Override.DataErrorRowAppearance.BackColor = Color.LightYellow

		' Must run before LoadData, because InitializeLayout uses cboLocation as the LocationID
		' value list. The grid shows the address text and stores YardID.
		Dim dtYards As DataTable = clsDbtbYards.GetYards()
		cboLocation.DataSource = dtYards
		cboLocation.ValueMember = "YardID"
		cboLocation.DisplayMember = "Street Address 2"
		cboLocation.DropDownWidth = 700
		cboLocation.DisplayLayout.Bands(0).Columns("YardID").Hidden = True


		LoadData()

		' Only admins can add or delete rows, and a non-admin also loses editing for the whole
		' layout.
		UltraExplorerBar1.Groups(0).Items("New Row").Visible = g_blnIsAdmin
		UltraExplorerBar1.Groups(0).Items("Delete Row").Visible = g_blnIsAdmin
	  
		If (Not g_blnIsAdmin) Then
			gridView.DisplayLayout.Override.AllowUpdate = DefaultableBoolean.False
		End If

	End Sub

	''' <summary>
	''' Captions set here are what AfterCellUpdate and the exporter match on, so renaming one
	''' changes which branch runs there.
	''' </summary>
	Private Sub gridView_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles gridView.InitializeLayout
		e.Layout.Bands(0).Columns("RigName").Header.Caption = "Plant No"
		e.Layout.Bands(0).Columns("RigModel").Header.Caption = "Model"
		e.Layout.Bands(0).Columns("OperatingWeight").Header.Caption = "Operating Weight"
		' The format rounds to a whole number, and the mask allows at most four digits.
		e.Layout.Bands(0).Columns("OperatingWeight").Format = "####"
		e.Layout.Bands(0).Columns("OperatingWeight").MaskInput = "nnnn"
		e.Layout.Bands(0).Columns("Torque").Format = "###.0"
		e.Layout.Bands(0).Columns("Torque").MaskInput = "nnnnnnnnn.n"

		e.Layout.Bands(0).Columns("YearManufacture").Header.Caption = "Year Manufacture"
		e.Layout.Bands(0).Columns("YearManufacture").Format = "####"
		e.Layout.Bands(0).Columns("YearManufacture").MaskInput = "nnnn"
		e.Layout.Bands(0).Columns("DateInService").Header.Caption = "In Service"
		e.Layout.Bands(0).Columns("DateOutService").Header.Caption = "Out Service"
		e.Layout.Bands(0).Columns("ResourceRate").Header.Caption = "Plant Rate"

		' A rate of 1234.4 shows as "$1,234".
		e.Layout.Bands(0).Columns("ResourceRate").Format = "$#,###"
		e.Layout.Bands(0).Columns("ResourceRate").MaskInput = "$nnn,nnn,nnn"

		e.Layout.Bands(0).Columns("FuelRate").Header.Caption = "Fuel Rate"
		e.Layout.Bands(0).Columns("FuelRate").Format = "$#,###"
		e.Layout.Bands(0).Columns("FuelRate").MaskInput = "$nnn,nnn,nnn"

		e.Layout.Bands(0).Columns("StandardDepth").Header.Caption = "Standard Depth"
		e.Layout.Bands(0).Columns("StandardDepth").Format = "###.0"
		e.Layout.Bands(0).Columns("StandardDepth").MaskInput = "nnnnnnnnn.n"

		e.Layout.Bands(0).Columns("MaxDepth").Header.Caption = "Max Depth"
		e.Layout.Bands(0).Columns("MaxDepth").Format = "###.0"
		e.Layout.Bands(0).Columns("MaxDepth").MaskInput = "nnnnnnnnn.n"

		e.Layout.Bands(0).Columns("ResourceType").Header.Caption = "Type"
		e.Layout.Bands(0).Columns("ResourceSubType").Header.Caption = "Subtype"
		e.Layout.Bands(0).Columns("ResourceID").Header.Caption = "Legacy ID"
		e.Layout.Bands(0).Columns("LocationID").Header.Caption = "Yard"
		e.Layout.Bands(0).Columns("LocationID").ValueList = cboLocation

		' Shows dates as two-digit day, abbreviated month and four-digit year.
		e.Layout.Bands(0).Columns("DateInService").Format = "dd-MMM-yyyy"
		e.Layout.Bands(0).Columns("DateOutService").Format = "dd-MMM-yyyy"
	  
	End Sub

	''' <summary>
	''' For the listed captions, the grid's .NET format string is copied to the Excel cell format,
	''' so those values look the same in the exported file. All other columns take the exporter's
	''' default format.
	''' </summary>
	Private Sub UltraGridExcelExporter1_InitializeColumn(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.ExcelExport.InitializeColumnEventArgs) Handles UltraGridExcelExporter1.InitializeColumn
		Select Case e.Column.Header.Caption
			Case "In Service", "Out Service", "Plant Rate", "Fuel Rate", "Torque", "Standard Depth", "Max Depth"
				e.ExcelFormatStr = e.FrameworkFormatStr

		End Select

	End Sub

End Class
