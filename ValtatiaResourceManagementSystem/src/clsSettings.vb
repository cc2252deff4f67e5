Imports System.IO
Imports System.Xml.Serialization

''' <summary>
''' XmlSerializer writes the whole object, so only public fields and properties persist, and the
''' public parameterless constructor must remain.
''' </summary>
Public Class clsSettings

    ''' <summary>
    ''' Because this is a public field, XmlSerializer writes it and reads it back; the value here is
    ''' only what a newly constructed instance holds before deserialization fills it.
    ''' </summary>
    Public ConnectionString As String = "Data Source=sqlserver.example;Initial Catalog=ValtatiaResourceManagementSystem;Persist Security Info=True;" & _
                                        "User ID=valtatia;Password=YOUR_PASSWORD"

    ''' <summary>
    ''' Stored per user and per machine, under the local application data folder.
    ''' </summary>
    Public Shared ReadOnly Property SettingsFile() As String
        Get
            ' The path is rebuilt on each call from the local application data folder, a two-level
            ' subfolder and the file name.
            Return Path.Combine(Path.Combine(System.Environment.GetFolderPath( _
               Environment.SpecialFolder.LocalApplicationData), "Valtatia\ResourceManagementSystem"), "settings.xml")
        End Get
    End Property

    ''' <summary>
    ''' The most recently created instance, other than those returned by LoadSettings(strPath),
    ''' saves itself to SettingsFile when the application exits.
    ''' </summary>
    Public Sub New()
        ' Any failure while registering the exit handler is ignored, so construction never fails
        ' because of it.
        Try
            ' Each new instance replaces the previous instance's registration, so only the latest
            ' one saves at exit.
            SetExitHandler(AddressOf SaveSettings)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Holds the single handler currently attached to Application.ApplicationExit, which lets
    ''' SetExitHandler detach it before attaching another.
    ''' </summary>
    Private Shared s_ExitHandler As EventHandler

    ''' <summary>
    ''' Removing before adding keeps at most one handler attached; passing Nothing only detaches the
    ''' current one.
    ''' </summary>
    Private Shared Sub SetExitHandler(handler As EventHandler)
        If s_ExitHandler IsNot Nothing Then
            RemoveHandler Application.ApplicationExit, s_ExitHandler
        End If
        s_ExitHandler = handler
        If handler IsNot Nothing Then
            AddHandler Application.ApplicationExit, handler
        End If
    End Sub

    ''' <summary>
    ''' Writes this instance to SettingsFile and is also the handler the constructor registers for
    ''' application exit.
    ''' </summary>
    Public Sub SaveSettings()
        Try
            Dim file As New FileInfo(SettingsFile)
            If Not file.Directory.Exists Then
                file.Directory.Create()
            End If
            ' FileMode.Create truncates first and errors are swallowed, so a failed serialize can
            ' leave a partial file with no report.
            Using fs As New FileStream(file.FullName, FileMode.Create)
                Dim xs As New XmlSerializer(GetType(clsSettings))
                xs.Serialize(fs, Me)
                fs.Flush()
                fs.Close()
            End Using
        Catch
        End Try
    End Sub

    Public Shared Sub SaveSettings(objSettings As clsSettings)
        Try
            Dim file As New FileInfo(SettingsFile)
            If Not file.Directory.Exists Then
                file.Directory.Create()
            End If
            Using fs As New FileStream(file.FullName, FileMode.Create)
                Dim xs As New XmlSerializer(GetType(clsSettings))
                xs.Serialize(fs, objSettings)
                fs.Flush()
                fs.Close()
            End Using
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' LoadSettings(strPath) uses this overload to write defaults to its own path rather than to
    ''' SettingsFile.
    ''' </summary>
    Public Sub SaveSettings(strPath As String)
        Try
            Dim file As New FileInfo(strPath)
            If Not file.Directory.Exists Then
                file.Directory.Create()
            End If
            Using fs As New FileStream(file.FullName, FileMode.Create)
                Dim xs As New XmlSerializer(GetType(clsSettings))
                xs.Serialize(fs, Me)
                fs.Flush()
                fs.Close()
            End Using
        Catch
        End Try
    End Sub

    Public Shared Sub SaveSettings(objSettings As clsSettings, strPath As String)
        Try
            Dim file As New FileInfo(strPath)
            If Not file.Directory.Exists Then
                file.Directory.Create()
            End If
            Using fs As New FileStream(file.FullName, FileMode.Create)
                Dim xs As New XmlSerializer(GetType(clsSettings))
                xs.Serialize(fs, objSettings)
                fs.Flush()
                fs.Close()
            End Using
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' A missing or unreadable file yields defaults, which are written back at once, replacing the
    ''' unreadable file.
    ''' </summary>
    Public Shared Function LoadSettings() As clsSettings
        Try
            Dim file As New FileInfo(SettingsFile)
            If Not file.Directory.Exists Then
                file.Directory.Create()
            End If
            Dim settings As clsSettings
            If file.Exists Then
                ' With no FileAccess given, the stream opens for read and write, so a read-only
                ' settings file fails here and lands in the Catch, which overwrites it with
                ' defaults.
                Using fs As New FileStream(file.FullName, FileMode.Open)
                    Dim xs As New XmlSerializer(GetType(clsSettings))
                    ' Deserialize builds the object through the parameterless constructor, so the
                    ' loaded instance registers itself and is the one saved at exit.
                    settings = DirectCast(xs.Deserialize(fs), clsSettings)
                    fs.Close()
                End Using
            Else
                ' The default instance is saved at once and, being the newest, also becomes the
                ' exit handler.
                settings = New clsSettings()
                settings.SaveSettings()
            End If
            Return settings
        Catch ex As Exception
            Dim setting As New clsSettings()
            setting.SaveSettings()
            Return setting
        End Try
    End Function

    ''' <summary>
    ''' Defaults for a missing or unreadable file are saved to strPath.
    ''' </summary>
    Public Shared Function LoadSettings(strPath As String) As clsSettings
        ' Every clsSettings constructed below, including the one Deserialize creates, re-registers
        ' the exit handler, so the current one is kept here for restoring.
        Dim previousHandler As EventHandler = s_ExitHandler
        Try
            Dim file As New FileInfo(strPath)
            If Not file.Directory.Exists Then
                file.Directory.Create()
            End If
            Dim settings As clsSettings
            If file.Exists Then
                Using fs As New FileStream(file.FullName, FileMode.Open)
                    Dim xs As New XmlSerializer(GetType(clsSettings))
                    settings = DirectCast(xs.Deserialize(fs), clsSettings)
                    fs.Close()
                End Using
            Else
                settings = New clsSettings()
                settings.SaveSettings(strPath)
            End If
            Return settings
        Catch
            Dim setting As New clsSettings()
            setting.SaveSettings(strPath)
            Return setting
        Finally
            ' Runs on success and on every failure path, so instances loaded from strPath never
            ' replace the handler that saves to SettingsFile.
            SetExitHandler(previousHandler)
        End Try
    End Function

End Class
