<Collection("Program")>
Public Class LoadTests
    Private ReadOnly fx As ProgramFixture

    Public Sub New(fixture As ProgramFixture)
        fx = fixture
    End Sub

    <Fact>
    Public Sub StartBuildsTheDataSetsDatesAndGrid()
        fx.Run(
            Sub()
            Assert.Equal("Document Creator", fx.Main.Text)
            Assert.Equal(Date.Today, fx.Main.dteDateFrom.DateTime.Date)
            Assert.Equal(Date.Today, fx.Main.dteDateTo.DateTime.Date)
            Assert.Same(dsSuiteEnvs.Tables(0), fx.Main.gcCodesets.DataSource)
            For Each ds In {dsSuiteEnvs, dsDatabases, dsConfigs, dsServers, dsRoles, dsCiA, dsDatabasesTB, dsValidate, dsDPQueues, dsT1Connect, dsServerFolders, dsECMConfigs}
                Assert.Equal(1, ds.Tables.Count)
            Next
            End Sub)
    End Sub

    <Fact>
    Public Sub OpeningTheSampleRunsEveryLoadStep()
        fx.Run(
            Sub()
            Dim rows = dsSuiteEnvs.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) r("SE_Suite") & " " & r("SE_Env"))
            Assert.Equal({"CES PROD", "CES TEST", "PR PROD", "ECM PROD"}, rows)
            Assert.Equal(4, fx.Main.gvCodesets.RowCount)
            Dim cesProd = dsSuiteEnvs.Tables(0).Rows(0)
            Assert.NotEqual("", cesProd("SE_SoftwareVersion").ToString)
            Assert.NotEqual("", cesProd("SE_DPAccount").ToString)
            Assert.NotEqual("", cesProd("SE_NtierAccount").ToString)
            Assert.Equal("D:\T1\Data\CES\PROD", cesProd("SE_DataFolder"))
            Assert.Equal(5, dsConfigs.Tables(0).Rows.Count)
            Assert.Contains(dsServers.Tables(0).Rows.Cast(Of DataRow), Function(r) r("S_Name").ToString = "localhost")
            Assert.DoesNotContain(dsServers.Tables(0).Rows.Cast(Of DataRow), Function(r) r("S_Name").ToString = "nosuchserver.invalid")
            Assert.Equal("http://localhost/CiA/PROD/", dsCiA.Tables(0).Rows(0)("ANY_URL"))
            ' Series rows are numbered by their own counter, not the suite environments'.
            Assert.Equal(gVarCiAEnvCount, CInt(dsCiA.Tables(0).Rows(0)("ANY_ID")))
            ' The database steps read the SQL Server stand-in.
            Assert.NotEmpty(dsDBInstance.Tables(0).Rows)
            Assert.NotEmpty(dsPrintersTB.Tables(0).Rows)
            Assert.NotEmpty(dsDPQueues.Tables(0).Rows)
            Assert.NotEmpty(dsT1Connect.Tables(0).Rows)
            Assert.NotEmpty(dsServerFolders.Tables(0).Rows)
            Assert.Equal("http://localhost:8080/Rendering", dsECMConfigs.Tables(0).Rows(0)("ECM_RenderingURL"))
            End Sub)
    End Sub

    <Fact>
    Public Sub RefreshReloadsWithoutDoublingRows()
        fx.Run(
            Sub()
            Dim counts = Function() {dsSuiteEnvs, dsConfigs, dsDatabases, dsDatabasesTB, dsServers, dsRoles, dsCiA, dsValidate, dsDPQueues, dsPrintersTB, dsServerFolders, dsDBInstance, dsDBDatabase, dsDBFileSizeTB}.Select(Function(d) d.Tables(0).Rows.Count).ToArray()
            Dim before = counts()
            Dim messages = UI.Drive(Of frmSelectEnvironments)(
                Sub() fx.Main.butRefresh.PerformClick(),
                Sub(f)
                    For Each r As DataRow In dsSelectedEnvironments.Tables(0).Rows
                        r("SE_Selected") = False
                    Next
                    f.butOK.PerformClick()
                    For Each r As DataRow In dsSelectedEnvironments.Tables(0).Rows
                        r("SE_Selected") = True
                    Next
                    f.butOK.PerformClick()
                End Sub)
            Assert.Equal({"No Environment selected."}, messages)
            Assert.Equal(before, counts())
            ' The cross-product flags follow each configuration's own databases after a reload too.
            Dim live = dsConfigs.Tables(0).Select("SEC_Suite = 'CES' AND SEC_Env = 'PROD' AND SEC_ConfigName = 'Live'").Single()
            Assert.True(CBool(live("SEC_CPR_PR")))
            End Sub)
    End Sub

    <Fact>
    Public Sub ValidationNotesListTheFindings()
        fx.Run(
            Sub()
            UI.Open(Of Validate)(Sub() fx.Main.butViewValidations.PerformClick(),
                Sub(f)
                    Assert.Equal(dsValidate.Tables(0).Rows.Count, f.gvValidate.RowCount)
                    Dim notes = dsValidate.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) r("V_Description").ToString).ToList()
                    Assert.NotEmpty(notes)
                End Sub)
            ' A DP role in the ECM suite needs the ECM minimums: a 2-core, 8 GB server with only that role is short of both.
            Dim ecmRoles = dsRoles.Tables(0).Copy().Select("SR_Suite = 'ECM'")
            Dim server = dsServers.Tables(0).Select("S_Name = 'localhost'").Single()
            Dim cores = server("S_CPUCount"), ram = server("S_RAM")
            UI.WithoutRows({dsValidate.Tables(0), dsRoles.Tables(0)},
                Sub()
                    For Each r In ecmRoles : dsRoles.Tables(0).ImportRow(r) : Next
                    Try
                        server("S_CPUCount") = 2 : server("S_RAM") = 8
                        Validation.subValidateAll()
                    Finally
                        server("S_CPUCount") = cores : server("S_RAM") = ram
                    End Try
                    Dim notes = dsValidate.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) r("V_Description").ToString).ToList()
                    Assert.Contains("The Server localhost has only 2 CPU Cores. The minimum requirement for the Roles on this server is 6 CPU Cores.", notes)
                    Assert.Contains("The Server localhost has only 8GB RAM. The minimum requirement for the Roles on this server is 12GB RAM.", notes)
                End Sub)
            End Sub)
    End Sub
End Class
