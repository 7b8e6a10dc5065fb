Imports System.Configuration
Imports System.Reflection

<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Changes an appSettings value in the test assembly's .config, which the program's
''' CurrentConfiguration reads on every use; pass Nothing to remove it. Connection strings follow
''' the EnvironmentName setting. Restore what a test changes in a Finally block.
''' </summary>
Public Module TestSettings
  Public Sub SetAppSetting(ByVal key As String, ByVal value As String)
    Dim map As New ExeConfigurationFileMap With {.ExeConfigFilename = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile}
    Dim config As Configuration = ConfigurationManager.OpenMappedExeConfiguration(map, ConfigurationUserLevel.None)
    config.AppSettings.Settings.Remove(key)
    If value IsNot Nothing Then config.AppSettings.Settings.Add(key, value)
    config.Save(ConfigurationSaveMode.Modified)
    ConfigurationManager.RefreshSection("appSettings")
    'Mono's RefreshSection keeps its cached copy of the file: drop it so the next read loads the file.
    Dim configSystem As Object = GetType(ConfigurationManager).GetField("configSystem", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
    configSystem.GetType().GetField("cfg", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(configSystem, Nothing)
  End Sub
End Module
