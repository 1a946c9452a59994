Imports System.IO
Imports System.Web.Services.Protocols

''' <summary>
''' The program with the news service stand-in: the online start, the update, the background
''' sync, the offline start and the proxy's own calls.
''' </summary>
Public Class ServiceTests
    Inherits ProgramTest

    ''' <summary>
    ''' An online start with Offline Sync (and Sync Images) on, until the background sync has
    ''' ended and saved its end, and the program has exited through its off button.
    ''' </summary>
    Private Shared Function SyncedRun(ByVal service As TestService) As List(Of Integer)
        ' Offline Sync and Sync Images are saved on before the restart, so the run that follows
        ' starts with a background sync that also fetches pictures.
        settingsFile.loadSettings()
        settingsFile.syncAll = True
        settingsFile.syncImages = True
        settingsFile.saveSettings()
        Restart()
        ' Each time the sync button's image changes, icons records its Pixel value. Zero is
        ' skipped, and so is a value equal to the last one, so an icon that stays the same over
        ' many ticks adds one entry, not one per tick.
        Dim icons As New List(Of Integer)
        Dim ended As Boolean = False
        ' The callback returns False to keep the program running and returns True only after it
        ' has clicked the exit button.
        RunProgram(service.Url, Function(menu)
                                    Dim icon As Integer = Pixel(menu.pbSync.Image)
                                    If icon <> 0 And (icons.Count = 0 OrElse icons.Last() <> icon) Then icons.Add(icon)
                                    ' Ended is set on one call and acted on in the next, so the
                                    ' exit click always comes one call after the end was seen.
                                    If ended Then
                                        Click(menu.pbExit)
                                        Return True
                                    End If
                                    ' The sync saves its end last; the exit comes a tick after that.
                                    ended = settingsFile.syncState = 1 And icon = Pixel(Global.TelviRix.My.Resources.conn_synced) AndAlso SavedSyncEnded()
                                    Return False
                                End Function)
        ' The second restart follows the exit, so the caller's checks of the cache and the
        ' settings run against a restarted program.
        Restart()
        Return icons
    End Function

    ''' <summary>
    ''' Both saved times are parsed back with reverseparseDATETIME. An end equal to the start counts
    ''' as ended. Any exception gives False, and SyncedRun's next call simply asks again.
    ''' </summary>
    Private Shared Function SavedSyncEnded() As Boolean
        Try
            Return settingsFile.reverseparseDATETIME(Saved("syncEnd")) >= settingsFile.reverseparseDATETIME(Saved("syncStart"))
        Catch ex As Exception
            ' The file is being written.
            Return False
        End Try
    End Function

    <Fact>
    Public Sub OnlineStartRegistersTheDeviceShowsTheMenuAndLoadsEverySection()
        Using service As New TestService()
            Dim rows As Integer() = Nothing
            Dim firstTitle As String = Nothing
            RunProgram(service.Url, Function(menu)
                                        ' Nothing is read until every one of the nine section
                                        ' tables in rssDTs is filled. Until then the callback
                                        ' returns False and keeps waiting.
                                        If Splash.rssDTs.Any(Function(t) t Is Nothing) Then Return False
                                        rows = Splash.rssDTs.Select(Function(t) t.Rows.Count).ToArray()
                                        firstTitle = CStr(Splash.rssDTs(2).Rows(0)(0))
                                        Click(menu.pbExit)
                                        Return True
                                    End Function)

            ' Section 0 has 12 rows, section 2 has 25 and each other section has 2. The first
            ' singapore title is "Headline 201" because the story id of section 2, story 1 is 201.
            Assert.Equal(New Integer() {12, 2, 25, 2, 2, 2, 2, 2, 2}, rows)
            Assert.Equal("Headline 201", firstTitle)
            ' Registration appends one tab-separated line to devices.txt in the service folder:
            ' the device id, the model and the version 1.0.
            Assert.Equal(New String() {settingsFile.deviceGUID & vbTab & "GENERIC DEVICE" & vbTab & "1.0"}, File.ReadAllLines(Path.Combine(service.Folder, "devices.txt")))
            Assert.Empty(Messages())
        End Using
    End Sub

    <Theory>
    <InlineData(DialogResult.Yes)>
    <InlineData(DialogResult.No)>
    Public Sub BelowTheMinimumVersionTheLocalUpdateDownloadsAndOpensTheUpdateFile(ByVal answer As DialogResult)
        Using service As New TestService(), desktop As New FakeOpener()
            ' Settings takes the minimum version, then the bypass flag, then the marketplace flag,
            ' in the order byPass and getFromMarket report them in the proxy test. A minimum of
            ' 2.0 puts the program's 1.0 below it, and neither bypass nor marketplace is set.
            service.Settings("2.0", False, False)
            Support.Answer = answer

            RunProgram(service.Url)

            Dim question As String = "Upgrade Available!" & vbCrLf & "Version:2.5 now available!." & vbCrLf & vbCrLf & "Download?"
            ' Yes downloads the update (the saved file holds "update package") and opens it
            ' through FakeOpener. No says goodbye, writes no file and opens nothing. In both cases
            ' the section menu never appears.
            If answer = DialogResult.Yes Then
                Assert.Equal(New String() {question}, Messages())
                Assert.Equal("update package", File.ReadAllText(Global.TelviRix.My.Resources.filename))
                Assert.Equal(New String() {Global.TelviRix.My.Resources.filename}, desktop.Opened(1))
            Else
                Assert.Equal(New String() {question, "Good bye."}, Messages())
                Assert.False(File.Exists(Global.TelviRix.My.Resources.filename))
                Assert.Empty(desktop.Opened(0))
            End If
            Assert.Null(Shown(Of frmSections)())
        End Using
    End Sub

    <Fact>
    Public Sub BelowTheMinimumVersionAnUpdateFromTheMarketplaceIsOnlyNoticed()
        Using service As New TestService()
            ' With the marketplace flag set, the splash is started directly, and the test waits
            ' for exactly one message while the splash is hidden. No download and no menu follow.
            service.Settings("2.0", False, True)
            Splash.ST.Url = service.Url
            Splash.Show()

            Assert.True(PumpUntil(Function() Messages().Length = 1 And Not Splash.Visible))
            Assert.Equal("Its time for an upgrade!" & vbCrLf & "Version2.5 is now available from Windows MarketPlace. Please update!", Messages()(0))
            Assert.Null(Shown(Of frmSections)())
        End Using
    End Sub

    <Fact>
    Public Sub BackgroundSyncCachesEveryStoryAndPictureAnimatesItsIconAndSavesItsTimes()
        ' Started is set one second early, so a sync time saved within the same second still falls
        ' inside the checked range.
        Dim started As DateTime = Now.AddSeconds(-1)
        Using service As New TestService()
            Dim icons As List(Of Integer) = SyncedRun(service)

            ' Each section s from 0 to 8 must leave a headline file "h" + s and one "s" + id file
            ' per story. Only even-numbered stories carry a picture: for section 0, story 2 (id
            ' 002) has s002.jpg and story 1 has none.
            For section As Integer = 0 To 8
                Assert.True(File.Exists(Cache & "h" & section))
                For n As Integer = 1 To If(section = 0, 12, If(section = 2, 25, 2))
                    Dim id As String = TestService.StoryId(section, n)
                    Assert.True(File.Exists(Cache & "s" & id), id)
                    Assert.True((n Mod 2 = 0) = File.Exists(Cache & "s" & id & ".jpg"), id & ".jpg")
                Next
            Next
            Dim frames As Integer() = {Global.TelviRix.My.Resources.conn_sync1, Global.TelviRix.My.Resources.conn_sync2}.Select(Function(i) Pixel(i)).ToArray()
            Assert.Subset(New HashSet(Of Integer)(icons), New HashSet(Of Integer)(frames))
            ' However the icon animated, the last recorded image is conn_synced.
            Assert.Equal(Pixel(Global.TelviRix.My.Resources.conn_synced), icons.Last())

            ' The settings are loaded again so the checks read the saved times. The sync started
            ' no earlier than the test, ended between its start and now, and lastSync is also
            ' inside the test's span.
            settingsFile.loadSettings()
            Assert.InRange(settingsFile.syncStart, started, Now)
            Assert.InRange(settingsFile.syncEnd, settingsFile.syncStart, Now)
            Assert.InRange(settingsFile.lastSync, started, Now)
        End Using
    End Sub

    <Fact>
    Public Sub OfflineAfterASyncTheProgramOpensTheSyncedArticles()
        Using service As New TestService()
            SyncedRun(service)
            ' The service is stopped after the sync, so the restarted splash cannot reach it.
            ' Settings and read articles are loaded before the splash starts.
            service.Stop()
            settingsFile.loadSettings()
            settingsFile.loadReadArticles()
            Splash.ST.Url = service.Url
            Splash.Show()

            ' The headlines come from the cache, 25 of singapore's among them.
            Assert.True(PumpUntil(Function() Shown(Of frmSections)() IsNot Nothing AndAlso Splash.rssDTs(2) IsNot Nothing AndAlso Splash.rssDTs(2).Rows.Count = 25))
            Assert.Equal(New String() {"You are currently offline. Opening synced articles"}, Messages())
            Assert.True(settingsFile.offline)
            ' Row 24 is the 25th and last singapore story, and column 1 holds its link.
            Assert.Equal(TestService.Link(2, 25), CStr(Splash.rssDTs(2).Rows(24)(1)))
            Assert.True(PumpUntil(Function() Pixel(Shown(Of frmSections)().pbSync.Image) = Pixel(Global.TelviRix.My.Resources.conn_offline)))

            ' With the stories and their schema gone from the cache, a story is reported as not
            ' synced and the list comes back.
            For Each f As String In Directory.GetFiles(Cache, "s*")
                File.Delete(f)
            Next
            ' Tile 0 opens the first section. Tapping its first headline gives the not-synced
            ' message, and the headline form stays visible.
            ReadingTests.TapTile(Shown(Of frmSections)(), 0)
            Dim news As frmSectionNews = Shown(Of frmSectionNews)()
            TapItem(news.sliderList1, 0)
            Assert.Equal("This article was not synced and cannot be displayed at the moment.", Messages().Last())
            Assert.True(news.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub OfflineWithOfflineSyncButNoSyncTheProgramSaysGoodbye()
        ' Offline Sync is on, but no sync has ever run, and no TestService serves the address
        ' given to RunProgram. The start therefore finds itself offline with nothing cached.
        settingsFile.loadSettings()
        settingsFile.syncAll = True
        settingsFile.saveSettings()
        Restart()

        RunProgram("http://127.0.0.1:9/")

        Assert.Equal(New String() {"You are currently offline. You do not have stories that were synced beforehand. Good bye!"}, Messages())
        ' The goodbye closes every form.
        Assert.Equal(0, Application.OpenForms.Count)
    End Sub

    <Fact>
    Public Sub EveryOperationOfTheProxyAnswersFromTheDataAlsoThroughBeginAndEnd()
        Using service As New TestService()
            ' The proxy is built directly against the test service. Each operation is called once
            ' synchronously and once through its Begin/End pair, with no callback and no state.
            Dim ST As New Global.TelviRix.ws.wsTelteNia With {.Url = service.Url}

            Assert.Equal("pong", ST.ping())
            Assert.Equal("pong", ST.Endping(ST.Beginping(Nothing, Nothing)))
            ' Under the default settings, 1.0 meets the minimum version and 0.9 does not.
            Assert.True(ST.isMinVersion(1.0))
            Assert.False(ST.EndisMinVersion(ST.BeginisMinVersion(0.9, Nothing, Nothing)))
            Assert.Equal("2.5", ST.getVersion())
            Assert.Equal("2.5", ST.EndgetVersion(ST.BegingetVersion(Nothing, Nothing)))
            Assert.Equal(service.Url & "update.cab", ST.getLatestVersionURL())
            Assert.Equal(service.Url & "update.cab", ST.EndgetLatestVersionURL(ST.BegingetLatestVersionURL(Nothing, Nothing)))
            ' Turning both flags on makes byPass and getFromMarket report True.
            service.Settings("1.0", True, True)
            Assert.True(ST.byPass())
            Assert.True(ST.EndbyPass(ST.BeginbyPass(Nothing, Nothing)))
            Assert.True(ST.getFromMarket())
            Assert.True(ST.EndgetFromMarket(ST.BegingetFromMarket(Nothing, Nothing)))

            ' Both registrations are appended in call order, whether the call is synchronous or
            ' asynchronous.
            ST.registerDevice("id-1", "model-1", "1.0")
            ST.EndregisterDevice(ST.BeginregisterDevice("id-2", "model-2", "1.1", Nothing, Nothing))
            Assert.Equal(New String() {"id-1" & vbTab & "model-1" & vbTab & "1.0", "id-2" & vbTab & "model-2" & vbTab & "1.1"}, File.ReadAllLines(Path.Combine(service.Folder, "devices.txt")))

            ' The three delegate arrays and counts are indexed by section 0 to 8 in the same
            ' order. Each section's "Item" table is checked twice: column 0 holds "Headline " plus
            ' the story id, column 1 the link, and column 3 "Line " plus the id.
            Dim sections As Func(Of DataSet)() = {AddressOf ST.getTopStories, AddressOf ST.getWorldNews, AddressOf ST.getSingaporeNews, AddressOf ST.getSEAsiaNews, AddressOf ST.getAsiaNews, AddressOf ST.getFinanceNews, AddressOf ST.getSportsNews, AddressOf ST.getTechNews, AddressOf ST.getLifestyleNews}
            Dim begins As Func(Of AsyncCallback, Object, IAsyncResult)() = {AddressOf ST.BegingetTopStories, AddressOf ST.BegingetWorldNews, AddressOf ST.BegingetSingaporeNews, AddressOf ST.BegingetSEAsiaNews, AddressOf ST.BegingetAsiaNews, AddressOf ST.BegingetFinanceNews, AddressOf ST.BegingetSportsNews, AddressOf ST.BegingetTechNews, AddressOf ST.BegingetLifestyleNews}
            Dim ends As Func(Of IAsyncResult, DataSet)() = {AddressOf ST.EndgetTopStories, AddressOf ST.EndgetWorldNews, AddressOf ST.EndgetSingaporeNews, AddressOf ST.EndgetSEAsiaNews, AddressOf ST.EndgetAsiaNews, AddressOf ST.EndgetFinanceNews, AddressOf ST.EndgetSportsNews, AddressOf ST.EndgetTechNews, AddressOf ST.EndgetLifestyleNews}
            Dim counts As Integer() = {12, 2, 25, 2, 2, 2, 2, 2, 2}
            For section As Integer = 0 To 8
                For Each items As DataTable In {sections(section)().Tables("Item"), ends(section)(begins(section)(Nothing, Nothing)).Tables("Item")}
                    Assert.Equal(counts(section), items.Rows.Count)
                    Assert.Equal("Headline " & TestService.StoryId(section, 1), items.Rows(0)(0))
                    Assert.Equal(TestService.Link(section, 1), items.Rows(0)(1))
                    Assert.Equal("Line " & TestService.StoryId(section, 1), items.Rows(0)(3))
                Next
            Next
            Dim news As DataSet = ST.EndgetNews(ST.BegingetNews(Nothing, Nothing))
            ' GetNews returns all nine tables, with the same row counts in section order.
            Assert.Equal(counts, ST.getNews().Tables.Cast(Of DataTable).Select(Function(t) t.Rows.Count).ToArray())
            Assert.Equal(9, news.Tables.Count)

            ' Story 2 of section 0 is even-numbered, so its row carries a picture URL made from
            ' the service URL; story 1 has an empty storyImg. An unknown link makes the service
            ' raise a SoapException.
            Dim withPicture As DataRow = ST.getStory(TestService.Link(0, 2), "id-1").Tables(0).Rows(0)
            Dim without As DataRow = ST.EndgetStory(ST.BegingetStory(TestService.Link(0, 1), "id-1", Nothing, Nothing)).Tables(0).Rows(0)
            Assert.Equal(New Object() {"Title 002", "Subtitle 002", "15 Dec 2026", "By Reporter 002", "Text of story 002.", "Caption 002", service.Url & "pic002.jpg"}, withPicture.ItemArray)
            Assert.Equal("", without("storyImg"))
            Assert.ThrowsAny(Of SoapException)(Sub() ST.getStory("http://news.example/s0/STIStory_999.html", "id-1"))
        End Using
    End Sub

End Class
