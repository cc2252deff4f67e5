' A Windows form that adds a new stage to a job or edits an existing one. The constructor used
' decides the mode: passing a DataRow means edit. On load the rig dropdown is bound to the table
' from clsDbtbRigs.GetRigs, then LoadData copies the row into the controls and sets m_blnIsEdit.
' Save sends either named SqlParameters to clsDbtbJobStages.Update or typed values to
' clsDbtbJobStages.Insert. Delete uses the same Update to mark the stage inactive, and a
' successful Save or Delete returns DialogResult.OK to the caller.
Imports System.Data.SqlClient

Public Class frmJobStageAddEdit
    ''' <summary>
    ''' Row being edited, or Nothing in add mode; it also supplies the JobStageID that Save and
    ''' Delete pass to Update.
    ''' </summary>
    Private m_dr As DataRow

    Private Sub LoadData()
        Try
            ' The mode is chosen here from m_dr, and m_blnIsEdit carries it to the Save and Delete
            ' handlers.
            If m_dr Is Nothing Then
                m_blnIsEdit = False
                Me.Text = "Jobs - Add New"
                lblJobHeader.Text = ">>Add New Job"
            Else
                lblJobHeader.Text = ">>Edit Job"
                Me.Text = "Jobs - Edit"
                m_blnIsEdit = True
                With m_dr
                    cboRigName.Text = .Item("RigName")
                    ' Appending "" turns a DBNull into an empty string; fields assigned without
                    ' it, such as RigName, Manpower and the dates, throw on DBNull and end in the
                    ' Catch below.
                    txtStageNo.Text = .Item("StageNo") & ""
                    numManpower.Value = .Item("Manpower")
                    numProbability.Value = .Item("Probability")
                    dtpStartDate.Value = .Item("StartDate")
                    dtpFinishDate.Value = .Item("FinishDate")
                    txtBudgetSale.Text = .Item("BudgetSale") & ""
                    txtBudgetMargin.Text = .Item("BudgetMargin") & ""
                    txtBudgetPercent.Text = .Item("BudgetPercent") & ""
                    txtFCSale.Text = .Item("FCSale") & ""
                    txtFCMargin.Text = .Item("FCMargin") & ""
                    txtFCPercent.Text = .Item("FCPercent") & ""
                End With
            End If

            ' Delete needs the JobStageID from m_dr, so it is enabled only in edit mode.
            btnDelete.Enabled = m_blnIsEdit
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error")
            ' A stage that failed to load is not saved over with the unfilled fields.
            If m_dr IsNot Nothing Then btnSave.Enabled = False
        End Try


    End Sub

    Private m_guidJobID As Guid
    Private m_blnIsEdit As Boolean = False

    ''' <summary>
    ''' Constructor for adding new record.
    ''' </summary>
    ''' <param name="guidJobID">The Job ID</param>
    ''' <remarks></remarks>
    Public Sub New(guidJobID As Guid)
        MyBase.New()
        InitializeComponent()
        m_guidJobID = guidJobID
    End Sub

    ''' <summary>
    ''' Constructor for editing a record.
    ''' </summary>
    ''' <param name="guidJobID">The Job ID</param>
    ''' <param name="dr">The datarow to be edited.</param>
    ''' <remarks></remarks>
    Public Sub New(guidJobID As Guid, dr As DataRow)
        MyBase.New()
        InitializeComponent()
        m_dr = dr
        m_guidJobID = guidJobID
    End Sub

    Private Sub frmJobStageAddEdit_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The flag is cleared before LoadData sets it. If GetRigs throws, LoadData never runs and
        ' the flag stays False, so Save would insert a duplicate stage; the Catch below disables
        ' Save for an edit to prevent that.
        m_blnIsEdit = False

        Try
            Dim dt As DataTable = clsDbtbRigs.GetRigs

            cboRigName.DataSource = dt
            ' Value and display are both RigName, so the combo text is the rig name itself, which
            ' is the value Save stores.
            cboRigName.ValueMember = "RigName"
            cboRigName.DisplayMember = "RigName"
            cboRigName.DisplayLayout.Bands(0).Columns("RigID").Hidden = True

            LoadData()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error")
            If m_dr IsNot Nothing Then btnSave.Enabled = False
        End Try

    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        Try
            If MessageBox.Show("Are you sure you want to delete this record?", "Confirm...", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                ' Nothing is removed; the stage is soft-deleted by setting IsActive to False
                ' through the ordinary Update.
                Dim guidJobStageID As Guid = m_dr.Item("JobStageID")
                Dim p As New List(Of SqlParameter)
                p.Add(New SqlParameter("@IsActive", False))
                clsDbtbJobStages.Update(guidJobStageID, p.ToArray)

                MessageBox.Show("Deleted sucessfully!", "Information")
                ' Setting DialogResult closes a modal form and reports OK to the caller.
                Me.DialogResult = DialogResult.OK
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error")
        End Try
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Try
            ' Values are read as strings. The edit branch passes them as string parameters, but
            ' the insert branch converts them with CInt and CDec, so an empty budget box makes
            ' CDec("") throw. The Catch then reports it and nothing is inserted.
            Dim strStageNo As String = txtStageNo.Text.Trim
            Dim strRigName As String = cboRigName.Text.Trim
            Dim strManpower As String = numManpower.Value.ToString
            Dim strProbability As String = numProbability.Value.ToString
            Dim dtmStartDate As Date = dtpStartDate.Value
            Dim dtmFinishDate As Date = dtpFinishDate.Value
            Dim strBudgetSale As String = txtBudgetSale.Text
            Dim strBudgetMargin As String = txtBudgetMargin.Text
            Dim strBudgetPercent As String = txtBudgetPercent.Text
            ' JobStatus is saved as an empty string in both branches.
            Dim strJobStatus As String = ""
            Dim strFCSale As String = txtFCSale.Text
            Dim strFCMargin As String = txtFCMargin.Text
            Dim strFCPercent As String = txtFCPercent.Text

            If m_blnIsEdit Then
                Dim guidJobStageID As Guid = m_dr.Item("JobStageID")

                Dim p As New List(Of SqlParameter)
                p.Add(New SqlParameter("@StageNo", strStageNo))
                p.Add(New SqlParameter("@RigName", strRigName))
                p.Add(New SqlParameter("@Manpower", strManpower))
                p.Add(New SqlParameter("@Probability", strProbability))
                p.Add(New SqlParameter("@StartDate", dtmStartDate))
                p.Add(New SqlParameter("@FinishDate", dtmFinishDate))
                p.Add(New SqlParameter("@JobStatus", strJobStatus))
                p.Add(New SqlParameter("@BudgetSale", strBudgetSale))
                p.Add(New SqlParameter("@BudgetMargin", strBudgetMargin))
                p.Add(New SqlParameter("@BudgetPercent", strBudgetPercent))
                p.Add(New SqlParameter("@FCSale", strFCSale))
                p.Add(New SqlParameter("@FCMargin", strFCMargin))
                p.Add(New SqlParameter("@FCPercent", strFCPercent))

                ' Edits record the current user from g_guidUserID and the local time.
                p.Add(New SqlParameter("@ModifiedBy", g_guidUserID))
                p.Add(New SqlParameter("@ModifiedDate", Date.Now))

                clsDbtbJobStages.Update(guidJobStageID, p.ToArray)
                MessageBox.Show("Saved sucessfully!", "Information")
            Else
                clsDbtbJobStages.Insert(m_guidJobID, CInt(strStageNo), strRigName, CInt(strManpower), CInt(strProbability), dtmStartDate, dtmFinishDate, strJobStatus, CDec(strBudgetSale), CDec(strBudgetMargin), CDec(strBudgetPercent), CDec(strFCSale), CDec(strFCMargin), CDec(strFCPercent), True, g_guidUserID, Nothing, DateTime.Now, Nothing)
                MessageBox.Show("Saved sucessfully!", "Information")
            End If

            ' Reached only when Update or Insert returned without throwing.
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error")
        End Try

    End Sub

    Private Sub cboRigName_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cboRigName.InitializeLayout
        ' Only the header captions change; the column keys stay as GetRigs names them, so
        ' ValueMember can still refer to "RigName".
        e.Layout.Bands(0).Columns("RigName").Header.Caption = "Plant No"
        e.Layout.Bands(0).Columns("RigModel").Header.Caption = "Model"
        e.Layout.Bands(0).Columns("ResourceID").Header.Caption = "Legacy ID"
    End Sub

End Class
