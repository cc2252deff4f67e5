' Modal dialog for picking a date from a calendar drop-down that only allows Sundays. Select
' stores the date in SelectedDate and returns OK. Cancel returns without changing SelectedDate.
Imports Infragistics.Win.UltraWinSchedule

Public Class frmSchedulesPeriod_Copy

    Dim m_dtSelectedDate As Date
    Public Property SelectedDate() As Date
        Get
            Return m_dtSelectedDate
        End Get
        Set(ByVal value As Date)
            m_dtSelectedDate = value
        End Set
    End Property

    Private Sub frmSchedulesPeriod_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim info As UltraCalendarInfo
        Dim lookinfo As UltraCalendarLook
        info = Me.dtpFrom.CalendarInfo
        lookinfo = Me.dtpFrom.CalendarLook

        Me.dtpFrom.DayOfWeekCaptionStyle = CType(2, DayOfWeekCaptionStyle)
        For Each day As Infragistics.Win.UltraWinSchedule.DayOfWeek In info.DaysOfWeek.All
            ' Every weekday other than Sunday is disabled, so only Sundays can be chosen.
            If day.DayOfTheWeek <> DayOfWeekEnum.Sunday Then
                day.Enabled = False
            End If
        Next
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        ' The date is stored before DialogResult is set, because setting it closes a modal dialog
        ' and the caller then reads SelectedDate.
        m_dtSelectedDate = CDate(Me.dtpFrom.Value)
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

End Class
