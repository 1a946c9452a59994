Imports System.IO
Imports System.Reflection

' The tests share the program's module state and its settings folder, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests need around the program: a fresh start, message boxes answered, taps and
''' clicks as a user gives them, and the message loop pumped while the program works.
''' </summary>
Friend Module Support

    Public ReadOnly SettingsDir As String = Global.TelviRix.My.Resources.settingsPath
    ''' <summary>
    ''' The cache's folder while the cache is not on the storage card.
    ''' </summary>
    Public ReadOnly Cache As String = SettingsDir & "c\"

    ''' <summary>
    ''' Each message box shown: its caption, a newline, then its text.
    ''' </summary>
    Public ReadOnly MessageBoxes As New List(Of String)
    ''' <summary>
    ''' How the next message boxes are answered.
    ''' </summary>
    Public Answer As DialogResult = DialogResult.OK

    Private answerer As Threading.Timer

    ''' <summary>
    ''' Puts the program back as it is before its first start: no settings folder, no cache, no
    ''' storage card, and settingsFile's values at their defaults.
    ''' </summary>
    Public Sub FreshStart()
        If Directory.Exists(SettingsDir) Then Directory.Delete(SettingsDir, True)
        If Directory.Exists("\Storage Card") Then Directory.Delete("\Storage Card", True)
        Restart()
        MessageBoxes.Clear()
        Answer = DialogResult.OK
        If answerer Is Nothing Then answerer = New Threading.Timer(AddressOf AnswerMessageBoxes, Nothing, 20, 20)
    End Sub

    ''' <summary>
    ''' Ends what a test started of the program on the tests' thread: its forms and their timers.
    ''' </summary>
    Public Sub EndProgram()
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
            If TypeOf f Is frmSplash Then CType(f, frmSplash).tmrLoad.Stop()
            If TypeOf f Is frmNewsItem Then CType(f, frmNewsItem).tmrImg.Stop()
            f.Dispose()
        Next
    End Sub

    ''' <summary>
    ''' settingsFile's values back at their defaults, as when the program starts again; the files
    ''' stay.
    ''' </summary>
    Public Sub Restart()
        Dim dt As DataTable = CType(GetType(settingsFile).GetField("dt", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing), DataTable)
        dt.Rows.Clear()
        settingsFile.fontSize = 8
        settingsFile.deviceGUID = ""
        settingsFile.deviceModel = ""
        settingsFile.syncAll = False
        settingsFile.haveSchema = False
        settingsFile.showImages = True
        settingsFile.syncImages = False
        settingsFile.storage = False
        settingsFile.lastSync = Now.AddDays(-7)
        settingsFile.syncStart = Now.AddHours(-7)
        settingsFile.syncEnd = Now.AddHours(-7)
        settingsFile.cachePath = SettingsDir
        settingsFile.offline = False
        settingsFile.ready4Syn = -9
        settingsFile.perPage = 10
        settingsFile.syncState = -1
        settingsFile.pbsyncState = Nothing
    End Sub

    ''' <summary>
    ''' Answers each message box that shows, on the thread that shows it.
    ''' </summary>
    Private Sub AnswerMessageBoxes(ByVal state As Object)
        Dim forms As Form()
        Try
            forms = Application.OpenForms.Cast(Of Form).ToArray()
        Catch ex As InvalidOperationException
            Return
        End Try
        For Each f As Form In forms
            If f.GetType().Name = "MessageBoxForm" AndAlso f.IsHandleCreated AndAlso f.Visible AndAlso f.Tag Is Nothing Then
                f.Tag = "answered"
                Dim text As String = CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
                SyncLock MessageBoxes
                    MessageBoxes.Add(f.Text & vbLf & text)
                End SyncLock
                Dim result As DialogResult = Answer
                f.BeginInvoke(New MethodInvoker(Sub() f.DialogResult = result))
            End If
        Next
    End Sub

    Public ReadOnly Property Splash As frmSplash
        Get
            Return Global.TelviRix.My.MyProject.Forms.frmSplash
        End Get
    End Property

    ''' <summary>
    ''' The form of that kind that shows, if any.
    ''' </summary>
    Public Function Shown(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T).FirstOrDefault(Function(f) f.Visible)
    End Function

    ''' <summary>
    ''' The online start on the tests' thread, until the menu shows and every section has its
    ''' headlines.
    ''' </summary>
    Public Function StartOnline(ByVal service As TestService) As frmSections
        Splash.ST.Url = service.Url
        Splash.Show()
        Assert.True(PumpUntil(Function() Shown(Of frmSections)() IsNot Nothing AndAlso Splash.rssDTs.All(Function(t) t IsNot Nothing AndAlso t.Rows.Count > 0)))
        Return Shown(Of frmSections)()
    End Function

    ''' <summary>
    ''' A value as the settings file holds it.
    ''' </summary>
    Public Function Saved(ByVal name As String) As String
        Dim file As XDocument = XDocument.Load(SettingsDir & Global.TelviRix.My.Resources.settingsFilename)
        Return file.Root.Elements("settings").First(Function(e) e.Element("name").Value = name).Element("value").Value
    End Function

    ''' <summary>
    ''' The colour of a picture's pixel as an ARGB number; 0 for no picture.
    ''' </summary>
    Public Function Pixel(ByVal image As Image, Optional ByVal x As Integer = 0, Optional ByVal y As Integer = 0) As Integer
        If image Is Nothing Then Return 0
        Return CType(image, Bitmap).GetPixel(x, y).ToArgb()
    End Function

    Public Function Texts(ByVal list As ARBOControls.PPC.SliderList.SliderList) As String()
        Return list.Items.OfType(Of ARBOControls.PPC.SliderList.TextItem).Select(Function(i) i.Text).ToArray()
    End Function

    Public Function Messages() As String()
        SyncLock MessageBoxes
            Return MessageBoxes.Select(Function(s) s.Substring(s.IndexOf(vbLf) + 1)).ToArray()
        End SyncLock
    End Function

    ''' <summary>
    ''' Pumps the message loop until the condition holds; False when it never did.
    ''' </summary>
    Public Function PumpUntil(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 30) As Boolean
        Dim limit As DateTime = Now.AddSeconds(seconds)
        Do Until condition() OrElse Now > limit
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Return condition()
    End Function

    ''' <summary>
    ''' Runs the program from its entry point, on a thread of its own as a new process would,
    ''' until it ends; whenever the program pumps messages, <paramref name="act"/> is given the
    ''' menu while it shows, until act returns True.
    ''' </summary>
    Public Sub RunProgram(ByVal url As String, Optional ByVal act As Func(Of frmSections, Boolean) = Nothing)
        Dim failure As Exception = Nothing
        Dim program As New Threading.Thread(
            Sub()
                Try
                    Dim watcher As New System.Windows.Forms.Timer With {.Interval = 50}
                    AddHandler watcher.Tick, Sub()
                                                 ' The process of a program that has no form left ends; in the tests'
                                                 ' process only its thread can.
                                                 If Application.OpenForms.Count = 0 Then Application.ExitThread()
                                                 Dim menu As frmSections = Application.OpenForms.OfType(Of frmSections).FirstOrDefault(Function(f) f.Visible)
                                                 If menu IsNot Nothing AndAlso act IsNot Nothing AndAlso act(menu) Then act = Nothing
                                             End Sub
                    watcher.Start()
                    Global.TelviRix.My.MyApplication.Main(New String() {url})
                    watcher.Dispose()
                Catch ex As Exception
                    failure = ex
                End Try
            End Sub)
        program.SetApartmentState(Threading.ApartmentState.STA)
        program.Start()
        If Not program.Join(TimeSpan.FromSeconds(15)) Then
            Dim d As String = String.Join(" | ", Messages()) & " || forms: " & String.Join(",", Application.OpenForms.Cast(Of Form).Select(Function(f) f.GetType().Name & ":" & f.Visible & ":" & f.IsDisposed & ":" & CStr(f.Tag)))
            Throw New Exception("the program did not end: " & d)
        End If
        If failure IsNot Nothing Then Throw New Exception("the program failed", failure)
    End Sub

    Public Sub Pump(ByVal milliseconds As Integer)
        Dim limit As DateTime = Now.AddMilliseconds(milliseconds)
        PumpUntil(Function() Now > limit)
    End Sub

    Private Sub Raise(ByVal target As Control, ByVal method As String, ByVal args As EventArgs)
        GetType(Control).GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, New Object() {args})
    End Sub

    ''' <summary>
    ''' A press at one point and a release at another, as a finger gives them.
    ''' </summary>
    Public Sub Drag(ByVal target As Control, ByVal from As Point, ByVal [to] As Point)
        Raise(target, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, from.X, from.Y, 0))
        Raise(target, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, [to].X, [to].Y, 0))
        Raise(target, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, [to].X, [to].Y, 0))
        ' What the gesture changed is painted before the next one, as on a screen.
        Application.DoEvents()
    End Sub

    Public Sub Tap(ByVal target As Control, ByVal x As Integer, ByVal y As Integer)
        Drag(target, New Point(x, y), New Point(x, y))
    End Sub

    ''' <summary>
    ''' Scrolls the list back to its top, then taps the middle of the item at the index; the
    ''' items before it have the heights that the program gave them.
    ''' </summary>
    Public Sub TapItem(ByVal list As ARBOControls.PPC.SliderList.SliderList, ByVal index As Integer)
        Drag(list, New Point(100, 0), New Point(100, 5000))
        Dim top As Integer = 0
        For i As Integer = 0 To index - 1
            top += CType(list.Items(i), ARBOControls.PPC.SliderList.ListItem).Height
        Next
        Tap(list, 100, top + 20)
    End Sub

    Public Sub Click(ByVal target As Control)
        Raise(target, "OnClick", EventArgs.Empty)
    End Sub

    Public Sub KeyUp(ByVal target As Control, ByVal key As Keys)
        Raise(target, "OnKeyUp", New KeyEventArgs(key))
    End Sub

End Module

''' <summary>
''' Each test starts from a fresh install and ends whatever it started of the program.
''' </summary>
Public MustInherit Class ProgramTest
    Implements IDisposable

    Public Sub New()
        FreshStart()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        EndProgram()
    End Sub
