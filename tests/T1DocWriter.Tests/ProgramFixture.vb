Imports System.Reflection

''' <summary>
''' One Document Creator window for the whole run, as the program has: its data sets are built once
''' per process. The sample installation is opened through the program's own load path.
''' </summary>
Public Class ProgramFixture
    Public ReadOnly Main As DocCreator
    Public ReadOnly Sample As String

    Public Sub New()
        Dim root As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until File.Exists(Path.Combine(root, "T1DocWriter.sln"))
            root = Path.GetDirectoryName(root.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Environment.CurrentDirectory = root
        Sample = Path.Combine(root, "tests", "data", "T1EnvironmentsConfiguration.xml")
        gAppPath = AppDomain.CurrentDomain.BaseDirectory.TrimEnd(Path.DirectorySeparatorChar)
        Main = New DocCreator()
        Main.Show()
        Application.DoEvents()
        OpenSample()
    End Sub

    ''' <summary>Opens the sample as Browse does after its file dialog, ticking every environment.</summary>
    Public Function OpenSample() As List(Of String)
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

    ''' <summary>
    ''' Runs body; the first T that opens is handed to answer, and every message box is closed.
    ''' Returns the message boxes' texts.
    ''' </summary>
    Public Function Drive(Of T As Form)(body As Action, answer As Action(Of T)) As List(Of String)
        Dim messages As New List(Of String)
        Dim answered As Boolean = False
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                    If Not f.Visible Then Continue For
                    If f.GetType() Is MessageText.DeclaringType Then
                        messages.Add(CStr(MessageText.GetValue(f)))
                        f.Close()
                    ElseIf TypeOf f Is T AndAlso Not answered Then
                        answered = True
                        f.BeginInvoke(Sub() answer(CType(f, T)))
                    End If
                Next
            End Sub
        timer.Start()
        Try
            body()
        Finally
            timer.Stop()
            timer.Dispose()
        End Try
        Return messages
    End Function

    ''' <summary>
    ''' Runs opener, which opens a T as the program does; check reads the open window, which is
    ''' then closed. A failed check, or no T opening, fails the caller.
    ''' </summary>
    Public Function Open(Of T As Form)(opener As Action, check As Action(Of T)) As List(Of String)
        Dim failure As Exception = Nothing
        Dim seen As Boolean = False
        Dim messages = Drive(Of T)(opener,
            Sub(f)
                seen = True
                Try
                    check(f)
                Catch ex As Exception
                    failure = ex
                Finally
                    f.Close()
                End Try
            End Sub)
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
        Assert.True(seen, GetType(T).Name & " did not open: " & String.Join(" / ", messages))
        Return messages
    End Function
End Module
