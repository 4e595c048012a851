Imports System.Reflection

''' <summary>
''' One Document Creator window for the whole run, as the program has: its data sets are built once
''' per process. The sample installation is opened through the program's own load path.
''' </summary>
Public Class ProgramFixture
    Implements IDisposable

    Public Main As DocCreator
    Public ReadOnly Sample As String

    Public Sub New()
        Dim root As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until File.Exists(Path.Combine(root, "T1DocWriter.sln"))
            root = Path.GetDirectoryName(root.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Environment.CurrentDirectory = root
        Sample = Path.Combine(root, "tests", "data", "T1EnvironmentsConfiguration.xml")
        gAppPath = AppDomain.CurrentDomain.BaseDirectory.TrimEnd(Path.DirectorySeparatorChar)
        ' The windows live on one thread with its own message loop, as in the program.
        Dim ready As New Threading.ManualResetEvent(False)
        Dim uiThread As New Threading.Thread(
            Sub()
                Main = New DocCreator()
                Main.Show()
                ready.Set()
                Application.Run()
            End Sub)
        uiThread.SetApartmentState(Threading.ApartmentState.STA)
        uiThread.IsBackground = True
        uiThread.Start()
        ready.WaitOne()
        Run(Sub() OpenSample())
    End Sub

    ''' <summary>Runs action on the windows' thread; its failure fails the caller.</summary>
    Public Sub Run(action As Action)
        Dim failure As Exception = Nothing
        Main.Invoke(Sub()
                        Try
                            action()
                        Catch ex As Exception
                            failure = ex
                        End Try
                    End Sub)
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Main.Invoke(Sub() Application.ExitThread())
    End Sub

    ''' <summary>Opens the sample as Browse does after its file dialog, ticking every environment.</summary>
    Public Function OpenSample() As List(Of String)
        Main.txtInstallationServerHomeLocation.Text = Sample
        Return UI.Drive(Of frmSelectEnvironments)(
            Sub() Main.subLoadApplication(Sample),
            Sub(f)
                For Each r As DataRow In dsSelectedEnvironments.Tables(0).Rows
                    r("SE_Selected") = True
                Next
                f.butOK.PerformClick()
            End Sub)
    End Function
End Class

<CollectionDefinition("Program")>
Public Class ProgramCollection
    Implements ICollectionFixture(Of ProgramFixture)
End Class

''' <summary>Answers the program's modal windows and message boxes while an action runs.</summary>
Public Module UI
    Private ReadOnly MessageText As FieldInfo = GetType(Form).Assembly.GetType("System.Windows.Forms.MessageBox+MessageBoxForm") _
        .GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)

    Private ReadOnly Messages As New List(Of String)
    Private ReadOnly Closer As Timer = StartCloser()

    ''' <summary>Closes every message box the program opens, keeping its text.</summary>
    Private Function StartCloser() As Timer
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick,
            Sub()
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                    If f.Visible AndAlso f.GetType() Is MessageText.DeclaringType Then
                        Messages.Add(CStr(MessageText.GetValue(f)))
                        f.Close()
                    End If
                Next
            End Sub
        t.Start()
        Return t
    End Function

    ''' <summary>Runs body with the tables' rows removed, then puts the rows back.</summary>
    Public Sub WithoutRows(tables As DataTable(), body As Action)
        Dim copies = tables.Select(Function(t) t.Copy()).ToList()
        Try
            For Each t In tables : t.Rows.Clear() : Next
            body()
        Finally
            For i = 0 To tables.Length - 1
                tables(i).Rows.Clear()
                For Each r As DataRow In copies(i).Rows : tables(i).ImportRow(r) : Next
            Next
        End Try
    End Sub

    ''' <summary>Runs body and returns the texts of the message boxes it showed.</summary>
    Public Function Said(body As Action) As List(Of String)
        Dim first As Integer = Messages.Count
        body()
        Application.DoEvents()
        Return Messages.Skip(first).ToList()
    End Function

    ''' <summary>
    ''' Runs body; the first T that opens is handed to answer. Returns the texts of the message
    ''' boxes closed meanwhile.
    ''' </summary>
    Public Function Drive(Of T As Form)(body As Action, answer As Action(Of T)) As List(Of String)
        Dim seen As Boolean = False
        Dim opener As New Timer With {.Interval = 50}
        AddHandler opener.Tick,
            Sub()
                Dim f = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(w) w.Visible)
                If f Is Nothing Then Return
                opener.Stop()
                seen = True
                answer(f)
            End Sub
        Dim messages = Said(
            Sub()
                opener.Start()
                Try
                    body()
                Finally
                    opener.Stop()
                    opener.Dispose()
                End Try
            End Sub)
        Assert.True(seen, GetType(T).Name & " did not open: " & String.Join(" / ", messages))
        Return messages
    End Function

    ''' <summary>
    ''' Runs opener, which opens a T as the program does; check reads the open window, which is
    ''' then closed. A failed check, or no T opening, fails the caller.
    ''' </summary>
    Public Function Open(Of T As Form)(opener As Action, check As Action(Of T)) As List(Of String)
        Dim failure As Exception = Nothing
        Dim messages = Drive(Of T)(opener,
            Sub(f)
                Try
                    check(f)
                Catch ex As Exception
                    failure = ex
                Finally
                    f.Close()
                End Try
            End Sub)
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
        Return messages
    End Function
End Module
