Imports System.IO
Imports System.Text.RegularExpressions

''' <summary>
''' The program builds and starts: the offline goodbye, settings that persist, the device id and
''' the menu picture.
''' </summary>
Public Class StartTests
    Inherits ProgramTest

    ''' <summary>
    ''' The program runs from its own entry point on a thread of its own. Port 9 on loopback is
    ''' given as the service address. RunProgram throws if that thread is still running after 15
    ''' seconds.
    ''' </summary>
    <Fact>
    Public Sub StartWithNoServiceAndNoOfflineSyncSaysGoodbyeAndEnds()
        ' The program's own entry point, given an address where no service answers.
        RunProgram("http://127.0.0.1:9/")

        ' Messages keeps each box's text without its caption, so this checks that exactly one
        ' message box showed and what it said.
        Assert.Equal(New String() {"You are currently offline and do not have offline sync enabled. Good bye!"}, Messages())
        ' Once the program's thread has ended, no form of it may be left open.
        Assert.Equal(0, Application.OpenForms.Count)
    End Sub

    <Fact>
    Public Sub SettingsAndReadArticlesComeBackAfterARestart()
        ' The values are set after loadSettings, so that the load cannot overwrite them before the
        ' save writes them out.
        settingsFile.loadSettings()
        settingsFile.fontSize = 12
        settingsFile.syncAll = True
        settingsFile.showImages = False
        settingsFile.syncImages = True
        settingsFile.haveSchema = True
        settingsFile.perPage = 25
        ' The seconds are not zero, so the save and load must keep them.
        settingsFile.lastSync = New DateTime(2026, 12, 1, 8, 30, 15)
        settingsFile.syncStart = New DateTime(2026, 12, 2, 9, 0, 0)
        settingsFile.syncEnd = New DateTime(2026, 12, 2, 9, 5, 30)
        settingsFile.saveSettings()
        settingsFile.loadReadArticles()
        ' The link holds an apostrophe, so the quote has to survive saving the read articles and
        ' looking them up again.
        settingsFile.readArticle("http://news.example/it's/STIStory_1.html")
        settingsFile.saveReadArticles()

        ' Restart puts settingsFile's fields back at their defaults and clears its private table,
        ' but it leaves the files. The checks below can therefore only pass if the values come
        ' back from disk.
        Restart()
        settingsFile.loadSettings()
        settingsFile.loadReadArticles()

        Assert.True(File.Exists(SettingsDir & Global.TelviRix.My.Resources.settingsFilename))
        Assert.Equal(12, settingsFile.fontSize)
        Assert.True(settingsFile.syncAll)
        Assert.False(settingsFile.showImages)
        Assert.True(settingsFile.syncImages)
        Assert.True(settingsFile.haveSchema)
        Assert.Equal(25, settingsFile.perPage)
        Assert.Equal(New DateTime(2026, 12, 1, 8, 30, 15), settingsFile.lastSync)
        Assert.Equal(New DateTime(2026, 12, 2, 9, 0, 0), settingsFile.syncStart)
        Assert.Equal(New DateTime(2026, 12, 2, 9, 5, 30), settingsFile.syncEnd)
        Assert.True(settingsFile.isReadArticle("http://news.example/it's/STIStory_1.html"))
        ' A story that was never read must stay unread, so isReadArticle cannot answer True for
        ' every link.
        Assert.False(settingsFile.isReadArticle("http://news.example/it's/STIStory_2.html"))
    End Sub

    <Fact>
    Public Sub UnderACultureWithOtherSeparatorsTheProgramStartsAndItsDatesComeBack()
        ' Hungarian writes 1,0 for 1.0 and puts ". " between the parts of a date.
        Dim ownCulture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' The culture is set before the start and put back in Finally. Later tests then run under
        ' the first culture even when the start throws.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("hu-HU")
        Try
            ' The service ends once the menu shows. The save and load below work without it.
            Using service As New TestService()
                StartOnline(service)
            End Using
            ' The date is saved and loaded while hu-HU is still current. The check after Finally
            ' compares DateTime values, not text.
            settingsFile.lastSync = New DateTime(2026, 12, 1, 8, 30, 15)
            settingsFile.saveSettings()
            Restart()
            settingsFile.loadSettings()
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = ownCulture
        End Try

        Assert.Equal(New DateTime(2026, 12, 1, 8, 30, 15), settingsFile.lastSync)
    End Sub

    <Fact>
    Public Sub AnOlderSettingsVersionIsRewrittenUnderTheCurrentOneKeepingItsValues()
        settingsFile.loadSettings()
        settingsFile.perPage = 50
        settingsFile.saveSettings()
        Dim path As String = SettingsDir & Global.TelviRix.My.Resources.settingsFilename
        ' ${1} puts back the captured name element and its whitespace, so only the stored version
        ' changes from 3 to 2.
        Dim older As String = Regex.Replace(File.ReadAllText(path), "(<name>settingsVER</name>\s*<value>)3<", "${1}2<")
        File.WriteAllText(path, older)

        Restart()
        settingsFile.loadSettings()

        ' After the load, version 3 is both in memory and in the file, and perPage keeps its 50.
        Assert.Equal(3, settingsFile.settingsVER)
        Assert.Equal(50, settingsFile.perPage)
        Assert.Matches("<name>settingsVER</name>\s*<value>3<", File.ReadAllText(path))
    End Sub

    <Fact>
    Public Sub TheGenericDeviceKeepsItsIdAcrossSavesAndStarts()
        settingsFile.loadSettings()
        Dim id As String = settingsFile.deviceGUID

        ' FreshStart has deleted the settings folder, so this first load must give the generic
        ' model and an id that parses as a GUID.
        Assert.Equal("GENERIC DEVICE", settingsFile.deviceModel)
        Assert.True(Guid.TryParse(id, Nothing))
        settingsFile.saveSettings()
        ' Saving must not make a new id.
        Assert.Equal(id, settingsFile.deviceGUID)

        Restart()
        settingsFile.loadSettings()
        ' After a restart the id comes from the file, and saving again still keeps it.
        settingsFile.saveSettings()
        Assert.Equal(id, settingsFile.deviceGUID)
    End Sub

    <Fact>
    Public Sub TheMenuLaysOutNineTilesWithThePressedOneDown()
        ' Tile 3 is drawn pressed. The corners form two columns, at x 10 and 180, and rows 170
        ' apart from y 10 to 690. The row at y 180 has only one tile.
        Dim menu As Bitmap = CType(ZenreLioItem.reconstructMenu(3), Bitmap)
        Dim normal As Integer = Pixel(Global.TelviRix.My.Resources.sect_world)
        Dim pressed As Integer = Pixel(Global.TelviRix.My.Resources.sect_seasia_down)
        Dim corners As Point() = {New Point(10, 10), New Point(180, 10), New Point(10, 180), New Point(10, 350), New Point(180, 350), New Point(10, 520), New Point(180, 520), New Point(10, 690), New Point(180, 690)}

        Assert.Equal(New Size(350, 860), menu.Size)
        For ct As Integer = 0 To 8
            Assert.Equal(corners(ct), New Point(ZenreLioItem.itemXYArr(ct, 0), ZenreLioItem.itemXYArr(ct, 1)))
            ' The check is one pixel in from each corner, e.g. (11, 351) for tile 3. It is
            ' compared with the top-left pixel of the tile's picture.
            Assert.Equal(If(ct = 3, pressed, normal), Pixel(menu, corners(ct).X + 1, corners(ct).Y + 1))
        Next
        ' The wide singapore tile fills its row; the gaps show the menu's background.
        Assert.Equal(normal, Pixel(menu, 320, 300))
        ' x 175 lies in the gap between the two columns of the first row.
        Assert.Equal(Color.FromArgb(29, 29, 29).ToArgb(), Pixel(menu, 175, 100))
        ' With -1 no tile is pressed, so tile 3 shows its normal picture.
        Assert.Equal(normal, Pixel(ZenreLioItem.reconstructMenu(-1), 11, 351))
    End Sub

End Class
