''' <summary>
''' Loads the application settings once, through clsSettings.LoadSettings, into a field that every
''' part of the project can read.
''' </summary>
Module MyAppSettingsModule
    Friend g_AppSettings As clsSettings = clsSettings.LoadSettings()

End Module
