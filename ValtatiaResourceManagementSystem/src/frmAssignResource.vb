' Dialog for editing one schedule Task and the rig it is assigned to. On load, the rig and job
' combos are bound to name-sorted tables and every control is preset from the task. OK writes the
' edited values back into the same Task object and the rig field, then closes with
' DialogResult.OK. The caller reads MyTask and RigNo afterwards, and Cancel leaves both untouched.
Imports Infragistics.Win.UltraWinSchedule

Public Class frmAssignResource
    Private m_Task As Infragistics.Win.UltraWinSchedule.Task
    Private m_strRigNo As String
    ''' <summary>
    ''' Bound as the rig combo's data source, so it must stay alive while the form is open.
    ''' </summary>
    Private m_dtRigs As DataTable
    Private m_dtJobs As DataTable

#Region " Properties "
    Public Property MyTask() As Task
        Get
            Return m_Task
        End Get
        Set(ByVal value As Task)
            m_Task = value
        End Set
    End Property

    Public Property RigNo() As String
        Get
            Return m_strRigNo
        End Get
        Set(ByVal value As String)
            m_strRigNo = value
        End Set
    End Property

#End Region

#Region " Methods "
    Public Sub New(Byval tsk as Task, Byval strRigNo As String)
        InitializeComponent()

        m_Task = tsk
        m_strRigNo = strRigNo
    End Sub

#End Region


#Region " Private Methods "
    Private Sub LoadData()
        m_dtRigs = clsDbtbRigs.GetDataTableSort("RigName ASC")
        m_dtJobs = clsDbtbJobs.GetDataTableSort("JobName ASC")

        cboRigNo.DataSource = m_dtRigs
        cboRigNo.DisplayMember = "RigName"
        cboRigNo.ValueMember = "RigName"

        cboJobTitle.DataSource = m_dtJobs
        cboJobTitle.DisplayMember = "JobName"
        cboJobTitle.ValueMember = "JobName"

        ' Set after the data binding so that the preset rig name selects its matching row.
        cboRigNo.Text = m_strRigNo
        cboJobTitle.Text = m_Task.Name
        cboPercentComplete.Value = m_Task.PercentComplete
        dtpStart.Value = m_Task.StartDateTime
        ' Duration is treated as an inclusive day count, so a 3-day task starting Monday shows
        ' Wednesday as its finish.
        dtpFinish.Value = m_Task.StartDateTime.AddDays(m_Task.Duration.Days - 1)

    End Sub


#End Region

#Region " Control Events "
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        'Determine how many days have been selected

        Dim StartDate As Date = CDate(dtpStart.Value)
        Dim FinishDate As Date = CDate(dtpFinish.Value)
        ' The extra day keeps the finish date inclusive: Monday to Wednesday gives Thursday minus
        ' Monday, which is 3 days and matches how LoadData shows the finish.
        FinishDate = FinishDate.AddDays(1)

        Dim ts As TimeSpan = FinishDate - StartDate


        ' OK
        m_Task.Name = cboJobTitle.Text
        m_Task.PercentComplete = CSng(cboPercentComplete.Value)

        m_Task.StartDateTime = CDate(dtpStart.Value)


        m_Task.Duration = ts
        ' RigNo is how the caller learns the chosen rig.
        m_strRigNo = cboRigNo.Text
        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        'Cancel button


        Me.DialogResult = Windows.Forms.DialogResult.Cancel


    End Sub

    Private Sub frmAssignResource_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' A load failure is only shown, and the dialog still opens with OK disabled.
            LoadData()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            btnOK.Enabled = False
        End Try
    End Sub
#End Region
End Class
