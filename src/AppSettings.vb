Namespace Global.FenlaBex.Base

    ''' <summary>
    ''' Where the program keeps the user's files. The folder is the user's application data
    ''' folder, or the folder that the environment variable FENLABEX_APPDATA names.
    ''' </summary>
    Public Class AppSettings

        Public Shared ReadOnly Property AppDataFolder As String
            Get
                Dim folder = Environment.GetEnvironmentVariable("FENLABEX_APPDATA")
                If String.IsNullOrEmpty(folder) Then folder = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "FenlaBex")
                Return folder
            End Get
        End Property

        Public Shared ReadOnly Property UserSettingsFilePath As String
            Get
                Return IO.Path.Combine(AppDataFolder, "UserSettings.xml")
            End Get
        End Property

    End Class

End Namespace
