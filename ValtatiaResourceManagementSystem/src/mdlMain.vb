''' <summary>
''' The program's start: the settings, the database check and upgrade, the user and their role, then the
''' screen named by the first argument.
''' </summary>
Module mdlMain

    Public Sub Main(ByVal args() As String)

        Application.EnableVisualStyles()

        Dim frmScreen As Form = StartUp(args)

        If frmScreen IsNot Nothing Then
            ' Shown as a dialog, so that a dialog screen (frmSchedulesPeriod_Copy) closes when its
            ' buttons set DialogResult; Exit then raises ApplicationExit, on which the settings save.
            frmScreen.ShowDialog()
            Application.Exit()
        End If

    End Sub

    ''' <summary>
    ''' Sets the globals and returns the screen to run: the form of this program whose class name is
    ''' args(0), frmJobsView1 when there is none. Returns Nothing, after telling the user why, when the
    ''' database can't be reached, the login name is not a user, or there is no such screen.
    ''' </summary>
    Friend Function StartUp(ByVal args() As String) As Form

        g_strConnectionString = g_AppSettings.ConnectionString

        If Not clsMethods.ConnectToDatabase(g_strConnectionString) Then
            MessageBox.Show("Cannot connect to the database. Please check the connection string in " & clsSettings.SettingsFile & ".", "Resource Management System")
            Return Nothing
        End If

        DoUpgradeDatabase(g_strConnectionString, g_udUpgrades)

        g_guidUserID = clsDbtbUsers.GetUserID(Environment.UserName)
        If g_guidUserID = Guid.Empty Then
            MessageBox.Show("The user " & Environment.UserName & " is not a user of the Resource Management System.", "Resource Management System")
            Return Nothing
        End If

        g_userInfo = clsDbtbUsers.GetDataRow(g_guidUserID)
        Dim strRoleName As String = clsDbtbRoles.GetDataRow(g_userInfo.RoleID).RoleName
        g_blnIsAdmin = (strRoleName = "Admin")
        g_blnIsViewOnlyUser = (strRoleName = "View Only")

        Dim strScreen As String = If(args.Length > 0, args(0), "frmJobsView1")
        Dim typScreen As Type = GetType(mdlMain).Assembly.GetType(GetType(mdlMain).Namespace & "." & strScreen, False, True)
        If typScreen Is Nothing OrElse Not GetType(Form).IsAssignableFrom(typScreen) OrElse typScreen.GetConstructor(Type.EmptyTypes) Is Nothing Then
            MessageBox.Show("There is no screen " & strScreen & ".", "Resource Management System")
            Return Nothing
        End If

        Return CType(Activator.CreateInstance(typScreen), Form)

    End Function

End Module
