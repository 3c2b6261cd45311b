' The program's settings file (ZALVINIA.config beside the exe): the <appSettings> of an exe configuration file,
' read and written through System.Configuration.
Public Class ConfigFile
    Private theConfig As System.Configuration.Configuration
    Private theSettings As AppSettings

    Public Sub OpenConfig(ByVal path As String)
        If Not System.IO.File.Exists(path) Then Throw New System.IO.FileNotFoundException("Could not find file '" & path & "'.")
        Dim map As New System.Configuration.ExeConfigurationFileMap
        map.ExeConfigFilename = path
        theConfig = System.Configuration.ConfigurationManager.OpenMappedExeConfiguration(map, System.Configuration.ConfigurationUserLevel.None)
        theSettings = New AppSettings(theConfig)
    End Sub

    ' The same object each time, so that Update and Save made through separate reads act on one file.
    Public ReadOnly Property appSettingsCollection() As AppSettings
        Get
            Return theSettings
        End Get
    End Property

    Public Class AppSettings
        Private theConfig As System.Configuration.Configuration

        Friend Sub New(ByVal config As System.Configuration.Configuration)
            theConfig = config
        End Sub

        ' Nothing for a key that is not in the file.
        Default Public ReadOnly Property Item(ByVal key As String) As System.Configuration.KeyValueConfigurationElement
            Get
                Return theConfig.AppSettings.Settings(key)
            End Get
        End Property

        ' Sets the key, adding it when it is missing.
        Public Sub Update(ByVal key As String, ByVal value As String)
            If Item(key) Is Nothing Then
                Add(key, value)
            Else
                Item(key).Value = value
            End If
        End Sub

        Public Sub Add(ByVal key As String, ByVal value As String)
            theConfig.AppSettings.Settings.Add(key, value)
        End Sub

        Public Sub Save()
            theConfig.Save(System.Configuration.ConfigurationSaveMode.Modified)
        End Sub
    End Class
End Class
