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
    Public ReadOnly DefaultCache As String = SettingsDir

    ''' <summary>
    ''' Each message box shown: its caption, a newline, then its text.
    ''' </summary>
    Public ReadOnly Shown As New List(Of String)
    ''' <summary>
    ''' How the next message boxes are answered.
    ''' </summary>
    Public Answer As DialogResult = DialogResult.OK

    Private WithEvents answerer As System.Windows.Forms.Timer

    ''' <summary>
    ''' Puts the program back as it is before its first start: no settings folder, no cache, no
    ''' storage card, and settingsFile's values at their defaults.
    ''' </summary>
    Public Sub FreshStart()
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
            f.Dispose()
        Next
        If Directory.Exists(SettingsDir) Then Directory.Delete(SettingsDir, True)
        If Directory.Exists("\Storage Card") Then Directory.Delete("\Storage Card", True)
        Restart()
        Shown.Clear()
        Answer = DialogResult.OK
        If answerer Is Nothing Then
            answerer = New System.Windows.Forms.Timer With {.Interval = 20}
            answerer.Start()
        End If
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
        settingsFile.cachePath = DefaultCache
        settingsFile.offline = False
        settingsFile.ready4Syn = -9
        settingsFile.perPage = 10
        settingsFile.syncState = -1
        settingsFile.pbsyncState = Nothing
    End Sub

    ''' <summary>
    ''' Runs on the tests' thread whenever it pumps messages, also inside a message box that the
    ''' tests' thread shows; a box that another thread shows is closed on that thread.
    ''' </summary>
    Private Sub answerer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles answerer.Tick
        Dim forms As Form()
        Try
            forms = Application.OpenForms.Cast(Of Form).ToArray()
        Catch ex As InvalidOperationException
            Return
        End Try
        For Each f As Form In forms
            If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible AndAlso f.Tag Is Nothing Then
                f.Tag = "answered"
                Dim text As String = CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
                SyncLock Shown
                    Shown.Add(f.Text & vbLf & text)
                End SyncLock
                Dim result As DialogResult = Answer
                f.BeginInvoke(New MethodInvoker(Sub() f.DialogResult = result))
            End If
        Next
    End Sub

    Public Function ShownTexts() As String()
        SyncLock Shown
            Return Shown.Select(Function(s) s.Substring(s.IndexOf(vbLf) + 1)).ToArray()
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
    End Sub

    Public Sub Tap(ByVal target As Control, ByVal x As Integer, ByVal y As Integer)
        Drag(target, New Point(x, y), New Point(x, y))
    End Sub

    Public Sub Click(ByVal target As Control)
        Raise(target, "OnClick", EventArgs.Empty)
    End Sub

    Public Sub KeyUp(ByVal target As Control, ByVal key As Keys)
        Raise(target, "OnKeyUp", New KeyEventArgs(key))
    End Sub

End Module