End Class

''' <summary>
''' A folder that stands for the desktop: the current folder while it lives, with an xdg-open
''' on the PATH that records what the program hands it.
''' </summary>
Friend Class FakeOpener
    Implements IDisposable

    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "telvirix-desktop-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly oldPath As String = Environment.GetEnvironmentVariable("PATH")
    Private ReadOnly oldFolder As String = Environment.CurrentDirectory

    Public Sub New()
        Directory.CreateDirectory(Folder)
        Dim script As String = Path.Combine(Folder, "xdg-open")
        File.WriteAllText(script, "#!/bin/sh" & vbLf & "echo ""$1"" >> """ & Path.Combine(Folder, "opened") & """" & vbLf)
        Process.Start("chmod", "+x """ & script & """").WaitForExit()
        Environment.SetEnvironmentVariable("PATH", Folder & ":" & oldPath)
        Environment.CurrentDirectory = Folder
    End Sub

    ''' <summary>
    ''' What xdg-open was given, once it has had the time to run: up to five seconds for the
    ''' expected count and anything past it, one when nothing is expected.
    ''' </summary>
    Public Function Opened(ByVal expected As Integer) As String()
        Dim record As String = Path.Combine(Folder, "opened")
        PumpUntil(Function() File.Exists(record) AndAlso File.ReadAllLines(record).Length > expected, If(expected = 0, 1, 5))
        If Not File.Exists(record) Then Return New String() {}
        Return File.ReadAllLines(record)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.CurrentDirectory = oldFolder
        Environment.SetEnvironmentVariable("PATH", oldPath)
        Directory.Delete(Folder, True)
    End Sub
End Class
