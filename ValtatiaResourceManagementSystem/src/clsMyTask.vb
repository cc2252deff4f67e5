' Extends the UltraWinSchedule Task with a job's Guid and title, so a scheduled task can be linked
' to its job.
Imports Infragistics.Win.UltraWinSchedule

Public Class clsMyTask

    Inherits Task

    Public Property JobID As Guid

    Public Property JobTitle As String

End Class
