''' <summary>
''' The start: the database check, the user from the login name and their role, then the screen.
''' </summary>
Public Class StartTests

    Public Sub New()
        UseTestDatabase()
        g_AppSettings.ConnectionString = g_strConnectionString
    End Sub

    ''' <summary>
    ''' Gives the login name's user (if any) another name, so the login name is unknown.
    ''' </summary>
    Private Shared Sub ForgetLoginUser()
        Using scConnection As New SqlConnection(g_strConnectionString)
            scConnection.Open()
            Using scCommand As New SqlCommand("UPDATE [tbUsers] SET [UserName] = @Other WHERE [UserName] = @UserName", scConnection)
                scCommand.Parameters.AddWithValue("@Other", Guid.NewGuid().ToString())
                scCommand.Parameters.AddWithValue("@UserName", Environment.UserName)
                scCommand.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub KnownUserReachesTheNamedScreenWithTheGlobalsOfTheirRole()
        ForgetLoginUser()
        ' Role 3 is the seeded "View Only".
        Dim guidUserID As Guid = clsDbtbUsers.Insert(3, Environment.UserName, Nothing, Nothing, Nothing, Nothing, True, Date.Now, Nothing)
        Using frmScreen As Form = StartUp(New String() {"frmSchedulesPeriod_Copy"})
            Assert.IsType(Of frmSchedulesPeriod_Copy)(frmScreen)
        End Using
        Assert.Equal(guidUserID, g_guidUserID)
        Assert.Equal(guidUserID, g_userInfo.UserID)
        Assert.True(g_blnIsViewOnlyUser)
        Assert.False(g_blnIsAdmin)
        Dim lstMessages = AnswerMessageBoxes(Sub() Assert.Null(StartUp(New String() {"frmNoSuchScreen"})))
        Assert.Equal("There is no screen frmNoSuchScreen.", Assert.Single(lstMessages))
    End Sub

    <Fact>
    Public Sub UnknownLoginNameEndsWithItsMessage()
        ForgetLoginUser()
        Dim frmScreen As Form = Nothing
        Dim lstMessages = AnswerMessageBoxes(Sub() frmScreen = StartUp(New String() {}))
        Assert.Null(frmScreen)
        Assert.Contains("The user " & Environment.UserName & " is not a user", Assert.Single(lstMessages))
    End Sub

    <Fact>
    Public Sub UnreachableDatabaseEndsWithItsMessage()
        g_AppSettings.ConnectionString = "Data Source=127.0.0.1,1;Initial Catalog=None;User ID=sa;Password=x"
        Dim frmScreen As Form = Nothing
        Dim lstMessages = AnswerMessageBoxes(Sub() frmScreen = StartUp(New String() {}))
        Assert.Null(frmScreen)
        Assert.StartsWith("Cannot connect to the database", Assert.Single(lstMessages))
    End Sub

End Class
