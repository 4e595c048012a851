''' <summary>
''' Keeps T-SQL query text in public strings. Most of the strings are fixed when declared. Three
''' subs rebuild the instance, database and gA1DBDatabase queries from the selection globals,
''' doubling single quotes so names stay inside their literals, so each sub must run after those
''' globals are set. sqlTableExists is formatted once, when the module initialises, from
''' gTableName's value at that moment. Compatibility takes the ProductVersion text before its first
''' dot and multiplies by ten, so 15.0.2000.5 gives 150. File size counts 8 KB pages, so dividing by
''' 128 gives megabytes.
''' </summary>
Module modSQL
    Public sqlDatabaseDetails, sqlArcDatabaseDetails, sqlInstanceDetails As String
    Public sqlPrinters As String = "select PRT_NAME as 'name', PRT_DESCR as 'description', PHYSICAL_NAME as 'printer', ALT_PHYSICAL_NAME as 'alternate' from tbprt_printer_ctl where ENABLED_IND = 'Y'"
    Public sqlDPQueues As String = "select NETWORK_ADDR as 'ServerName', TBDPS_SVR_CTL.SERVER_NAME as 'DPName', QUEUE_NAME as 'Queue', DP_ID as 'Processor' " & vbCrLf &
        "FROM TBDPS_SVR_DP, TBDPS_SVR_CTL " & vbCrLf &
        "where TBDPS_SVR_DP.SERVER_NAME = TBDPS_SVR_CTL.SERVER_NAME " & vbCrLf &
        "and NETWORK_ADDR <> '' "
    Public sqlT1Connect As String = "select MAILBOX_USERNAME as 'T1_MailboxUsername', MAILBOX_ADDRESS as 'T1_MailboxAddress', MAILBOX_DISPLAY_NAME as 'T1_MailboxDisplayName', SMTP_HOST as 'T1_SMTPHost', SMTP_PORT as 'T1_SMTPPort', ENABLE_SSL_SEND as 'T1_EnableSSLSend', ENABLE_AUTH_SEND as 'T1_EnableAuthSend', POP3_HOST as 'T1_POP3Host', POP3_PORT as 'T1_POP3Port', IMAP4_HOST as 'T1_IMAPHost', IMAP4_PORT as 'T1_IMAPPort', ENABLE_SSL_RECEIVE as 'T1_EnableSSLReceive', ENABLE_AUTH_RECEIVE as 'T1_EnableAuthReceive' from TBCCT_PARAMS "
    Public sqlTableExists As String = String.Format("select count(*) as 'TableCount' from sys.tables where name = '{0}'", gTableName)
    Public sqlServerFolders As String = " SELECT DIR_CODE as 'SF_DirCode', DIR_PATH as 'SF_DirPath', SYSTEM_FLAG as 'SF_DirType' FROM F1_DIRCD_CTL"
    Public sqlDBFileSize As String = "select physical_name as 'name', type_desc as 'type', size/128 as 'size', file_id as 'fileid' from sys.database_files order by type_desc desc"
    Public sqlRenderingURL As String = "select settingvalue as 'ECM_RenderURL' from usetting where settingid in (select settingid from setting where description ='URL for the rendering server')"
    Public sqlRenderingLocation As String = "select localname as 'ECM_RenderLocation'" & ChrW(160) & " from drive" & ChrW(160) & " where sharename ='Temp Print Location'"
    Public sqlECMTableExist As String = "SELECT count(*) as 'tableCount' FROM sys.tables WHERE name = 'usetting' AND type = 'U'"
    Public Sub subSetInstanceDetails()
        Dim sql As String
        sql = "Select '{0}' as 'Env','{1}' as 'Suite','{2}' as 'InstanceOrAlias'," &
            "SERVERPROPERTY('ServerName') as 'ServerName', SERVERPROPERTY('ComputerNamePhysicalNetBIOS') as 'PhysicalServer'," &
            " SUBSTRING(@@VERSION, 0, CHARINDEX('-',@@VERSION)) as 'InstanceType', " &
            " SERVERPROPERTY('ProductLevel') as 'InstanceSP', SERVERPROPERTY('Collation') as 'InstanceCollation'" &
            ", CONVERT(tinyint, SUBSTRING(CONVERT(nvarchar(128), SERVERPROPERTY('ProductVersion')),0, CHARINDEX('.' , CONVERT(nvarchar(128), SERVERPROPERTY('ProductVersion'))))) * 10 as 'Compatibility'" &
            ", SERVERPROPERTY('ProductVersion') as 'Version', a.value as MemoryInMB" &
            " FROM sys.configurations a WHERE name like 'max server memory%'"
        sqlInstanceDetails = String.Format(sql, Replace(gSelectedEnvName, "'", "''"), Replace(gSelectedSuiteName, "'", "''"), Replace(gInstanceOrAliasName, "'", "''"))
    End Sub
    Public Sub subSetDBDetails()
        Dim str As String
        str = "select SERVERPROPERTY('ServerName') as 'ServerName', name as 'database', '{0}' as 'Env', '{1}' as 'Suite', '{2}' as 'SystemID', '{3}' as 'InstanceOrAlias',compatibility_level as 'compat', collation_name as 'collation', is_read_committed_snapshot_on as 'snapshot', recovery_model_desc as 'recovery', is_auto_create_stats_on as 'autocreatestats', is_auto_update_stats_on as 'autoupdatestats', is_ansi_nulls_on as 'ansinull', is_fulltext_enabled as 'fulltext' from sys.databases where name = '{4}'"
        sqlDatabaseDetails = String.Format(str, Replace(gSelectedEnvName, "'", "''"), Replace(gSelectedSuiteName, "'", "''"), gSystemID, Replace(gInstanceOrAliasName, "'", "''"), Replace(gTBDBDatabase.Trim, "'", "''"))
    End Sub
    Public Sub subSetArcDetails()
        Dim str As String
        str = "select SERVERPROPERTY('ServerName') as 'ServerName', name as 'database', '{0}' as 'Env', '{1}' as 'Suite', '{2}' as 'InstanceOrAlias',compatibility_level as 'compat', collation_name as 'collation', is_read_committed_snapshot_on as 'snapshot', recovery_model_desc as 'recovery', is_auto_create_stats_on as 'autocreatestats', is_auto_update_stats_on as 'autoupdatestats', is_ansi_nulls_on as 'ansinull', is_fulltext_enabled as 'fulltext' from sys.databases where name = '{3}'"
        sqlArcDatabaseDetails = String.Format(str, Replace(gSelectedEnvName, "'", "''"), Replace(gSelectedSuiteName, "'", "''"), Replace(gInstanceOrAliasName, "'", "''"), Replace(gA1DBDatabase.Trim, "'", "''"))
    End Sub
End Module
