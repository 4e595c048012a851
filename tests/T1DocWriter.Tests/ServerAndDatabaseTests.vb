Imports System.Net

<Collection("Program")>
Public Class ServerAndDatabaseTests
    Private ReadOnly fx As ProgramFixture

    Public Sub New(fixture As ProgramFixture)
        fx = fixture
    End Sub

    Private Shared Function Rows(ds As DataSet, ParamArray cols As String()) As String()
        Return ds.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", cols.Select(Function(c) r(c).ToString))).ToArray()
    End Function

    <Fact>
    Public Sub DatabaseLoadStepsFillTheDataSetsFromTheInstance()
        fx.Run(
            Sub()
            Dim host = Environment.MachineName
            Assert.Equal({"PROD|CES|localhost|" & host & "|" & host & "|Microsoft SQL Server 2016 (SP2) (KB4052908) |SP2|Latin1_General_CI_AS|130|13.0.5026.0|2147483647"},
                Rows(dsDBInstance, "Env", "Suite", "InstanceOrAlias", "ServerName", "PhysicalServer", "InstanceType", "InstanceSP", "InstanceCollation", "Compatibility", "Version", "MemoryInMB"))
            Assert.Equal({"T1PROD|PROD|CES|TB|130|Latin1_General_CI_AS|True|FULL|True", "T1TEST|TEST|CES|TB|130|Latin1_General_CI_AS|True|SIMPLE|True",
                          "ECMPROD|PROD|ECM|TB|120|SQL_Latin1_General_CP1_CI_AS|True|FULL|True", "T1ARC|PROD|CES|A1|130|Latin1_General_CI_AS|True|SIMPLE|False"},
                Rows(dsDBDatabase, "database", "Env", "Suite", "SystemID", "compat", "collation", "snapshot", "recovery", "fulltext"))
            ' Enabled printers of the TB databases only.
            Assert.Equal({"PROD|T1PROD|FINANCE|\\localhost\FIN-LASER-01", "PROD|T1PROD|PAYROLL|\\localhost\PAY-MICR", "TEST|T1TEST|TESTPRT|\\localhost\TEST-LASER"},
                Rows(dsPrintersTB, "P_Env", "P_Database", "P_Name", "P_Printer"))
            ' TB databases, then the archive; pages / 128 = MB.
            Assert.Equal({"T1PROD|D:\MSSQL\DATA\T1PROD.mdf|ROWS|10000|1", "T1PROD|D:\MSSQL\DATA\T1PROD_2.ndf|ROWS|5000|3", "T1PROD|L:\MSSQL\LOG\T1PROD_log.ldf|LOG|2000|2",
                          "T1TEST|D:\MSSQL\DATA\T1TEST.mdf|ROWS|5000|1", "T1TEST|L:\MSSQL\LOG\T1TEST_log.ldf|LOG|200|2",
                          "ECMPROD|E:\MSSQL\DATA\ECMPROD.mdf|ROWS|2500|1", "ECMPROD|E:\MSSQL\LOG\ECMPROD_log.ldf|LOG|250|2",
                          "T1ARC|D:\MSSQL\DATA\T1ARC.mdf|ROWS|3000|1", "T1ARC|L:\MSSQL\LOG\T1ARC_log.ldf|LOG|100|2"},
                Rows(dsDBFileSizeTB, "DBF_Database", "DBF_Name", "DBF_Type", "DBF_Size", "DBF_FileID"))
            Assert.Empty(dsDBFileSize.Tables(0).Rows)
            ' DP servers without a network address are left out.
            Assert.Equal({"PROD|T1PROD|localhost|DPPROD1|DEFAULT|1|CORP\svc_t1dp_prod", "PROD|T1PROD|localhost|DPPROD1|REPORTS|2|CORP\svc_t1dp_prod",
                          "PROD|T1PROD|localhost|DPPROD2|BATCH|1|CORP\svc_t1dp_prod", "TEST|T1TEST|localhost|DPTEST1|DEFAULT|1|TESTLAB\svc_t1dp_test"},
                Rows(dsDPQueues, "DP_Env", "DP_Database", "DP_Server", "DP_Name", "DP_Queue", "DP_Processor", "DP_Service_Account"))
            ' Only CiAnywhere PROD's default suite (CES) is read.
            Assert.Equal({"PROD|T1PROD|t1connect|t1connect@prod.example.com|T1 Connect PROD|smtp.example.com|587|Y|Y|pop.example.com|995|imap.example.com|993|Y|Y"},
                Rows(dsT1Connect, "T1_Env", "T1_Database", "T1_MailboxUsername", "T1_MailboxAddress", "T1_MailboxDisplayName", "T1_SMTPHost", "T1_SMTPPort", "T1_EnableSSLSend",
                     "T1_EnableAuthSend", "T1_POP3Host", "T1_POP3Port", "T1_IMAPHost", "T1_IMAPPort", "T1_EnableSSLReceive", "T1_EnableAuthReceive"))
            Assert.Equal({"T1PROD|DATA|\\localhost\T1Data\PROD|Data", "T1PROD|CUSTOM|D:\TechOne\PROD\Custom|Custom", "T1PROD|SYSTEM|Y:\TechOne\PROD\System|System",
                          "T1PROD|REPORTS|..\Reports|", "T1PROD|TEMP|D:\TechOne\PROD\..\Temp|Custom", "T1PROD|EXPORT|\\localhost\Exports\PROD|", "T1PROD|WORK|Work|",
                          "T1TEST|DATA|\\localhost\T1Data\TEST|Data", "T1TEST|CUSTOM|D:\TechOne\TEST\Custom|Custom", "T1TEST|REPORTS|..\..\Reports|", "ECMPROD|ECMDATA|E:\ECM\Data|Data"},
                Rows(dsServerFolders, "SF_Database", "SF_DirCode", "SF_DirPath", "SF_DirType"))
            Assert.Equal({"PROD|Live|http://localhost:8080/Rendering|E:\ECM\TempPrint"}, Rows(dsECMConfigs, "ECM_Env", "ECM_ConfigName", "ECM_RenderingURL", "ECM_TempRenderingLocation"))
            ' The seed's database findings reach the validation notes.
            Dim notes = Rows(dsValidate, "V_Description")
            Assert.Contains("The ECMPROD compatibility level is at 120. It should be raised to 130.", notes)
            Assert.Contains("The database T1ARC is not set to FULL Recovery Model. (Only Prod databases are checked for this setting)", notes)
            Assert.Contains("The localhost Max Memory is greater than the avilable memory on the server. SQL Server Max Memory should be at least 2GB less than physical memory on the server.", notes)
            Assert.DoesNotContain(notes, Function(n) n.Contains("T1PROD") OrElse n.Contains("T1TEST"))
            End Sub)
    End Sub

    <Fact>
    Public Sub WrongPasswordShowsTheServersMessageAndReturnsFalse()
        fx.Run(
            Sub()
            Dim ok As Boolean = True
            Dim ds As New DataSet
            Dim messages = UI.Said(Sub() ok = Functions.funLoadDataSet(sqlPrinters, ds, setConnectionString("localhost", "t1prod", "Wrong#Pass"), "SQLSERV"))
            Assert.False(ok)
            ' Mono's SqlException.Message repeats the server's error after its own first line.
            Assert.StartsWith("Login failed for user 't1prod'.", Assert.Single(messages))
            Assert.Empty(ds.Tables)
            End Sub)
    End Sub

    ''' <summary>Runs subGetComputerSettings on the given server names as a fresh load has them, then check; restores the servers.</summary>
    Private Sub CheckServers(names As String(), check As Action)
        fx.Run(
            Sub()
            Dim servers = dsServers.Tables(0), validate = dsValidate.Tables(0)
            Dim noteCount = validate.Rows.Count
            Try
                UI.WithoutRows({servers, dsServersToDelete.Tables(0)},
                    Sub()
                        For i = 0 To names.Length - 1
                            Dim r = servers.NewRow()
                            r("S_ID") = i + 1
                            r("S_Name") = names(i)
                            servers.Rows.Add(r)
                        Next
                        ReadEASConfig.subGetComputerSettings()
                        check()
                    End Sub)
            Finally
                Do While validate.Rows.Count > noteCount
                    validate.Rows.RemoveAt(noteCount)
                Loop
            End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub ServerChecksFillThisMachinesHardware()
        Dim os = File.ReadLines("/etc/os-release").First(Function(l) l.StartsWith("PRETTY_NAME=")).Substring(12).Trim(""""c)
        Dim kb = CLng(Text.RegularExpressions.Regex.Match(File.ReadAllText("/proc/meminfo"), "MemTotal:\s*(\d+)").Groups(1).Value)
        Dim cpu = File.ReadLines("/proc/cpuinfo").Where(Function(l) l.StartsWith("model name")).Select(Function(l) l.Split({":"c}, 2)(1).Trim()).DefaultIfEmpty("").Last()
        Dim ours = NetworkInformation.NetworkInterface.GetAllNetworkInterfaces().SelectMany(Function(i) i.GetIPProperties().UnicastAddresses).Select(Function(u) u.Address.ToString()).ToList()
        CheckServers({"localhost", Environment.MachineName},
            Sub()
                Assert.Equal(2, dsServers.Tables(0).Rows.Count)
                For Each r As DataRow In dsServers.Tables(0).Rows
                    Assert.Equal(os & " ", r("S_OS"))
                    Assert.Equal(CInt(kb / 1024 ^ 2), r("S_RAM"))
                    Assert.Equal(Environment.ProcessorCount, r("S_CPUCount"))
                    Assert.Equal(cpu, r("S_CPU"))
                    Assert.False(IsDBNull(r("S_Model")))
                    ' IPv4 addresses of this machine's interfaces, each after a space.
                    Dim ips = r("S_IP").ToString.Split(" "c)
                    Assert.True(ips.Length > 1 AndAlso ips(0) = "", r("S_IP").ToString)
                    Assert.All(ips.Skip(1), Sub(ip) Assert.True(ours.Contains(ip) AndAlso IPAddress.Parse(ip).AddressFamily = Sockets.AddressFamily.InterNetwork, ip))
                Next
                Assert.Empty(dsServersToDelete.Tables(0).Rows)
            End Sub)
    End Sub

    <Fact>
    Public Sub UnresolvableServerIsRemovedAndRefusingServerIsMarkedAccessDenied()
        ' Another name of this machine (it answers the ping) that WMI does not take as this machine.
        Dim accepted = {"localhost", Environment.MachineName, Dns.GetHostName()}
        Dim resolves = Function(n As String)
                           Try
                               Return Dns.GetHostAddresses(n).All(Function(a) IPAddress.IsLoopback(a))
                           Catch ex As Sockets.SocketException
                               Return False
                           End Try
                       End Function
        Dim refusing = File.ReadLines("/etc/hosts").Select(Function(l) l.Split("#"c)(0).Split({" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)) _
            .Where(Function(p) p.Length > 1 AndAlso IPAddress.TryParse(p(0), Nothing) AndAlso IPAddress.IsLoopback(IPAddress.Parse(p(0)))) _
            .SelectMany(Function(p) p.Skip(1)).FirstOrDefault(Function(n) Not accepted.Contains(n, StringComparer.OrdinalIgnoreCase) AndAlso resolves(n))
        Assert.True(refusing IsNot Nothing, "/etc/hosts has no other loopback name for this machine")
        CheckServers({"nosuchserver.invalid", "localhost", refusing},
            Sub()
                Assert.Equal({"localhost", refusing}, Rows(dsServers, "S_Name"))
                Assert.Equal({"nosuchserver.invalid"}, Rows(dsServersToDelete, "STD_Name"))
                Assert.NotEqual("Access denied", dsServers.Tables(0).Rows(0)("S_OS"))
                Assert.Equal({refusing & "|Access denied|0|0|0|0.0.0.0|Unknown"}, Rows(dsServers, "S_Name", "S_OS", "S_RAM", "S_CPU", "S_CPUCount", "S_IP", "S_Model").Skip(1))
                Assert.Equal({"Could not retrieve details for server " & refusing & ". Details will have to be entered into the document manually."},
                    Rows(dsValidate, "V_Description").Where(Function(n) n.Contains(refusing)))
            End Sub)
    End Sub
End Class
