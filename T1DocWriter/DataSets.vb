''' <summary>
''' Holds the program's shared in-memory data as public DataSets, each created empty when the module
''' is first used, plus one builder sub per DataSet that defines a single DataTable's typed columns
''' and adds it. A builder must run before rows go into its DataSet, and only once per DataSet,
''' because adding a second table with the same name raises DuplicateNameException. No table gets a
''' primary key, unique constraint or relation, so duplicate IDs are kept. Links such as SEC_SE_ID
''' to SE_ID sit in different DataSets, where a DataRelation cannot reach, so calling code must
''' match the values itself.
''' </summary>
Module DataSets
    'Create the Datasets:
    Public dsSuiteEnvs As New DataSet           'SuiteEnvironments
    ''' <summary>
    ''' Every DataSet here is a public module field, readable and replaceable from anywhere in the
    ''' program. Each starts with no tables, so reading Tables(0) before its builder has run raises
    ''' IndexOutOfRangeException.
    ''' </summary>
    Public dsConfigs As New DataSet
    ''' <summary>
    ''' Holds the Databases table, which differs from the DatabasesTB table in dsDatabasesTB by its
    ''' DB_CONF_ID column and its lack of DB_Ntier.
    ''' </summary>
    Public dsDatabases As New DataSet           'Databases (backwards)
    Public dsServers As New DataSet
    Public dsServersToDelete As New DataSet     'Servers Removed from Previous Environment
    Public dsRoles As New DataSet
    Public dsCiA As New DataSet
    Public dsDatabasesTB As New DataSet         'CommonDatabases(forward)
    Public dsProperties As New DataSet
    Public dsSQLInstance As New DataSet
    Public dsPrintersTB As New DataSet
    Public dsDBFileSizeTB As New DataSet
    Public dsValidate As New DataSet
    Public dsIISSettings As New DataSet
    Public dsDPQueues As New DataSet
    Public dsSelectedEnvironments As New DataSet
    Public dsT1Connect As New DataSet
    Public dsTableCount As New DataSet          'Table Count
    Public dsTempNtierServers As New DataSet    'Temporary NTier Server list
    Public dsServerFolders As New DataSet
    Public dsSingleConfig As New DataSet
    Public dsECMConfigs As New DataSet

