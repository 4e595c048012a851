Imports Pkg = DocumentFormat.OpenXml.Packaging
Imports W = DocumentFormat.OpenXml.Wordprocessing

''' <summary>Document, for the site and the cloud transition, fills a template from the loaded sample and saves it in gAppPath.</summary>
<Collection("Program")>
Public Class DocumentTests
    Private ReadOnly fx As ProgramFixture
    ''' <summary>Paragraphs of the three sections the site template drops when their data sets are empty.</summary>
    Private Shared ReadOnly OptionalSections As String() = {"5.6" & vbTab & "Mail Connector", "Mailbox settings of each environment's default suite:",
        "10" & vbTab & "NTier", "Application servers of each NTier configuration:", "11" & vbTab & "Content Management", "Rendering settings of each content management configuration:"}
    Private Const FormCheck As String = "Enter Consultant, Client Name and Client Code before generating the document."

    Public Sub New(fixture As ProgramFixture)
        fx = fixture
    End Sub

    ''' <summary>Fills the form, clicks Document, puts the form back and returns the message boxes shown.</summary>
    Private Function Press(activity As Integer, Optional fill As Action = Nothing, Optional openWord As Boolean = False) As List(Of String)
        Dim m = fx.Main
        Dim saved = {m.txtConsultant.Text, m.txtClientName.Text, m.txtClientCode.Text}
        Dim was = (m.cbeActivity.SelectedIndex, m.ceOpenWord.Checked, m.dteDateFrom.DateTime, m.dteDateTo.DateTime)
        Try
            m.txtConsultant.Text = "Jo Smith" : m.txtClientName.Text = "Acme Council" : m.txtClientCode.Text = "ACM"
            m.cbeActivity.SelectedIndex = activity
            m.ceOpenWord.Checked = openWord
            If fill IsNot Nothing Then fill()
            Return UI.Said(Sub() m.butDocument.PerformClick())
        Finally
            m.txtConsultant.Text = saved(0) : m.txtClientName.Text = saved(1) : m.txtClientCode.Text = saved(2)
            m.cbeActivity.SelectedIndex = was.Item1 : m.ceOpenWord.Checked = was.Item2
            m.dteDateFrom.DateTime = was.Item3 : m.dteDateTo.DateTime = was.Item4
        End Try
    End Function

    ''' <summary>Generates the document and returns its body, read back from the saved file (then deleted).</summary>
    Private Function Generate(activity As Integer, name As String, Optional fill As Action = Nothing) As W.Body
        Dim file = Path.Combine(gAppPath, name)
        IO.File.Delete(file)
        Assert.Empty(Press(activity, fill))
        Assert.True(IO.File.Exists(file), name & " was not written")
        Using d = Pkg.WordprocessingDocument.Open(file, False)
            Generate = CType(d.MainDocumentPart.Document.Body.CloneNode(True), W.Body)
        End Using
        IO.File.Delete(file)
    End Function

    Private Shared Function TextOf(p As W.Paragraph) As String
        Return String.Concat(p.Descendants().Select(Function(e) If(TypeOf e Is W.Text, CType(e, W.Text).Text, If(TypeOf e Is W.TabChar, vbTab, ""))))
    End Function

    Private Shared Function Paras(body As W.Body) As List(Of String)
        Return body.Elements(Of W.Paragraph).Select(AddressOf TextOf).ToList()
    End Function

    Private Shared Function StyleOf(body As W.Body, text As String) As String
        Dim p = body.Elements(Of W.Paragraph).FirstOrDefault(Function(x) TextOf(x) = text)
        Assert.True(p IsNot Nothing, "no paragraph """ & text & """")
        Return p.Descendants(Of W.ParagraphStyleId).Select(Function(s) s.Val.Value).FirstOrDefault()
    End Function

    Private Shared Function Rows(t As W.Table) As List(Of String())
        Return t.Elements(Of W.TableRow).Select(Function(r) r.Elements(Of W.TableCell).Select(Function(c) String.Join(vbLf, c.Elements(Of W.Paragraph).Select(AddressOf TextOf))).ToArray()).ToList()
    End Function

    ''' <summary>Second cells of every table row, in the whole document, whose first cell is label.</summary>
    Private Shared Function Values(body As W.Body, label As String) As List(Of String)
        Return body.Elements(Of W.Table).SelectMany(AddressOf Rows).Where(Function(r) r(0) = label).Select(Function(r) r(1)).ToList()
    End Function

    Private Shared Function Col(t As DataSet, column As String) As List(Of String)
        Return t.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) r(column).ToString).ToList()
    End Function

    ''' <summary>Checks shared by both documents: placeholders, introduction and the data-driven sections.</summary>
    Private Shared Sub CheckCommon(body As W.Body, intro As String, onDates As String, chapter As Integer())
        Dim p = Paras(body)
        Assert.DoesNotContain("<<", body.InnerText)
        Assert.Equal("Acme Council", p(0))
        Assert.Contains("Prepared by Jo Smith for Acme Council, work carried out" & onDates & ".", p)
        Dim i = p.IndexOf("This report documents the PROD and TEST environments " & intro)
        Assert.True(i > 0, "introduction: " & intro)
        Assert.Equal({"VelviNix Core Enterprise Suite (CES)", "VelviNix Property & Rating (PR)", "VelviNix Enterprise Content Management (ECM)", "at Acme Council performed by Jo Smith" & onDates & "."}, p.Skip(i + 1).Take(4))
        Assert.Contains("The installation has a mixture of Standard Authentication and Windows Integrated Authentication. The valid domain for Windows Integrated Authentication is CORP and TESTLAB.", p)
        ' Servers, environments, instances, databases, e-mail, mail connector and NTier come from the data sets.
        Dim servers = Col(dsServers, "S_Name")
        For n = 0 To servers.Count - 1
            Assert.Equal("Heading2", StyleOf(body, chapter(0) & "." & (n + 1) & vbTab & servers(n).ToUpper))
        Next
        Assert.Equal(Col(dsServers, "S_OS"), Values(body, "Operating System"))
        Dim envs = dsSuiteEnvs.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) r("SE_Suite") & " " & r("SE_Env")).ToList()
        For n = 0 To envs.Count - 1
            Assert.Equal("Heading3", StyleOf(body, chapter(1) & ".2." & (n + 1) & vbTab & envs(n)))
        Next
        Assert.Equal(Col(dsSuiteEnvs, "SE_Path"), Values(body, "Software"))
        ' Only the PROD environments have a CiAnywhere entry, so only their tables get its row.
        Assert.Equal(Enumerable.Repeat("tests/data/CiA/PROD", 3), Values(body, "CiAnywhere"))
        Assert.Equal(Col(dsDBInstance, "ServerName"), Values(body, "Instance"))
        Assert.Equal(Col(dsDBDatabase, "ServerName"), Values(body, "Instance Name"))
        Assert.Subset(New HashSet(Of String)(Values(body, "Database")), New HashSet(Of String)(Col(dsDBDatabase, "database")))
        Dim mail = body.Elements(Of W.Table).Select(AddressOf Rows).Where(Function(t) t(0)(0) = "Suite and Environment").ToList()
        Assert.Equal(2, mail.Count)
        Assert.Equal(envs.Count + 1, mail(0).Count)
        Assert.Equal({"CES - TEST", "MAPI", "As defined in Active Directory"}, mail(0)(2))
        Assert.Equal({"CES - TEST", "MAPI", "MAPI is not supported for emails via the DP Server"}, mail(1)(2))
        Assert.Equal("Heading3", StyleOf(body, p.Single(Function(x) x.EndsWith(vbTab & "PROD   (Default Suite = CES) - T1PROD"))))
        Assert.Equal(Col(dsT1Connect, "T1_MailboxAddress"), Values(body, "Mailbox Address"))
        Assert.Contains("PROD - CES - Live NTier", p)
        Assert.Equal({"http://localhost/T1PROD/ntier/AppServer.svc"}, Values(body, "Application URI"))
    End Sub

    <Fact>
    Public Sub DocumentForEachActivityFillsTheSiteTemplate()
        fx.Run(
            Sub()
            Dim dates = " from " & New Date(2016, 1, 2).ToString("d MMM yyyy") & " to " & New Date(2016, 1, 5).ToString("d MMM yyyy")
            For Each a In {(0, "I", "New Installation", "after the new installation of "),
                           (1, "U", "Upgrade", "after the upgrade of "),
                           (2, "A", "Audit", "for the audit of the following software installations: "),
                           (3, "U", "Upgrade", "after the upgrade to Enterprise App Store and CiAnywhere of the following software installations: ")}
                Dim name = "ACM_" & a.Item2 & "_160102.docx"
                Dim body = Generate(a.Item1, name, Sub()
                                                       fx.Main.dteDateFrom.DateTime = New Date(2016, 1, 2, 9, 0, 0)
                                                       fx.Main.dteDateTo.DateTime = New Date(2016, 1, 5, 17, 0, 0)
                                                   End Sub)
                Dim p = Paras(body)
                Assert.Equal("Site Document: " & a.Item3, p(1))
                Assert.Contains("Document " & name & ", generated on " & Date.Now.ToLongDateString & ".", p)
                CheckCommon(body, a.Item4, dates, {4, 5})
                ' Sections of the site document only.
                Assert.Contains("Trust certificate: " & Col(dsSuiteEnvs, "SE_Path")(0) & "\software\Distribution\Install\Trust-T1.msi", p)
                Assert.Equal(Col(dsCiA, "ANY_URL"), Values(body, Col(dsCiA, "ANY_Env")(0)))
                For Each r As DataRow In dsDatabasesTB.Tables(0).Rows
                    Assert.Contains("Database: " & r("DB_Name") & " - Instance: " & r("DB_Instance"), Values(body, r("DB_Suite") & " - " & r("DB_Env")))
                Next
                Assert.Subset(New HashSet(Of String)(Values(body, "Name")), New HashSet(Of String)(Col(dsDPQueues, "DP_Name")))
                For Each r As DataRow In dsPrintersTB.Tables(0).Rows
                    Assert.Contains(r("P_Printer").ToString, Values(body, r("P_Name").ToString))
                Next
                Assert.Contains("PROD - Live", p)
                Assert.Equal(Col(dsECMConfigs, "ECM_RenderingURL"), Values(body, "ECM Rendering URL"))
                Assert.Equal("Heading1", StyleOf(body, "11" & vbTab & "Content Management"))
                Assert.Subset(New HashSet(Of String)(p), New HashSet(Of String)(OptionalSections))
            Next
            End Sub)
    End Sub

    <Fact>
    Public Sub CloudTransitionFillsTheTransitionTemplate()
        fx.Run(
            Sub()
            Dim name = "ACM_Cloud_Transition_" & Date.Today.ToString("yyMMdd") & ".docx"
            Dim body = Generate(4, name)
            Dim p = Paras(body)
            Assert.Equal("Cloud Transition Readiness", p(1))
            Assert.Contains("Document " & name & ", generated on " & Date.Now.ToLongDateString & ".", p)
            CheckCommon(body, "for cloud transition readiness of the following software installations: ", " on " & Date.Today.ToString("d MMM yyyy"), {2, 3})
            ' Server folders: each TB database's absolute (UNC), mapped (X:\) and relative (..\) paths.
            For Each r As DataRow In dsServerFolders.Tables(0).Rows
                Dim path = r("SF_DirPath").ToString
                Dim listed = path Like "\\*" OrElse path Like "?:\*" OrElse path Like "*..\*"
                Assert.Equal(listed, Values(body, r("SF_DirCode").ToString).Contains(path))
            Next
            Assert.Equal({"No absolute folder paths found", "No relative folder paths found"}, Values(body, "****"))
            Assert.Equal("Heading2", StyleOf(body, "7.3" & vbTab & "Relative Paths"))
            Assert.DoesNotContain(p, Function(x) x.Contains("Document Processing") OrElse x.Contains("Printers"))
            ' The transition flag is cleared, so the next document is a site document again.
            Assert.False(gTransDoc)
            End Sub)
    End Sub

    <Fact>
    Public Sub DocumentNeedsTheFormFilledAndAFileLoaded()
        fx.Run(
            Sub()
            For Each f In Directory.GetFiles(gAppPath, "ACM_*.docx") : IO.File.Delete(f) : Next
            For Each activity In {2, 4}
                For Each box In {fx.Main.txtConsultant, fx.Main.txtClientName, fx.Main.txtClientCode}
                    Assert.Equal({FormCheck}, Press(activity, Sub() box.Text = ""))
                Next
                UI.WithoutRows({dsSuiteEnvs.Tables(0)},
                    Sub()
                        Assert.Equal(0, fx.Main.gvCodesets.RowCount)
                        Assert.Equal({"Browse for the XML file before generating the document."}, Press(activity))
                    End Sub)
            Next
            Assert.Empty(Directory.GetFiles(gAppPath, "ACM_*.docx"))
            End Sub)
    End Sub

    <Fact>
    Public Sub SectionsWithoutDataAreRemoved()
        fx.Run(
            Sub()
            UI.WithoutRows({dsT1Connect.Tables(0), dsConfigs.Tables(0), dsECMConfigs.Tables(0)},
                Sub()
                    Dim body = Generate(2, "ACM_A_" & Date.Today.ToString("yyMMdd") & ".docx")
                    Dim p = Paras(body)
                    Assert.Empty(OptionalSections.Intersect(p))
                    Assert.Empty(Values(body, "Mailbox Address"))
                    Assert.Empty(Values(body, "ECM Rendering URL"))
                    ' The chapters around the removed sections stay, with their heading style.
                    Assert.Equal("Heading2", StyleOf(body, "5.5" & vbTab & "External Data"))
                    Assert.Equal("Heading1", StyleOf(body, "6" & vbTab & "Databases"))
                    Assert.Equal("Heading1", StyleOf(body, "9" & vbTab & "Printers"))
                    Assert.Equal("End of document.", p.Last(Function(x) x <> ""))
                End Sub)
            End Sub)
    End Sub

    <Fact>
    Public Sub DPTablesHoldTheirQueuesWithTheAccountCellMerged()
        fx.Run(
            Sub()
            Dim body = Generate(2, "ACM_A_" & Date.Today.ToString("yyMMdd") & ".docx")
            Dim queues = dsDPQueues.Tables(0).Rows.Cast(Of DataRow).GroupBy(Function(r) r("DP_Name").ToString).ToList()
            Dim tables = body.Elements(Of W.Table).Where(Function(t) Rows(t)(0)(0) = "Suite" AndAlso Rows(t).Count > 5).ToList()
            Assert.Equal(queues.Count, tables.Count)
            For Each t In tables
                Dim rs = Rows(t)
                Dim q = queues.Single(Function(g) g.Key = rs(3)(1)).ToList()
                Assert.Equal(6 + q.Count, rs.Count)
                Assert.Equal(q.Select(Function(r) r("DP_Queue").ToString), rs.Skip(6).Select(Function(r) r(1)))
                ' Column 0 from the Service Account row to the last queue is one cell when there are two queues or more.
                Dim merge = t.Elements(Of W.TableRow).Select(Function(r) r.Elements(Of W.TableCell).First().Descendants(Of W.VerticalMerge).FirstOrDefault()).ToList()
                Dim expected = Enumerable.Range(0, rs.Count).Select(Function(n) If(q.Count < 2 OrElse n < 5, "", If(n = 5, "Restart", "Continue"))).ToList()
                Assert.Equal(expected, merge.Select(Function(v) If(v Is Nothing, "", If(v.Val Is Nothing OrElse v.Val.Value = W.MergedCellValues.Continue, "Continue", "Restart"))))
                Assert.StartsWith("Service Account", rs(5)(0))
            Next
            ' The backup table has one row per database row of dsDatabasesTB.
            Dim backup = body.Elements(Of W.Table).Select(AddressOf Rows).Single(Function(t) t(0)(1).StartsWith("Database: "))
            Assert.Equal(dsDatabasesTB.Tables(0).Rows.Count, backup.Count)
            End Sub)
    End Sub

    <Fact>
    Public Sub OpenAfterGenerationHandsTheFileToTheDesktopHandler()
        fx.Run(
            Sub()
            Dim dir = Path.Combine(Path.GetTempPath(), "t1open" & Guid.NewGuid().ToString("N"))
            Dim got = Path.Combine(dir, "got.txt")
            Directory.CreateDirectory(dir)
            IO.File.WriteAllText(Path.Combine(dir, "xdg-open"), "#!/bin/sh" & vbLf & "printf '%s' ""$1"" > '" & got & "'" & vbLf)
            Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("chmod", "+x """ & Path.Combine(dir, "xdg-open") & """") With {.UseShellExecute = False}).WaitForExit()
            Dim oldPath = Environment.GetEnvironmentVariable("PATH")
            Dim file = Path.Combine(gAppPath, "ACM_A_" & Date.Today.ToString("yyMMdd") & ".docx")
            Environment.SetEnvironmentVariable("PATH", dir & ":" & oldPath)
            Try
                Assert.Empty(Press(2, openWord:=True))
                Dim until = Date.Now.AddSeconds(10)
                Do Until IO.File.Exists(got) OrElse Date.Now > until : Threading.Thread.Sleep(50) : Loop
                Assert.Equal(file, IO.File.ReadAllText(got))
            Finally
                Environment.SetEnvironmentVariable("PATH", oldPath)
                Directory.Delete(dir, True)
                IO.File.Delete(file)
            End Try
            End Sub)
    End Sub
End Class
