''' <summary>
''' The date rules the Jobs export rests on, and the settings file the start loads.
''' </summary>
Public Class MethodsTests

    <Fact>
    Public Sub WorkingDaysCountMondayToFridayBothEndsIncluded()
        ' Friday 2026-12-11 to Monday 2026-12-14: Friday and Monday.
        Assert.Equal(2, clsMethods.GetTotalWorkingDays(#12/11/2026#, #12/14/2026#))
        Assert.Equal(0, clsMethods.GetTotalWorkingDays(#12/14/2026#, #12/11/2026#))
    End Sub

    <Fact>
    Public Sub IsoWeekFollowsThursdayRule()
        ' 2026-12-31 is a Thursday of ISO week 53; 2024-12-30, a Monday, is in week 1 of 2025; 2021-01-01,
        ' a Friday, is in week 53 of 2020.
        Assert.Equal(53, clsMethods.GetISOWeekOfYear(#12/31/2026#))
        Assert.Equal(1, clsMethods.GetISOWeekOfYear(#12/30/2024#))
        Assert.Equal(53, clsMethods.GetISOWeekOfYear(#1/1/2021#))
    End Sub

    <Fact>
    Public Sub PreviousWeekDayIsInThePreviousWeek()
        ' From Monday 2026-12-14, the previous Sunday is 2026-12-06 and the previous Friday 2026-12-11.
        Assert.Equal(#12/6/2026#, clsMethods.GetPreviousWeekDayDate(#12/14/2026#, DayOfWeek.Sunday))
        Assert.Equal(#12/11/2026#, clsMethods.GetPreviousWeekDayDate(#12/14/2026#, DayOfWeek.Friday))
    End Sub

    <Fact>
    Public Sub SettingsFileRoundTrip()
        Dim strPath As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString(), "settings.xml")
        Dim objSettings As New clsSettings()
        objSettings.ConnectionString = "Data Source=127.0.0.1,1433;Initial Catalog=Test"
        objSettings.SaveSettings(strPath)
        Assert.Equal(objSettings.ConnectionString, clsSettings.LoadSettings(strPath).ConnectionString)
        ' A missing file's defaults are written to the path asked for.
        Dim strMissingPath As String = IO.Path.Combine(IO.Path.GetDirectoryName(strPath), "missing.xml")
        clsSettings.LoadSettings(strMissingPath)
        Assert.True(IO.File.Exists(strMissingPath))
        IO.Directory.Delete(IO.Path.GetDirectoryName(strPath), True)
    End Sub

End Class