#Region "BuildDSs"
    ''' <summary>
    ''' Builds the one SuiteEnvs table in dsSuiteEnvs. Every column allows DBNull by default, so a
    ''' row can be added with only SE_ID, SE_Suite and SE_Env filled and the rest read back as
    ''' DBNull.
    ''' </summary>
    Sub subBuildSuiteEnvsDS() 'SuiteEnvironments
        Dim dtSuiteEnvs As New DataTable("SuiteEnvs")

        ' SE_ID is typed Integer but not a key, so two rows with the same SE_ID are both kept and
        ' a Select on it can return more than one row.
        dtSuiteEnvs.Columns.Add("SE_ID", GetType(Integer))
        dtSuiteEnvs.Columns.Add("SE_Suite", GetType(String))
        dtSuiteEnvs.Columns.Add("SE_Env", GetType(String))
        dtSuiteEnvs.Columns.Add("SE_Path", GetType(String))             'install path
        dtSuiteEnvs.Columns.Add("SE_SoftwareVersion", GetType(String))  'Absolute Software Version (4.8.0.1111)
        dtSuiteEnvs.Columns.Add("SE_DataFolder", GetType(String))
        dtSuiteEnvs.Columns.Add("SE_CustomFolder", GetType(String))
        dtSuiteEnvs.Columns.Add("SE_SmartClientURI", GetType(String))
        dtSuiteEnvs.Columns.Add("SE_SystemFolder", GetType(String))
        dtSuiteEnvs.Columns.Add("SE_SCPassword", GetType(String))
        'New Mail Stuff
        dtSuiteEnvs.Columns.Add("SE_MailTransport", GetType(String))                'Insert Notification Mail Transport
        dtSuiteEnvs.Columns.Add("SE_MailSMTPServer", GetType(String))               'Insert Notification SMTP Server
        dtSuiteEnvs.Columns.Add("SE_MailRelayUser", GetType(String))                'Insert Notification Relay User
        ' The Boolean columns take True, False or DBNull. Readers must test for DBNull before
        ' CBool, which fails on DBNull, and an unset flag stays distinguishable from False.
        dtSuiteEnvs.Columns.Add("SE_UserMailAddresses", GetType(Boolean))           'Use User Mail Addresses
        dtSuiteEnvs.Columns.Add("SE_SMTPDefaultMailSender", GetType(String))        'Notification SMTP Default Mail Sender Address
        dtSuiteEnvs.Columns.Add("SE_DPMailTransport", GetType(String))              'DP Insert Notification Mail Transport
        dtSuiteEnvs.Columns.Add("SE_DPMailSMTPServer", GetType(String))             'DP Insert Notification SMTP Server
        dtSuiteEnvs.Columns.Add("SE_DPMailRelayUser", GetType(String))              'DP Insert Notification Relay User
        dtSuiteEnvs.Columns.Add("SE_DPUserMailAddresses", GetType(Boolean))         'DP Use User Mail Addresses
        dtSuiteEnvs.Columns.Add("SE_DPSMTPDefaultMailSender", GetType(String))      'DP Notification SMTP Default Mail Sender Address
        dtSuiteEnvs.Columns.Add("SE_SingleSignOn", GetType(Boolean))                'Enable Single Sign On ? Yes : No
        dtSuiteEnvs.Columns.Add("SE_ValidDomains", GetType(String))                 'Enter Valid Domains: (seperated by semi-colon)
        dtSuiteEnvs.Columns.Add("SE_EnableDirectUpgrade", GetType(Boolean))
        dtSuiteEnvs.Columns.Add("SE_EnablePackageFinalise", GetType(Boolean))
        dtSuiteEnvs.Columns.Add("SE_CPRProductSetURI", GetType(String))
        ' The timeout is kept as text, so any arithmetic on it needs a parse first, and
        ' non-numeric text is not rejected by the table.
        dtSuiteEnvs.Columns.Add("SE_CPRTimeout", GetType(String))
        dtSuiteEnvs.Columns.Add("SE_DPDomain", GetType(String))
        dtSuiteEnvs.Columns.Add("SE_DPAccount", GetType(String))
        dtSuiteEnvs.Columns.Add("SE_NtierDomain", GetType(String))      'NTier stuff
        dtSuiteEnvs.Columns.Add("SE_NtierAccount", GetType(String))     'NTier stuff

        dsSuiteEnvs.Tables.Add(dtSuiteEnvs)
    End Sub

    ''' <summary>
    ''' Builds the Configs table, one row per named configuration of a suite environment. SEC_SE_ID
    ''' repeats an SE_ID from the SuiteEnvs table, but since that table lives in dsSuiteEnvs the two
    ''' are joined only by code that looks the value up, for example with Select("SE_ID = " &amp;
    ''' id).
    ''' </summary>
    Sub subBuildConfigsDS() 'Configs at Env Level
        Dim dtConfigs As New DataTable("Configs")

        dtConfigs.Columns.Add("SEC_ID", GetType(Integer))               'SuiteEnvConfig ID
        dtConfigs.Columns.Add("SEC_SE_ID", GetType(Integer))            'SuiteEnvironment ID
        dtConfigs.Columns.Add("SEC_Suite", GetType(String))
        dtConfigs.Columns.Add("SEC_Env", GetType(String))
        dtConfigs.Columns.Add("SEC_ConfigName", GetType(String))
        dtConfigs.Columns.Add("SEC_HasMultipleDBs", GetType(Boolean))   'checkbox in Configs
        dtConfigs.Columns.Add("SEC_ShowDomainCombo", GetType(Boolean))  'checkbox NT show domain combo in CC
        ' The chosen radio option is stored as its text, so readers compare strings and no list of
        ' allowed values is enforced here.
        dtConfigs.Columns.Add("SEC_SchemaVersionCheckMode", GetType(String))   'Radio button
        dtConfigs.Columns.Add("SEC_AllowDBUtilitiesAutoLogon", GetType(Boolean))    'checkbox
        dtConfigs.Columns.Add("SEC_NTier", GetType(Boolean))            'checkbox
        dtConfigs.Columns.Add("SEC_NTierURL", GetType(String))          'Ntier
        dtConfigs.Columns.Add("SEC_CPR_CES", GetType(Boolean))
        dtConfigs.Columns.Add("SEC_CPR_PR", GetType(Boolean))
        dtConfigs.Columns.Add("SEC_CPR_ECR", GetType(Boolean))
        dtConfigs.Columns.Add("SEC_ProductSet", GetType(String))
        dtConfigs.Columns.Add("SEC_CiAURL", GetType(String))


        dsConfigs.Tables.Add(dtConfigs)
    End Sub

    ''' <summary>
    ''' Builds the Databases table in dsDatabases. DB_SEC_ID and DB_CONF_ID hold IDs of a
    ''' configuration row, and with no key several database rows can point at one configuration.
    ''' </summary>
    Sub subBuildDatabaseDS() 'Databases at Configs level (flowers)
        Dim dtDatabases As New DataTable("Databases")

        dtDatabases.Columns.Add("DB_SEC_ID", GetType(Integer))
        dtDatabases.Columns.Add("DB_CONF_ID", GetType(Integer))
        dtDatabases.Columns.Add("DB_Suite", GetType(String))
        dtDatabases.Columns.Add("DB_Env", GetType(String))
        dtDatabases.Columns.Add("DB_ConfigName", GetType(String))
        dtDatabases.Columns.Add("DB_SystemID", GetType(String)) 'SystemID is the System Database ID eg OECM
        dtDatabases.Columns.Add("DB_Type", GetType(String))     'This can be Alfresco, Datamart, ECM, Docs, Common, etc (can be multiple ?)
        dtDatabases.Columns.Add("DB_Name", GetType(String))     'This is the actual (default) DB name that is configured in the DB_EnvID
        dtDatabases.Columns.Add("DB_Instance", GetType(String))
        dtDatabases.Columns.Add("DB_Login", GetType(String))
        dtDatabases.Columns.Add("DB_Password", GetType(String))
        dsDatabases.Tables.Add(dtDatabases)
    End Sub
    ''' <summary>
    ''' Adds DB_Ntier, so views can filter on it, for example a DataView with RowFilter "DB_Ntier =
    ''' True".
    ''' </summary>
    Sub subBuildDatabaseTBDS() 'CommonDatabases
        'repeat the whole DS for the Table (only show real ...ones), make filters on
        Dim dtDatabasesTB As New DataTable("DatabasesTB")

        ' The column order differs from the Databases table: here index 1 is DB_Suite, there it is
        ' DB_CONF_ID. Code that copies rows between the two must copy by column name, because
        ' copying ItemArray would shift every value after DB_SEC_ID by one column.
        dtDatabasesTB.Columns.Add("DB_SEC_ID", GetType(Integer))
        dtDatabasesTB.Columns.Add("DB_Suite", GetType(String))
        dtDatabasesTB.Columns.Add("DB_Env", GetType(String))
        dtDatabasesTB.Columns.Add("DB_ConfigName", GetType(String))
        dtDatabasesTB.Columns.Add("DB_SystemID", GetType(String))
        dtDatabasesTB.Columns.Add("DB_Type", GetType(String))
        dtDatabasesTB.Columns.Add("DB_Name", GetType(String))
        dtDatabasesTB.Columns.Add("DB_Instance", GetType(String))
        dtDatabasesTB.Columns.Add("DB_Login", GetType(String))
        dtDatabasesTB.Columns.Add("DB_Password", GetType(String))
        dtDatabasesTB.Columns.Add("DB_Ntier", GetType(Boolean))
        dsDatabasesTB.Tables.Add(dtDatabasesTB)
    End Sub

    ''' <summary>
    ''' Builds the Servers table, one row per server, with hardware facts held as typed values.
    ''' </summary>
    Sub subBuildServersDS()
        Dim dtServers As New DataTable("Servers")

        dtServers.Columns.Add("S_ID", GetType(Integer))
        dtServers.Columns.Add("S_Name", GetType(String))
        dtServers.Columns.Add("S_OS", GetType(String))
        dtServers.Columns.Add("S_Model", GetType(String))
        ' S_RAM and S_CPUCount are Integer columns, so a value such as "16" is converted on
        ' assignment but non-numeric text raises an exception when the row field is set.
        dtServers.Columns.Add("S_RAM", GetType(Integer))
        dtServers.Columns.Add("S_CPU", GetType(String))
        dtServers.Columns.Add("S_CPUCount", GetType(Integer))
        dtServers.Columns.Add("S_IP", GetType(String))
        dsServers.Tables.Add(dtServers)
    End Sub

    ''' <summary>
    ''' Builds a one-column table that holds only server names, so matching against Servers must be
    ''' done by S_Name, not by S_ID.
    ''' </summary>
    Sub subBuildServersToDeleteDS()
        Dim dtServersToDelete As New DataTable("ServersToDelete")

        dtServersToDelete.Columns.Add("STD_Name", GetType(String))
        dsServersToDelete.Tables.Add(dtServersToDelete)
    End Sub

    ''' <summary>
    ''' Builds the Roles table. SR_S_ID carries a server's S_ID, and with no key a server can have
    ''' several role rows, one per role, environment and suite.
    ''' </summary>
    Sub subBuildRolesDS()
        Dim dtRoles As New DataTable("Roles")

        dtRoles.Columns.Add("SR_S_ID", GetType(Integer))
        dtRoles.Columns.Add("SR_Role", GetType(String))
        dtRoles.Columns.Add("SR_Env", GetType(String))
        dtRoles.Columns.Add("SR_Suite", GetType(String))
        dsRoles.Tables.Add(dtRoles)
    End Sub

    ''' <summary>
    ''' The table is named "CiAnywhere", not "CiA", so lookups by name in dsCiA.Tables must use that
    ''' name.
    ''' </summary>
    Sub subBuildCiADS()
        Dim dtCiA As New DataTable("CiAnywhere")

        dtCiA.Columns.Add("ANY_ID", GetType(Integer))
        dtCiA.Columns.Add("ANY_Env", GetType(String))
        dtCiA.Columns.Add("ANY_Path", GetType(String))
        dtCiA.Columns.Add("ANY_DefaultSuite", GetType(String))
        dtCiA.Columns.Add("ANY_URL", GetType(String))
        dsCiA.Tables.Add(dtCiA)
    End Sub

    ''' <summary>
    ''' Builds a plain name and value table. Names are not unique, so setting a property twice by
    ''' adding rows leaves two rows and a Select by PropertyName returns both.
    ''' </summary>
    Sub subBuildPropertiesDS()
        Dim dtProps As New DataTable("Properties")

        dtProps.Columns.Add("PropertyName", GetType(String))
        dtProps.Columns.Add("PropertyValue", GetType(String))
        dsProperties.Tables.Add(dtProps)
    End Sub

    ''' <summary>
    ''' The table is named "Printers" although its DataSet is dsPrintersTB. Each row maps one
    ''' database of a suite environment and a name to a printer.
    ''' </summary>
    Sub subBuildPrintersDS()
        Dim dtPrinters As New DataTable("Printers")

        dtPrinters.Columns.Add("P_Suite", GetType(String))
        dtPrinters.Columns.Add("P_Env", GetType(String))
        dtPrinters.Columns.Add("P_Database", GetType(String))
        dtPrinters.Columns.Add("P_Name", GetType(String))
        dtPrinters.Columns.Add("P_Printer", GetType(String))
        dsPrintersTB.Tables.Add(dtPrinters)
    End Sub

    ''' <summary>
    ''' Builds the DBFiles table in dsDBFileSizeTB, one row per file of a database on an SQL
    ''' instance.
    ''' </summary>
    Sub subBuildDBFileSizeDS()
        Dim dtDBFiles As New DataTable("DBFiles")

        dtDBFiles.Columns.Add("DBF_Instance", GetType(String))      'Instance Name
        dtDBFiles.Columns.Add("DBF_Database", GetType(String))      'Database Name
        dtDBFiles.Columns.Add("DBF_Name", GetType(String))          '[name] 
        dtDBFiles.Columns.Add("DBF_Type", GetType(String))          '[type_desc] 
        ' Held as text of the size in megabytes: SQL Server counts file size in 8 KB pages, so
        ' dividing by 128 converts pages to MB, e.g. 1280 pages gives 10.00. Sorting this column
        ' sorts as text, so "9.00" comes after "10.00".
        dtDBFiles.Columns.Add("DBF_Size", GetType(String))          '[CONVERT(DECIMAL (8, 2), SUM([size] / 128.0)] 
        ' The file ID is stored as text, so it compares as a string rather than a number.
        dtDBFiles.Columns.Add("DBF_FileID", GetType(String))        'file_id
        dsDBFileSizeTB.Tables.Add(dtDBFiles)
    End Sub

    ''' <summary>
    ''' Builds a two-column code and description table in dsValidate.
    ''' </summary>
    Sub subBuildValidateDS()
        'this DS is used for dsProTools and only contains V_Code and V_Description
        'Is only used as a concept and reference here.
        Dim dtValidate As New DataTable("Validation")

        dtValidate.Columns.Add("V_Code", GetType(String))
        dtValidate.Columns.Add("V_Description", GetType(String))
        dsValidate.Tables.Add(dtValidate)
    End Sub

    ''' <summary>
    ''' Builds the IISSettings table with one row per environment. Every value, including interval
    ''' and queue length, is text, so no numeric or Boolean checking happens on assignment.
    ''' </summary>
    Sub subBuildIISSettingsDS()
        Dim dtIISSettings As New DataTable("IISSettings")

        dtIISSettings.Columns.Add("I_Env", GetType(String))
        dtIISSettings.Columns.Add("I_PoolQueueLength", GetType(String))
        dtIISSettings.Columns.Add("I_PoolRecyclingRegularTimeInterval", GetType(String))
        dtIISSettings.Columns.Add("I_PoolStartMode", GetType(String))
        dtIISSettings.Columns.Add("I_PoolIdleTimeoutAction", GetType(String))
        dtIISSettings.Columns.Add("I_PreloadEnabled", GetType(String))

        dsIISSettings.Tables.Add(dtIISSettings)
    End Sub

    ''' <summary>
    ''' Builds the DPQueues table. Its columns, not the SQL column list below, define what a row
    ''' holds, so rows filled from that query must be mapped by hand to these names.
    ''' </summary>
    Sub subBuildDPQueuesDS()
        Dim dtDPQueues As New DataTable("DPQueues")

        '[ShortCode] AS[Env], [Suite], [DatabaseName] AS [Database], [Username], [Password], [QueueName], [QueueDescription]  
        'FROM[DataPackagesDetails] LEFT JOIN[DataPackageQueues] ON[DataPackagesDetails].[QueueID] = [DataPackageQueues].[QueueID]
        dtDPQueues.Columns.Add("DP_Env", GetType(String))
        dtDPQueues.Columns.Add("DP_Suite", GetType(String))
        dtDPQueues.Columns.Add("DP_Server", GetType(String))               'Server Name
        dtDPQueues.Columns.Add("DP_Service_Account", GetType(String))
        dtDPQueues.Columns.Add("DP_Database", GetType(String))
        dtDPQueues.Columns.Add("DP_Name", GetType(String))
        dtDPQueues.Columns.Add("DP_Queue", GetType(String))
        dtDPQueues.Columns.Add("DP_Processor", GetType(String))     'use this column for the "s_OS" column
        dsDPQueues.Tables.Add(dtDPQueues)
    End Sub

    ''' <summary>
    ''' The table is named "DPSelectedEnvs" although its DataSet is dsSelectedEnvironments, so code
    ''' that fetches it by name must use "DPSelectedEnvs".
    ''' </summary>
    Sub subBuildSelectEnvsDS()
        Dim dtSelectEnvs As New DataTable("DPSelectedEnvs")

        dtSelectEnvs.Columns.Add("SE_Env", GetType(String))
        ' One row per environment with a Boolean selection flag. Selected environments can be
        ' taken with Select("SE_Selected = True").
        dtSelectEnvs.Columns.Add("SE_Selected", GetType(Boolean))

        dsSelectedEnvironments.Tables.Add(dtSelectEnvs)
    End Sub

    'new DS
    Sub subBuildT1ConnectDS()
        ' Builds the T1Connect table holding one mailbox's send and receive settings per
        ' environment and database.
        Dim dtT1Connect As New DataTable("T1Connect")
        'also create some summary info about this - field info
        'T1_Env{DP},T1_Database{ECM_Default},T1_MailboxUsername,T1_MailboxAddress,T1_MailboxDisplayName
        'T1_SMTPHost,T1_SMTPPort,T1_EnableSSLSend,T1_EnableAuthSend,
        'T1_POP3Host,T1_POP3Port,T1_IMAPHost,T1_IMAPPort,T1_EnableSSLReceive,T1_EnableAuthReceive
        dtT1Connect.Columns.Add("T1_Env", GetType(String))
        dtT1Connect.Columns.Add("T1_Database", GetType(String))
        dtT1Connect.Columns.Add("T1_MailboxUsername", GetType(String))
        dtT1Connect.Columns.Add("T1_MailboxAddress", GetType(String))
        dtT1Connect.Columns.Add("T1_MailboxDisplayName", GetType(String))
        dtT1Connect.Columns.Add("T1_SMTPHost", GetType(String))
        ' Port numbers are kept as text, so they need parsing before use as integers, and a value
        ' such as "abc" is accepted by the table.
        dtT1Connect.Columns.Add("T1_SMTPPort", GetType(String))
        ' The Enable flags are Char columns, so each holds a single character. A one-character
        ' string such as "Y" converts on assignment, while a longer string such as "Yes" is
        ' rejected with an exception.
        dtT1Connect.Columns.Add("T1_EnableSSLSend", GetType(Char))
        dtT1Connect.Columns.Add("T1_EnableAuthSend", GetType(Char))
        dtT1Connect.Columns.Add("T1_POP3Host", GetType(String))
        dtT1Connect.Columns.Add("T1_POP3Port", GetType(String))
        dtT1Connect.Columns.Add("T1_IMAPHost", GetType(String))
        dtT1Connect.Columns.Add("T1_IMAPPort", GetType(String))
        dtT1Connect.Columns.Add("T1_EnableSSLReceive", GetType(Char))
        dtT1Connect.Columns.Add("T1_EnableAuthReceive", GetType(Char))
        dsT1Connect.Tables.Add(dtT1Connect)
    End Sub

    ''' <summary>
    ''' Builds a table with a single Integer column for holding a count.
    ''' </summary>
    Sub subBuildTableCountDS()
        Dim dtTableCount As New DataTable("TableCount")

        dtTableCount.Columns.Add("TableCount", GetType(Integer))
        dsTableCount.Tables.Add(dtTableCount)
    End Sub

    ''' <summary>
    ''' Builds the ServerFolder table, one row per directory code of a database in a suite
    ''' environment, with its path and whether it is shared or local.
    ''' </summary>
    Sub subBuildServerFolderDS()
        Dim dtServerFolder As New DataTable("ServerFolder")

        dtServerFolder.Columns.Add("SF_Env", GetType(String))           'Env
        dtServerFolder.Columns.Add("SF_Suite", GetType(String))         'Short Suite
        dtServerFolder.Columns.Add("SF_Database", GetType(String))      'DB Name (Default value)
        dtServerFolder.Columns.Add("SF_DirCode", GetType(String))       'DirCode (eg ECMHome)
        dtServerFolder.Columns.Add("SF_DirPath", GetType(String))       'DirPath
        dtServerFolder.Columns.Add("SF_DirType", GetType(String))       'DirType:Shared:Local


        dsServerFolders.Tables.Add(dtServerFolder)
    End Sub

    ''' <summary>
    ''' Builds the SingleConfig table linking an environment, suite and database to one config name,
    ''' all as text.
    ''' </summary>
    Sub subBuildSingleConfigDS()
        Dim dtSingleConfig As New DataTable("SingleConfig")

        dtSingleConfig.Columns.Add("SC_Env", GetType(String))           'Env
        dtSingleConfig.Columns.Add("SC_Suite", GetType(String))         'Short Suite
        dtSingleConfig.Columns.Add("SC_Database", GetType(String))      'DB Name (Default value)
        dtSingleConfig.Columns.Add("SC_Config", GetType(String))        'Config Name

        dsSingleConfig.Tables.Add(dtSingleConfig)
    End Sub

    ''' <summary>
    ''' Builds the table named "ECM" in dsECMConfigs. The columns added below, not the SQL listing,
    ''' set what rows hold: 14 columns ending at ECM_TempRenderingLocation, with the Zope home
    ''' column named ECM_ECMZopeHome.
    ''' </summary>
    Sub subBuildECMConfigsDS()
        Dim dtECMConfigs As New DataTable("ECM")

        '[ECM_CONF_ID] INT IDENTITY (1, 1) NOT NULL,
        '[ECM_SE_ID] INT NULL,
        '[ECM_Suite] VARCHAR(8) NULL,
        '[ECM_Env] VARCHAR(30) NULL,
        '[ECM_ConfigName] VARCHAR(MAX) NULL,
        '[ECM_DASServerPassword] VARCHAR(50) NULL,
        '[ECM_DASServerURL] VARCHAR(MAX) NULL,
        '[ECM_ECMProxyHome] VARCHAR(MAX) NULL,
        '[ECM_ECMZopeCMHome] VARCHAR(MAX) NULL,
        '[ECM_ECMZopeServiceUser] VARCHAR(50) NULL,
        '[ECM_URLForMasterSpellingServer] VARCHAR(MAX) NULL,
        '[ECM_NetworkServerDrive] VARCHAR(MAX) NULL,
        '[ECM_RenderingURL] VARCHAR(MAX) NULL,
        '[ECM_TempRenderingLocation] VARCHAR(MAX) NULL,
        '[ECM_UseDPSharedCMFolder] BIT NULL,

        dtECMConfigs.Columns.Add("ECM_CONF_ID", GetType(Integer))               'SuiteEnvConfig ID
        dtECMConfigs.Columns.Add("ECM_SE_ID", GetType(Integer))                'SuiteEnvironment ID
        dtECMConfigs.Columns.Add("ECM_Suite", GetType(String))
        dtECMConfigs.Columns.Add("ECM_Env", GetType(String))
        dtECMConfigs.Columns.Add("ECM_ConfigName", GetType(String))
        ' The DAS server password is kept as plain text in the row, like the other password
        ' columns in this module.
        dtECMConfigs.Columns.Add("ECM_DASServerPassword", GetType(String))
        dtECMConfigs.Columns.Add("ECM_DASServerURL", GetType(String))
        dtECMConfigs.Columns.Add("ECM_ECMProxyHome", GetType(String))
        dtECMConfigs.Columns.Add("ECM_ECMZopeHome", GetType(String))
        dtECMConfigs.Columns.Add("ECM_ECMZopeServiceUser", GetType(String))
        dtECMConfigs.Columns.Add("ECM_URLForMasterSpellingServer", GetType(String))
        dtECMConfigs.Columns.Add("ECM_NetworkServerDrive", GetType(String))
        dtECMConfigs.Columns.Add("ECM_RenderingURL", GetType(String))
        dtECMConfigs.Columns.Add("ECM_TempRenderingLocation", GetType(String))
        dsECMConfigs.Tables.Add(dtECMConfigs)
    End Sub
#End Region

End Module
