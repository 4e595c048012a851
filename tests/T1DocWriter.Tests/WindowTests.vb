Imports System.Drawing
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

<Collection("Program")>
Public Class WindowTests
    Private ReadOnly fx As ProgramFixture

    Public Sub New(fixture As ProgramFixture)
        fx = fixture
    End Sub

    ''' <summary>Focuses the first row whose field equals value, as a click on it does.</summary>
    Private Shared Sub Focus(gc As GridControl, gv As GridView, field As String, value As String)
        Dim g = CType(gc.Controls(0), DataGridView)
        Dim i = Enumerable.Range(0, gv.RowCount).First(Function(r) gv.GetRowCellValue(r, field).ToString = value)
        g.CurrentCell = g.Rows(i).Cells(0)
        Assert.Equal(i, gv.FocusedRowHandle)
    End Sub

    ''' <summary>Runs body with the main grid's suite/environment row focused, then focuses the first row again.</summary>
    Private Sub OnMainRow(suite As String, env As String, body As Action)
        Dim gv = fx.Main.gvCodesets, g = CType(fx.Main.gcCodesets.Controls(0), DataGridView)
        Try
            g.CurrentCell = g.Rows(Enumerable.Range(0, gv.RowCount).First(Function(r) gv.GetRowCellValue(r, "SE_Suite") = suite AndAlso gv.GetRowCellValue(r, "SE_Env") = env)).Cells(0)
            body()
        Finally
            g.CurrentCell = g.Rows(0).Cells(0)
        End Try
    End Sub

    ''' <summary>The grid's rows as shown: the given fields joined by spaces.</summary>
    Private Shared Function Rows(gv As GridView, ParamArray fields() As String) As String()
        Return Enumerable.Range(0, gv.RowCount).Select(Function(r) String.Join(" ", fields.Select(Function(f) gv.GetRowCellValue(r, f)))).ToArray()
    End Function

    ''' <summary>A property grid's rows as "Name=Value".</summary>
    Private Shared Function Props(gv As GridView) As String()
        Return Enumerable.Range(0, gv.RowCount).Select(Function(r) CStr(gv.GetRowCellValue(r, "PropertyName")) & "=" & CStr(gv.GetRowCellValue(r, "PropertyValue"))).ToArray()
    End Function

    ''' <summary>The property rows whose value cell the window's CustomDrawCell paints, as "Name: Colour".</summary>
    Private Shared Function Highlights(gc As GridControl, gv As GridView) As String()
        Dim found As New SortedSet(Of String)
        Dim h As EventHandler(Of RowCellCustomDrawEventArgs) =
            Sub(s, e)
                Dim c = e.Appearance.BackColor
                If e.Column.FieldName = "PropertyValue" AndAlso (c = Color.LightSalmon OrElse c = Color.LightYellow) Then found.Add(gv.GetRowCellValue(e.RowHandle, "PropertyName") & ": " & c.Name)
            End Sub
        AddHandler gv.CustomDrawCell, h
        Try
            For Each row As DataGridViewRow In CType(gc.Controls(0), DataGridView).Rows
                For Each cell As DataGridViewCell In row.Cells
                    Dim shown = cell.FormattedValue
                Next
            Next
        Finally
            RemoveHandler gv.CustomDrawCell, h
        End Try
        Return found.ToArray()
    End Function

    <Fact>
    Public Sub EnvironmentPropertiesShowTheFocusedRow()
        fx.Run(Sub() OnMainRow("CES", "PROD", Sub()
            UI.Open(Of EnvProperties)(Sub() fx.Main.butProperties.PerformClick(),
                Sub(f)
                    Assert.Equal("Properties - CES PROD", f.Text)
                    Assert.Equal({"Suite=CES", "Environment=PROD", "Software Version=4.8.2.1204", "Path=tests/data/CES/PROD",
                        "Data Folder=D:\T1\Data\CES\PROD", "Custom Folder=D:\T1\Custom\CES\PROD", "System Folder=",
                        "Smart Client URI Folder=http://localhost/T1PROD/smartclient/", "SmartClient Mail Transport=SMTP",
                        "SmartClient SMTP Server=localhost", "Server Mail Transport=SMTP", "Server SMTP Server=localhost",
                        "Integrated Windows Authentication=True", "Valid Domains=CORP", "Enable Direct Upgrade=True",
                        "Enable Package Finalise Schema Update=True", "CPR Uri=http://localhost/T1PROD/cpr/", "CPR Timeout=30"}, Props(f.gvEnvProperties))
                    Assert.Empty(Highlights(f.gcEnvProperties, f.gvEnvProperties))
                End Sub)
        End Sub))
    End Sub

    <Fact>
    Public Sub ConfigurationsLeadToPropertiesAndTheDatabaseConnectorWindows()
        fx.Run(Sub() OnMainRow("CES", "PROD", Sub()
            UI.Open(Of frmConfigs)(Sub() fx.Main.butConfigs.PerformClick(),
                Sub(fc)
                    Assert.Equal({"Live", "Live NTier"}, Rows(fc.gvConfigs, "SEC_ConfigName"))
                    Focus(fc.gcConfigs, fc.gvConfigs, "SEC_ConfigName", "Live")
                    UI.Open(Of ConfigProperties)(Sub() fc.butProperties.PerformClick(),
                        Sub(f) Assert.Equal({"Configuration Name=Live", "Has Multiple Databases=True", "Show Domain Combo=True",
                            "Schema Version Check Mode=Full", "Allow DB Utilities Auto Logon=False", "CPR Product Set=CES-PR", "N-Tier=False",
                            "CPR PR=True", "CPR ECR=False", "CiAnywhere URL=http://localhost/CiA/PROD/"}, Props(f.gvConfigProperties)))
                    UI.Open(Of frmDatabaseConnectors)(Sub() fc.butDataConnectors.PerformClick(),
                        Sub(d)
                            Assert.Equal("Database Connectors - Live", d.Text)
                            Assert.Equal({"TB T1PROD localhost", "A1 T1ARC localhost", "P1 PRPROD localhost"}, Rows(d.gvConnectors, "DB_SystemID", "DB_Name", "DB_Instance"))
                            Assert.True(d.butArchiving.Visible)
                            Assert.True(d.checkUnique.Enabled)
                            UI.Open(Of InstanceProperties)(Sub() d.butInstances.PerformClick(),
                                Sub(f)
                                    Dim inst = dsDBInstance.Tables(0).Rows(0)
                                    Assert.Equal({"Instance Name=LOCALHOST", "Server Name=" & inst("PhysicalServer").ToString.ToUpper, "Version=" & inst("InstanceType").ToString,
                                        "Service Pack=SP2", "Collation=Latin1_General_CI_AS", "Compatibility=130", "Version Number=13.0.5026.0",
                                        "Maximum Memory (MB)=2147483647"}, Props(f.gvInstanceProperties))
                                End Sub)
                            UI.Open(Of DatabaseProperties)(Sub() d.butDataConnectors.PerformClick(),
                                Sub(f) Assert.Equal({"Instance Name=localhost", "Database=T1PROD", "Database File Size (1)=T1PROD.mdf (ROWS) - 10000 MB",
                                    "Database File Size (3)=T1PROD_2.ndf (ROWS) - 5000 MB", "Database File Size (2)=T1PROD_log.ldf (LOG) - 2000 MB",
                                    "Compatibility=130", "Collation=Latin1_General_CI_AS", "Read Committed Snapshot=True", "Recovery Model=FULL",
                                    "Auto Create Stats=True", "Auto Update Stats=True", "Ansi-Null Default=True", "Full-text Enabled=True"}, Props(f.gvDatabaseProperties)))
                            UI.Open(Of ArcDatabaseProperties)(Sub() d.butArchiving.PerformClick(),
                                Sub(f) Assert.Equal({"Instance Name=localhost", "Database=T1ARC", "Database File Size (1)=T1ARC.mdf (ROWS) - 3000 MB",
                                    "Database File Size (2)=T1ARC_log.ldf (LOG) - 100 MB", "Compatibility=130", "Collation=Latin1_General_CI_AS",
                                    "Read Committed Snapshot=True", "Recovery Model=SIMPLE", "Auto Create Stats=True", "Auto Update Stats=True",
                                    "Ansi-Null Default=True", "Full-text Enabled=False"}, Props(f.gvArcDatabaseProperties)))
                            UI.Open(Of Printers)(Sub() d.butPrinters.PerformClick(),
                                Sub(f) Assert.Equal({"FINANCE \\localhost\FIN-LASER-01", "PAYROLL \\localhost\PAY-MICR"}, Rows(f.gvPrinter, "P_Name", "P_Printer")))
                            UI.Open(Of frmDPServers)(Sub() d.butDPQueues.PerformClick(),
                                Sub(s)
                                    Assert.Equal({"DPPROD1 localhost", "DPPROD2 localhost"}, Rows(s.gvDPServer, "DP_Name", "DP_Server"))
                                    Focus(s.gcDPServer, s.gvDPServer, "DP_Name", "DPPROD1")
                                    UI.Open(Of frmDPQueues)(Sub() s.butDPQueues.PerformClick(),
                                        Sub(q) Assert.Equal({"DEFAULT 1", "REPORTS 2"}, Rows(q.gvDPQueues, "DP_Queue", "DP_Processor")))
                                End Sub)
                            UI.Open(Of frmServerFolders)(Sub() d.butServerFolders.PerformClick(),
                                Sub(f) Assert.Equal({"CUSTOM", "DATA", "EXPORT", "REPORTS", "SYSTEM", "TEMP", "WORK"}, Rows(f.gvServerFolders, "SF_DirCode")))
                        End Sub)
                    ' An archive with the TB database's name but on another instance is still shown as the archive.
                    Dim a1 = dsDatabases.Tables(0).Select("DB_Suite = 'CES' AND DB_Env = 'PROD' AND DB_ConfigName = 'Live' AND DB_SystemID = 'A1'").Single()
                    Dim arc = dsDBDatabase.Tables(0).Select("database = 'T1ARC'")(0)
                    Try
                        a1("DB_Name") = "T1PROD" : a1("DB_Instance") = "localhost,1433" : arc("database") = "T1PROD" : arc("InstanceOrAlias") = "localhost,1433"
                        UI.Open(Of frmDatabaseConnectors)(Sub() fc.butDataConnectors.PerformClick(),
                            Sub(d) UI.Open(Of ArcDatabaseProperties)(Sub() d.butArchiving.PerformClick(),
                                Sub(f) Assert.Equal({"Instance Name=localhost,1433", "Database=T1PROD"}, Props(f.gvArcDatabaseProperties).Take(2))))
                    Finally
                        a1("DB_Name") = "T1ARC" : a1("DB_Instance") = "localhost" : arc("database") = "T1ARC" : arc("InstanceOrAlias") = "localhost"
                    End Try
                End Sub)
        End Sub))
    End Sub

    <Fact>
    Public Sub ServersLeadToPropertiesAndRoles()
        fx.Run(Sub()
            UI.Open(Of frmServers)(Sub() fx.Main.butServers.PerformClick(),
                Sub(f)
                    Assert.Equal(dsServers.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) r("S_Name").ToString), Rows(f.gvServers, "S_Name"))
                    Focus(f.gcServers, f.gvServers, "S_Name", "localhost")
                    Dim s = dsServers.Tables(0).Select("S_Name = 'localhost'")(0)
                    UI.Open(Of ServerProperties)(Sub() f.butInstances.PerformClick(),
                        Sub(p) Assert.Equal({"Operating System=" & s("S_OS"), "Model=" & s("S_Model"), "RAM=" & s("S_RAM") & " GB",
                            "CPU=" & s("S_CPU"), "CPU Core Count=" & s("S_CPUCount"), "IP Address=" & s("S_IP")}, Props(p.gvServerProperties)))
                    UI.Open(Of frmRoles)(Sub() f.butRoles.PerformClick(),
                        Sub(r) Assert.Equal({"DP CES PROD", "NTier CES PROD", "DP CES TEST", "NTier CES TEST", "DP PR PROD", "DP ECM PROD", "CiAnywhereWeb  PROD"},
                            Rows(r.gvRoles, "SR_Role", "SR_Suite", "SR_Env")))
                End Sub)
            ' With every server removed as unreachable the grid is empty, and both buttons open empty windows.
            UI.WithoutRows({dsServers.Tables(0)},
                Sub() UI.Open(Of frmServers)(Sub() fx.Main.butServers.PerformClick(),
                    Sub(f)
                        UI.Open(Of ServerProperties)(Sub() f.butInstances.PerformClick(), Sub(p) Assert.Equal(0, p.gvServerProperties.RowCount))
                        UI.Open(Of frmRoles)(Sub() f.butRoles.PerformClick(), Sub(r) Assert.Equal(0, r.gvRoles.RowCount))
                    End Sub))
        End Sub)
    End Sub

    <Fact>
    Public Sub CiAnywhereLeadsToIisAndT1ConnectOrSaysItIsNotInstalled()
        fx.Run(Sub()
            UI.Open(Of frmCiAnywhere)(Sub() fx.Main.butCiA.PerformClick(),
                Sub(f)
                    Assert.Equal({"PROD tests/data/CiA/PROD CES"}, Rows(f.gvCiAEnvs, "ANY_Env", "ANY_Path", "ANY_DefaultSuite"))
                    UI.Open(Of IISProperties)(Sub() f.butIISSettings.PerformClick(),
                        Sub(p)
                            Assert.Equal("IIS Properties - CiAnywhere - PROD", p.Text)
                            Assert.Equal({"IisApplicationPoolQueueLength=1000", "IisApplicationPoolRecyclingRegularTimeInterval=0", "IisApplicationPoolStartMode=AlwaysRunning",
                                "IisApplicationPoolIdleTimeoutAction=Suspend", "IisApplicationPreloadEnabled=true"}, Props(p.gvIISProperties))
                        End Sub)
                    UI.Open(Of T1Connect)(Sub() f.butT1Connect.PerformClick(),
                        Sub(p) Assert.Equal({"Database=T1PROD", "Mailbox Username=t1connect", "Email Address=t1connect@prod.example.com", "Display Name=T1 Connect PROD",
                            "SMTP Host=smtp.example.com", "SMTP Port=587", "Secure Channel - Send=STARTTLS", "Use Authentication - Send=Y", "POP3 Host=pop.example.com",
                            "POP3 Port=995", "IMAP Host=imap.example.com", "IMAP Port=993", "Secure Channel - Receive=SSL/TLS", "Use Authentication - Receive=Y"}, Props(p.gvConfigProperties)))
                End Sub)
            ' With no series environment loaded the button only says so; the rows are put back after.
            UI.WithoutRows({dsCiA.Tables(0)},
                Sub()
                    Assert.Equal({"CiAnywhere is not installed."}, UI.Said(Sub() fx.Main.butCiA.PerformClick()))
                    Assert.Empty(Application.OpenForms.OfType(Of frmCiAnywhere))
                End Sub)
        End Sub)
    End Sub

    <Fact>
    Public Sub FiltersNarrowTheConnectorAndServerFolderGrids()
        fx.Run(Sub() OnMainRow("PR", "PROD", Sub()
            ' PR PROD's F1 connector shares TB's instance and login, so Unique keeps TB only.
            UI.Open(Of frmConfigs)(Sub() fx.Main.butConfigs.PerformClick(),
                Sub(fc) UI.Open(Of frmDatabaseConnectors)(Sub() fc.butDataConnectors.PerformClick(),
                    Sub(d)
                        Assert.Equal({"TB", "F1"}, Rows(d.gvConnectors, "DB_SystemID"))
                        d.checkUnique.Checked = True
                        Assert.Equal("[DB_CONF_ID] = 4 AND [DB_SystemID] IN ('TB')", d.gvConnectors.ActiveFilterString)
                        Assert.Equal({"TB"}, Rows(d.gvConnectors, "DB_SystemID"))
                        d.checkUnique.Checked = False
                        Assert.Equal({"TB", "F1"}, Rows(d.gvConnectors, "DB_SystemID"))
                    End Sub))
        End Sub))
        fx.Run(Sub() OnMainRow("CES", "PROD", Sub()
            Dim folders = dsServerFolders.Tables(0)
            Dim extra = folders.Rows.Add("PROD", "CES", "T1PROD", "$SHARE", "\\localhost\Share", "")
            Try
                UI.Open(Of frmConfigs)(Sub() fx.Main.butConfigs.PerformClick(),
                    Sub(fc) UI.Open(Of frmDatabaseConnectors)(Sub() fc.butDataConnectors.PerformClick(),
                        Sub(d)
                            ' TB and A1/P1 differ in login, so Unique lists all three.
                            d.checkUnique.Checked = True
                            Assert.Equal({"TB", "A1", "P1"}, Rows(d.gvConnectors, "DB_SystemID"))
                            UI.Open(Of frmServerFolders)(Sub() d.butServerFolders.PerformClick(),
                                Sub(f)
                                    Dim tick = Function(values As Integer())
                                                   For Each item In f.viewCombo.Properties.Items
                                                       item.CheckState = If(values.Contains(CInt(item.Value)), CheckState.Checked, CheckState.Unchecked)
                                                   Next
                                                   f.viewCombo.EditValue = String.Join(", ", values)
                                                   Return Rows(f.gvServerFolders, "SF_DirCode")
                                               End Function
                                    Assert.Equal(8, f.gvServerFolders.RowCount)
                                    Assert.Equal({"$SHARE"}, tick({1}))
                                    Assert.Equal({"CUSTOM", "DATA", "EXPORT", "REPORTS", "SYSTEM", "TEMP", "WORK"}, tick({2}))
                                    Assert.Equal({"CUSTOM", "SYSTEM", "TEMP"}, tick({3}))
                                    Assert.Equal({"$SHARE", "DATA", "EXPORT"}, tick({4}))
                                    Assert.Equal({"REPORTS", "TEMP"}, tick({5}))
                                    Assert.Equal({"CUSTOM", "REPORTS", "SYSTEM", "TEMP"}, tick({3, 5}))
                                    Assert.Empty(tick(New Integer() {}))
                                    Assert.EndsWith("and ( 1 = 2 )", f.gvServerFolders.ActiveFilterString)
                                End Sub)
                        End Sub))
            Finally
                folders.Rows.Remove(extra)
            End Try
        End Sub))
    End Sub

    <Fact>
    Public Sub HighlightsMarkTheValuesToReview()
        fx.Run(Sub()
            ' CES TEST: MAPI server mail and no direct upgrade; ECM PROD: no smart client URI; PR PROD: no package finalise.
            For Each c In {({"CES", "TEST"}, {"Enable Direct Upgrade: LightSalmon", "Server Mail Transport: LightSalmon"}),
                           ({"ECM", "PROD"}, {"Smart Client URI Folder: LightSalmon"}),
                           ({"PR", "PROD"}, {"Enable Package Finalise Schema Update: LightSalmon"})}
                OnMainRow(c.Item1(0), c.Item1(1), Sub() UI.Open(Of EnvProperties)(Sub() fx.Main.butProperties.PerformClick(),
                    Sub(f) Assert.Equal(c.Item2, Highlights(f.gcEnvProperties, f.gvEnvProperties))))
            Next
            ' Configuration: auto logon is flagged only in PROD, a check mode other than Full anywhere.
            For Each c In {({"CES", "PROD", "Live NTier"}, {"Allow DB Utilities Auto Logon: LightSalmon"}), ({"CES", "TEST", "Test"}, {"Schema Version Check Mode: LightSalmon"})}
                OnMainRow(c.Item1(0), c.Item1(1), Sub() UI.Open(Of frmConfigs)(Sub() fx.Main.butConfigs.PerformClick(),
                    Sub(fc)
                        Focus(fc.gcConfigs, fc.gvConfigs, "SEC_ConfigName", c.Item1(2))
                        UI.Open(Of ConfigProperties)(Sub() fc.butProperties.PerformClick(), Sub(f) Assert.Equal(c.Item2, Highlights(f.gcConfigProperties, f.gvConfigProperties)))
                    End Sub))
            Next
            ' Database: compatibility below the instance's (ECMPROD 120 on 130), recovery not FULL in PROD only
            ' (T1PROD set to SIMPLE for the check; T1TEST is SIMPLE in TEST), snapshot off; archive: compatibility.
            Dim t1prod = dsDBDatabase.Tables(0).Select("database = 'T1PROD'")(0), t1arc = dsDBDatabase.Tables(0).Select("database = 'T1ARC'")(0)
            Try
                t1prod("recovery") = "SIMPLE" : t1prod("snapshot") = "False" : t1arc("compat") = "120"
                For Each c In {({"ECM", "PROD"}, {"Compatibility: LightSalmon"}, False),
                               ({"CES", "TEST"}, New String() {}, False),
                               ({"CES", "PROD"}, {"Read Committed Snapshot: LightSalmon", "Recovery Model: LightYellow"}, True)}
                    OnMainRow(c.Item1(0), c.Item1(1), Sub() UI.Open(Of frmConfigs)(Sub() fx.Main.butConfigs.PerformClick(),
                        Sub(fc) UI.Open(Of frmDatabaseConnectors)(Sub() fc.butDataConnectors.PerformClick(),
                            Sub(d)
                                UI.Open(Of DatabaseProperties)(Sub() d.butDataConnectors.PerformClick(), Sub(f) Assert.Equal(c.Item2, Highlights(f.gcDatabaseProperties, f.gvDatabaseProperties)))
                                Assert.Equal(c.Item3, d.butArchiving.Visible)
                                If c.Item3 Then UI.Open(Of ArcDatabaseProperties)(Sub() d.butArchiving.PerformClick(),
                                    Sub(f) Assert.Equal({"Compatibility: LightSalmon"}, Highlights(f.gcArcDatabaseProperties, f.gvArcDatabaseProperties)))
                            End Sub)))
                Next
            Finally
                t1prod("recovery") = "FULL" : t1prod("snapshot") = "True" : t1arc("compat") = "130"
            End Try
            ' IIS: only the queue length (1000, not 10000) differs from the expected settings; IIS allows up to 65535.
            Dim iis = dsIISSettings.Tables(0).Rows(0)
            Try
                For Each length In {"1000", "40000"}
                    iis("I_PoolQueueLength") = length
                    UI.Open(Of frmCiAnywhere)(Sub() fx.Main.butCiA.PerformClick(),
                        Sub(f) UI.Open(Of IISProperties)(Sub() f.butIISSettings.PerformClick(),
                            Sub(p) Assert.Equal({"IisApplicationPoolQueueLength: LightSalmon"}, Highlights(p.gcIISProperties, p.gvIISProperties))))
                Next
            Finally
                iis("I_PoolQueueLength") = "1000"
            End Try
        End Sub)
    End Sub
End Class
