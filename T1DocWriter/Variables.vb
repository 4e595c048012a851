''' <summary>
''' Holds program-wide state as module-level members, which are shared across the whole application
''' and live for the whole run. The constants give per-role minimum CPU cores and RAM in gigabytes,
''' which the Validation checks use to set server requirements. The remaining fields hold counts,
''' the currently selected suite, environment, configuration and server, database connection values,
''' and DataSets that other modules fill and read. Because any code can assign these fields, their
''' values depend on what has already run.
''' </summary>
Module Variables
    'Macro drivers
    Public Const gDPRAM As Integer = 8
    ''' <summary>
    ''' Each role has a minimum core count and a RAM figure in gigabytes; Validation applies the
    ''' highest figure among all roles on one server rather than adding them.
    ''' </summary>
    Public Const gDPCPU As Integer = 4
    Public Const gNTierRAM As Integer = 16
    Public Const gNTierCPU As Integer = 4
    ''' <summary>
    ''' These larger figures replace the DP figures when the DP role belongs to the ECM suite.
    ''' </summary>
    Public Const gDPRAM_ECM As Integer = 12
    Public Const gDPCPU_ECM As Integer = 6
    ''' <summary>
    ''' The CiA figures apply to every role name other than DP, Ci2DP and NTier.
    ''' </summary>
    Public Const gCiARAM As Integer = 16
    Public Const gCiACPU As Integer = 4

    Public gVarSuiteEnvCount As Integer = 0
    Public gVarServerCount As Integer = 0
    Public gVarDownloadMode As String
    Public gVarCiAEnvCount As Integer = 0
    Public gConfigFile As String

    Public gIISAppPoolQueueLength As String
    Public gIISAppPoolRecycleTime As String
    Public gIISAppPoolStartMode As String
    Public gIISAppPoolIdleTimeoutAction As String
    Public gIISAppPoolIdlePreloadEnabled As String
    Public gRolesLength As Integer = 0
    Public gTableName As String = ""
    Public gDocDate As String = ""
    Public gBasePath As String = ""
    Public gSelectedEnv As Integer = 0
    Public gSelectedConfig As Integer = 0
    Public gSelectedConfigName As String = ""
    Public gSelectedEnvName As String = ""
    Public gSelectedSuiteName As String = ""
    Public gSelectedEnvForDB As String = ""
    Public gSelectedServer As String = ""
    Public gSelectedCiAPath As String = ""
    Public gSelectedCiAEnv As String = ""
    Public gSelectedDPServer As String = ""
    Public gTBInstance As String = ""
    Public gTBDBLogin As String = ""
    Public gTBDBPassword As String = ""
    Public gTBDBDatabase As String = ""
    Public gA1DBDatabase As String = ""
    Public gA1DBLogin As String = ""
    Public gA1Instance As String = ""
    Public gA1DBPassword As String = ""
    Public gSystemID As String = ""
    Public gDatabaseExceptions As String = ""
    Public gServerAgent As String = ""

    ''' <summary>
    ''' These DataSets start empty, and the Validation checks read only Tables(0), so a table must
    ''' be added before those checks run or the index lookup fails.
    ''' </summary>
    Public dsDBInstance As New DataSet
    Public dsDBDatabase As New DataSet
    Public dsQueues As New DataSet
    Public dsPrinters As New DataSet
    Public dsDBFileSize As New DataSet
    Public dsT1C As New DataSet
    Public dsFolders As New DataSet
    Public dsRender1 As New DataSet
    Public dsRender2 As New DataSet
    Public dsTableExists As New DataSet

    Public gInstanceOrAliasName As String = ""
    Public gDomain As String = ""
    Public gDPDomains As String = ""
    Public gDPDomainsUsers As String = ""
    Public gDPServerList As String = ""
    Public gServerOS As String = ""
    Public gRDBMSVersionList As String = ""
    Public gDBServerList As String = ""
    Public gAuthentication As String = ""
    Public gDefaultSuite As String = ""
    Public gEnvironments As String = ""
    Public gEnvironmentCount As Integer = 0
    Public gDBType As String = ""

    Public gIsCPR As Boolean = False


    ''' <summary>
    ''' This is read once when the module is first initialised and gives the folder containing the
    ''' running executable.
    ''' </summary>
    Public gAppPath As String = System.Windows.Forms.Application.StartupPath
    Public gTransDoc As Boolean = False
    Public gValidateMessage As String = "NONE"

End Module
