Imports System.IO
Imports ARBOControls.PPC.SliderList

''' <summary>
''' The settings page, the storage card, clearing the cache, the about page and the exit.
''' </summary>
Public Class SettingsTests
    Inherits ProgramTest

    ''' <summary>
    ''' Clicking the settings button shows the settings page in SliderList2 on the same menu form.
    ''' </summary>
    Private Shared Function OpenSettings(ByVal menu As frmSections) As SliderList
        Click(menu.pbSettings)
        Assert.True(menu.SliderList2.Visible)
        Return menu.SliderList2
    End Function

    ''' <summary>
    ''' The item at index is cast to HeadlineCheckItem, so passing the index of a radio or text item
    ''' throws InvalidCastException.
    ''' </summary>
    Private Shared Function Switch(ByVal list As SliderList, ByVal index As Integer) As HeadlineCheckItem
        Return CType(list.Items(index), HeadlineCheckItem)
    End Function

    ''' <summary>
    ''' Only the check items are collected, in list order, so the page yields four values: Offline
    ''' Sync, Show Images, the third switch and the fourth switch.
    ''' </summary>
    Private Shared Function Switches(ByVal list As SliderList) As Boolean()
        Return list.Items.OfType(Of HeadlineCheckItem).Select(Function(i) i.Checked).ToArray()
    End Function

    ''' <summary>
    ''' Scrolls the page to its end, where the radios stand (50, 25, then 10, each 90 high), and
    ''' taps the one of that value.
    ''' </summary>
    Private Shared Sub TapRadio(ByVal list As SliderList, ByVal value As Integer)
        ' Dragging from y 5000 up to 0 scrolls the page to its end. Each radio's centre is found
        ' from the bottom: 10 is at height − 45, 25 at height − 135 and 50 at height − 225.
        Drag(list, New Point(100, 5000), New Point(100, 0))
        Tap(list, 100, list.ClientSize.Height - 90 * Array.IndexOf({10, 25, 50}, value) - 45)
    End Sub

    <Fact>
    Public Sub TheSwitchesFollowTheirRulesAndEveryChangeIsSaved()
        Using service As New TestService()
            Dim list As SliderList = OpenSettings(StartOnline(service))
            Assert.Equal({"Offline Sync", "Show Images", "Sync Images", "Clear Cache", "Last RSS Sync:", settingsFile.parseDATETIME(settingsFile.lastSync), "Stories per page:", "50", "25", "10"}, Texts(list))
            ' At the start only Show Images is on.
            Assert.Equal({False, True, False, False}, Switches(list))

            ' Sync Images turns Offline Sync and Show Images on; Offline Sync gives its notice.
            TapItem(list, 2)
            Assert.Equal({True, True, True, False}, Switches(list))
            Assert.Equal({"Sync Will take place on next launch of application!"}, Messages())
            ' Every switch change is saved at once, as the text "True" or "False".
            Assert.Equal({"True", "True", "True"}, {Saved("syncAll"), Saved("showImages"), Saved("syncImages")})

            ' Offline Sync off turns Sync Images off.
            TapItem(list, 0)
            Assert.Equal({False, True, False, False}, Switches(list))
            Assert.Equal({"False", "True", "False"}, {Saved("syncAll"), Saved("showImages"), Saved("syncImages")})

            ' Show Images off turns Sync Images off too.
            TapItem(list, 2)
            TapItem(list, 1)
            Assert.Equal({True, False, False, False}, Switches(list))
            Assert.Equal({"True", "False", "False"}, {Saved("syncAll"), Saved("showImages"), Saved("syncImages")})
            ' The notice appears only when Offline Sync is turned on, so there are two messages in
            ' all.
            Assert.Equal(2, Messages().Length)
        End Using
    End Sub

    <Fact>
    Public Sub StoriesPerPageIsSavedAndUsedByTheHeadlineList()
        Using service As New TestService()
            Dim menu As frmSections = StartOnline(service)
            Dim list As SliderList = OpenSettings(menu)
            Dim radios As RadioItem() = list.Items.OfType(Of RadioItem).ToArray()
            ' The radios stand for 50, 25 and 10, and 10 is checked by default. The array keeps
            ' the same item objects, so reading it after the tap shows their new state.
            Assert.Equal({False, False, True}, radios.Select(Function(r) r.Checked))

            TapRadio(list, 25)

            Assert.Equal({False, True, False}, radios.Select(Function(r) r.Checked))
            Assert.Equal(25, settingsFile.perPage)
            Assert.Equal("25", Saved("perPage"))
            Click(menu.pbBack)
            ' Dragging downward scrolls the menu back to its top, where a tap at y 250 opens the
            ' singapore section. With 25 per page, all 25 headlines are listed, and the last is
            ' story 225.
            Drag(menu.sliderList1, New Point(100, 0), New Point(100, 5000))
            Tap(menu.sliderList1, 100, 250)
            Dim news As frmSectionNews = Shown(Of frmSectionNews)()
            Assert.Equal(25, news.sliderList1.Items.Count)
            Assert.Equal("Headline 225", Texts(news.sliderList1).Last())
        End Using
    End Sub

    <Fact>
    Public Sub ThePageShowsTheSyncStateAndNothingElseWhileASyncRuns()
        Using service As New TestService()
            Dim menu As frmSections = StartOnline(service)
            ' SyncState 0 means a sync is running, and then the page lists only the syncing line.
            settingsFile.syncState = 0
            Assert.Equal({"currently syncing..."}, Texts(OpenSettings(menu)))
            Click(menu.pbBack)

            ' With syncState 1 and Offline Sync on, items 6 to 9 show the last full sync's end
            ' time as day/month/two-digit year with 24-hour time, followed by the duration.
            settingsFile.syncState = 1
            settingsFile.syncAll = True
            settingsFile.syncStart = New DateTime(2026, 12, 14, 22, 0, 0)
            settingsFile.syncEnd = New DateTime(2026, 12, 14, 23, 5, 30)
            Dim shown As String() = Texts(OpenSettings(menu))
            Assert.Equal({"Last Full Sync:", "14/12/26 23:05:30", "Last Sync Duration:", "5m 30s"}, shown.Skip(6).Take(4))
        End Using
    End Sub

    <Fact>
    Public Sub TheCacheMovesToTheStorageCardAndBackWhileTheCardIsThere()
        Using service As New TestService()
            ' While a "\Storage Card" folder exists, the fourth switch offers the card instead of
            ' Clear Cache.
            Directory.CreateDirectory("\Storage Card")
            Dim menu As frmSections = StartOnline(service)
            File.WriteAllText(Cache & "s101", "story")
            Dim list As SliderList = OpenSettings(menu)
            Assert.Equal("Cache to Storage Card (slower)", Switch(list, 3).Text)

            ' Turning it on sets cachePath to the card folder followed by SettingsDir and saves
            ' both settings. The cached story moves into the card's "c\" folder and leaves the old
            ' cache.
            TapItem(list, 3)
            Dim card As String = "\Storage Card" & SettingsDir
            Assert.True(settingsFile.storage)
            Assert.Equal(card, settingsFile.cachePath)
            Assert.Equal({"True", card}, {Saved("storage"), Saved("cachePath")})
            Assert.True(File.Exists(card & "c\s101"))
            Assert.False(File.Exists(Cache & "s101"))

            ' Turning it off moves the story back and restores cachePath to SettingsDir.
            TapItem(list, 3)
            Assert.False(settingsFile.storage)
            Assert.Equal(SettingsDir, settingsFile.cachePath)
            Assert.Equal({"False", SettingsDir}, {Saved("storage"), Saved("cachePath")})
            Assert.True(File.Exists(Cache & "s101"))
            Assert.False(File.Exists(card & "c\s101"))

            ' The card goes while the page shows its switch, then the page no longer offers it.
            Directory.Delete("\Storage Card", True)
            ' The tap finds no card, shows the message, and leaves the switch off and storage
            ' false. The reopened page shows Clear Cache again.
            TapItem(list, 3)
            Assert.Equal({"No storage card found!"}, Messages())
            Assert.False(Switch(list, 3).Checked)
            Assert.False(settingsFile.storage)
            Click(menu.pbBack)
            Assert.Equal("Clear Cache", Switch(OpenSettings(menu), 3).Text)
        End Using
    End Sub

    <Fact>
    Public Sub ClearCacheAsksRemovesAllButTheSchemasResetsTheSyncAndOfflineSaysGoodbye()
        Using service As New TestService()
            Dim menu As frmSections = StartOnline(service)
            ' Two bare schema files "s" and "h" are written beside a story, a picture and a
            ' headline file.
            Dim files As String() = {"s", "h", "s101", "s102.jpg", "h0"}
            Dim cached As Func(Of String()) = Function() files.Where(Function(f) File.Exists(Cache & f)).ToArray()
            For Each f As String In files
                File.WriteAllText(Cache & f, f)
            Next
            settingsFile.haveSchema = True
            settingsFile.syncEnd = Now
            Dim list As SliderList = OpenSettings(menu)

            Support.Answer = DialogResult.No
            ' Answering No keeps every file and haveSchema, and the switch springs back off.
            TapItem(list, 3)
            Assert.Equal({"Are you sure?"}, Messages())
            Assert.Equal(files, cached())
            Assert.False(Switch(list, 3).Checked)
            Assert.True(settingsFile.haveSchema)

            ' Answering Yes removes everything except "s" and "h", saves haveSchema as False, and
            ' moves syncEnd back by seven hours, checked within a one-minute window.
            Support.Answer = DialogResult.Yes
            TapItem(list, 3)
            Assert.Equal({"Are you sure?", "Are you sure?", "Cache cleared!"}, Messages())
            Assert.Equal({"s", "h"}, cached())
            Assert.False(Switch(list, 3).Checked)
            Assert.False(settingsFile.haveSchema)
            Assert.Equal("False", Saved("haveSchema"))
            Assert.InRange(settingsFile.syncEnd, Now.AddHours(-7).AddMinutes(-1), Now.AddHours(-7))

            ' Offline, a cleared cache leaves nothing to read.
            settingsFile.offline = True
            TapItem(list, 3)
            Assert.Equal("You are offline and have no articles synced. Good bye!", Messages().Last())
            Assert.Equal(0, Application.OpenForms.Count)
        End Using
    End Sub

    <Fact>
    Public Sub TheAboutPageShowsTheVersionWithoutTheMarketplaceLineAndBackReturns()
        Using service As New TestService()
            Dim menu As frmSections = StartOnline(service)
            ' The about page reuses SliderList2 and hides the headline list. Only the back button
            ' stays visible until it is clicked.
            Click(menu.pbAbout)

            Dim lines As String() = Texts(menu.SliderList2)
            Assert.False(menu.sliderList1.Visible)
            Assert.Equal({"TelteNia Mobile (unofficial)", "Version", "1.0" & vbCrLf, vbCrLf & "Developed & Published by"}, lines.Take(4))
            Assert.DoesNotContain("from windows marketplace" & vbCrLf, lines)
            Assert.Equal({False, False, True, False}, {menu.pbAbout.Visible, menu.pbExit.Visible, menu.pbBack.Visible, menu.pbSettings.Visible})

            Click(menu.pbBack)
            Assert.True(menu.sliderList1.Visible)
            Assert.False(menu.SliderList2.Visible)
            Assert.Equal({True, True, False, True}, {menu.pbAbout.Visible, menu.pbExit.Visible, menu.pbBack.Visible, menu.pbSettings.Visible})
        End Using
    End Sub

    <Fact>
    Public Sub ExitSavesTheSettingsAndReadListRemovesOldStoriesButNotTheSchemaAndEnds()
        Using service As New TestService()
            ' A story read online writes the story schema "s" and the story "s001" to the cache.
            Dim news As frmSectionNews = ReadingTests.OpenSection(service, 0)
            TapItem(news.sliderList1, 0)
            Click(Shown(Of frmNewsItem)().pbBack)
            Click(news.pbBack)
            Dim menu As frmSections = Shown(Of frmSections)()
            ' Three extra stories and a headline file are added to the cache before some files are
            ' aged.
            For Each f As String In {"s101", "s102", "s103.jpg", "h0"}
                File.WriteAllText(Cache & f, f)
            Next
            ' These four are aged one day past minCacheHour, while s102 is aged exactly
            ' minCacheHour days and s001 stays new. On exit, only the old story files s101 and
            ' s103.jpg are removed; the old schema "s" and headline file "h0" are kept.
            For Each f As String In {"s", "s101", "s103.jpg", "h0"}
                File.SetLastWriteTime(Cache & f, Now.AddDays(-(CInt(Global.TelviRix.My.Resources.minCacheHour) + 1)))
            Next
            File.SetLastWriteTime(Cache & "s102", Now.AddDays(-CInt(Global.TelviRix.My.Resources.minCacheHour)))
            ' The font size and a read article are changed in memory only, so the later checks
            ' show that the exit saves them.
            settingsFile.fontSize = 11
            settingsFile.readArticle(TestService.Link(4, 1))

            Click(menu.pbExit)

            Assert.Equal(0, Application.OpenForms.Count)
            Assert.Equal({"s", "s001", "s102", "h0"}, {"s", "s001", "s101", "s102", "s103.jpg", "h0"}.Where(Function(f) File.Exists(Cache & f)))
            Assert.Equal("11", Saved("fontSize"))
            settingsFile.loadReadArticles()
            Assert.True(settingsFile.isReadArticle(TestService.Link(4, 1)))

            ' After the next start, the story still cached opens from the cache.
            Restart()
            news = ReadingTests.OpenSection(service, 0)
            ' The service stops only after the section has opened, so story 001, cached by the
            ' earlier reading, must come from the cache.
            service.Stop()
            TapItem(news.sliderList1, 0)
            Assert.Equal("Title 001", Shown(Of frmNewsItem)().lblTitle.Text)
        End Using
    End Sub

End Class
