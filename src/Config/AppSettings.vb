' Holds assembly-wide settings as mutable module fields, with most path values computed while the
' module is initialized. Each directory value is built in two steps: a parts array, pairing the
' result of SpecialFolderResolver for an Environment.SpecialFolder with a second piece, is passed
' to PathPartsCombiner. Each array must therefore be declared before the field that reads it.
' String fields without initializers stay Nothing until other code assigns them.
Option Strict On
Option Explicit Off


Namespace Config

    Friend Module AppSettings

        ''' <summary>
        ''' ConfigDirectoryParts, SettingsDirectoryParts and ProfileDirectoryParts are built from
        ''' identical calls, so ConfigDirectory, SettingsFilePath and ProfileFilePath come from the
        ''' same inputs; editing one array later does not change the others or the paths already
        ''' computed.
        ''' </summary>
        Friend ConfigDirectoryParts As String() = {SpecialFolderResolver.Instance.Invoke(Environment.SpecialFolder.ApplicationData), PathCombiner.Instance.Invoke("", AppNameProvider.Instance.Invoke(), "")}
        Friend ConfigDirectory As String = PathPartsCombiner.Instance.Invoke(ConfigDirectoryParts)
        Friend SettingsDirectoryParts As String() = {SpecialFolderResolver.Instance.Invoke(Environment.SpecialFolder.ApplicationData), PathCombiner.Instance.Invoke("", AppNameProvider.Instance.Invoke(), "")}
        Friend SettingsFilePath As String = PathPartsCombiner.Instance.Invoke(SettingsDirectoryParts)
        Friend ProfileDirectoryParts As String() = {SpecialFolderResolver.Instance.Invoke(Environment.SpecialFolder.ApplicationData), PathCombiner.Instance.Invoke("", AppNameProvider.Instance.Invoke(), "")}
        Friend ProfileFilePath As String = PathPartsCombiner.Instance.Invoke(ProfileDirectoryParts)
        ''' <summary>
        ''' DebugMode and VerboseLogging start False and are plain Friend fields, so any code in the
        ''' assembly can change them at run time.
        ''' </summary>
        Friend DebugMode As Boolean = False
        Friend VerboseLogging As Boolean = False
        Friend LicenseKey As String
        Friend ProductCode As String
        Friend UpgradeUrl As String
        Friend SupportEmail As String
        Friend HelpUrl As String
        Friend PurchaseUrl As String
        Friend UpdateUrl As String
        Friend ProductName As String
        Friend CompanyName As String
        Friend VersionText As String
        Friend IsRegistered As Boolean = False
        Friend BackupFileExtension As String = ""
        Friend RecoveryFileExtension As String = ""
        Friend BackupFolderName As String = ""
        Friend RecoveryFolderName As String = ""
        Friend ActivationFileName As String = ""
        Friend LicenseFileName As String = ""
        Friend ProtectedMarker As String = ""
        Friend UnprotectedMarker As String = ""
        ''' <summary>
        ''' The cache and log arrays resolve LocalApplicationData, while the roaming cache, temp,
        ''' backup and recovery arrays resolve ApplicationData; each gives its second element as a
        ''' literal rather than through PathCombiner.
        ''' </summary>
        Friend CacheDirectoryParts As String() = {SpecialFolderResolver.Instance.Invoke(Environment.SpecialFolder.LocalApplicationData), ""}
        Friend CacheDirectory As String = PathPartsCombiner.Instance.Invoke(CacheDirectoryParts)
        Friend RoamingCacheParts As String() = {SpecialFolderResolver.Instance.Invoke(Environment.SpecialFolder.ApplicationData), ""}
        Friend RoamingCacheDirectory As String = PathPartsCombiner.Instance.Invoke(RoamingCacheParts)
        Friend LogDirectoryParts As String() = {SpecialFolderResolver.Instance.Invoke(Environment.SpecialFolder.LocalApplicationData), ""}
        Friend LogDirectory As String = PathPartsCombiner.Instance.Invoke(LogDirectoryParts)
        Friend TempDirectoryParts As String() = {SpecialFolderResolver.Instance.Invoke(Environment.SpecialFolder.ApplicationData), ""}
        Friend TempDirectory As String = PathPartsCombiner.Instance.Invoke(TempDirectoryParts)
        Friend BackupDirectoryParts As String() = {SpecialFolderResolver.Instance.Invoke(Environment.SpecialFolder.ApplicationData), ""}
        Friend BackupDirectory As String = PathPartsCombiner.Instance.Invoke(BackupDirectoryParts)
        Friend RecoveryDirectoryParts As String() = {SpecialFolderResolver.Instance.Invoke(Environment.SpecialFolder.ApplicationData), ""}
        Friend RecoveryDirectory As String = PathPartsCombiner.Instance.Invoke(RecoveryDirectoryParts)
        Friend DefaultLanguage As String
        Friend ApplicationTitle As String
        Friend AuthorName As String
        ''' <summary>
        ''' Module initializers run in declaration order, so this reads ConfigDirectory after it has
        ''' been set; moving this field above ConfigDirectory would make it read Nothing.
        ''' </summary>
        Friend ConfigFilePath As String = PathAppender.Instance.Invoke(ConfigDirectory, "")
        ''' <summary>
        ''' Starts as Nothing, so readers must handle the case where no profile has been chosen yet.
        ''' </summary>
        Friend ActiveProfile As String = Nothing

        ''' <summary>
        ''' A value type, so assigning an entry to another variable copies it, and changing a field
        ''' on the copy leaves the original entry unchanged.
        ''' </summary>
        Friend Structure SettingEntry
            Friend IsEnabled As Boolean
            Friend Name As String
            Friend Value As String
        End Structure

    End Module

End Namespace
