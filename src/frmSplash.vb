Imports System.Threading
Imports System.Net
Imports System.IO
Imports System.Collections

Public Class frmSplash
    Public ST As New TelviRix.ws.wsTelteNia
    ''' <summary>
    ''' Set by the ping thread when the server answers; the load timer reads it to move the progress
    ''' bar past 90, then clears it.
    ''' </summary>
    Dim loaded As Boolean = False
    ''' <summary>
    ''' Makes sure the ping thread is started only on the first timer tick.
    ''' </summary>
    Dim called As Boolean = False
    ''' <summary>
    ''' Once True, later calls to displaySections skip the server version check.
    ''' </summary>
    Dim canShow As Boolean = False
    ''' <summary>
    ''' Index of the section whose headlines are shown, from 0 to 8; -1 until one is opened.
    ''' </summary>
    Dim sectionID As Integer = -1
    Dim sections As frmSections
    Dim newsList As frmSectionNews

    ''' <summary>
    ''' Nine headline tables, indexes 0 to 8, one per section, filled by separate threads in
    ''' storeHeadlines.
    ''' </summary>
    Public rssDTs(8) As DataTable
    ''' <summary>
    ''' Guarded by SyncLock on rssDTs so that only the first thread writes the shared headline
    ''' schema.
    ''' </summary>
    Dim schemaOnce As Boolean = False

    Private Sub frmSplash_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Icon = My.Resources.icon
        settingsFile.loadSettings()
        settingsFile.loadReadArticles()

        ST.UserAgent = "Mozilla/4.0 (compatible; ZenreLio ST " & My.Resources.version & "; MS .NET CF Web Services Client Protocol 3.5.9198.0)"
    End Sub

    ''' <summary>
    ''' The bar climbs one step per tick and holds at 90 until the ping succeeds or offline mode is
    ''' set. Either case jumps it to 91, and the same tick adds one to make 92. At 100 the timer
    ''' stops, sections are loaded and shown, and a background sync may start.
    ''' </summary>
    Private Sub tmrLoad_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrLoad.Tick
        If Not called Then
            called = True
            Dim tPing As New Thread(AddressOf pingSVR)
            tPing.Start()

        End If

        If loaded Or (settingsFile.offline And progressBar.Value < 91) Then
            progressBar.Value = 91
            loaded = False
        End If

        ' Value 90 is a wait state: no increment happens here, so the bar stays put until the
        ' branch above moves it.
        If progressBar.Value = 90 Then
            progressBar.Value = 90
        ElseIf progressBar.Value = 100 Then
            tmrLoad.Enabled = False

            progressBar.Hide()

            ' loadRSS only starts the nine download threads and returns without waiting for them.
            loadRSS()
            displaySections()

            progressBar.Dispose()
            pbSplash.Dispose()

            Me.Hide()

            ' syncState 0 marks a sync in progress, 1 an online session with nothing left to sync,
            ' and -1 offline.
            If settingsFile.shouldSync() Then
                settingsFile.syncStart = Now()
                settingsFile.saveSettings()
                settingsFile.syncState = 0

                Dim tSyncer As New Thread(AddressOf syncStories)
                tSyncer.Start()
            ElseIf Not settingsFile.offline Then
                settingsFile.syncState = 1
            End If

            settingsFile.startSyncState()


        Else
            progressBar.Value += 1
        End If
    End Sub

#Region "Ping and Update"
    ''' <summary>
    ''' Runs on its own thread. A reply other than "pong" leaves loaded False, so the bar stays at
    ''' 90. An exception from either call takes the Catch path.
    ''' </summary>
    Private Sub pingSVR()
        Try
            If ST.ping() = "pong" Then
                loaded = True
                ST.registerDevice(settingsFile.deviceGUID, settingsFile.deviceModel, My.Resources.version)
            End If
        Catch ex As Exception
            ' TimeSpan.Days truncates, so a last sync 6 days 23 hours ago still counts as under 7
            ' and allows offline reading.
            If (Now() - settingsFile.lastSync).Days < 7 And settingsFile.syncAll Then
                MessageBox.Show("You are currently offline. Opening synced articles")
                settingsFile.offline = True

                settingsFile.syncState = -1
            ElseIf settingsFile.syncAll Then
                MessageBox.Show("You are currently offline. You do not have stories that were synced beforehand. Good bye!")
                Application.Exit()
            ElseIf Not settingsFile.syncAll Then
                MessageBox.Show("You are currently offline and do not have offline sync enabled. Good bye!")
                Application.Exit()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Ends the application whichever button is chosen, after starting the downloaded file when the
    ''' answer is Yes.
    ''' </summary>
    Private Sub doLocalUpdate()
        If MessageBox.Show("Upgrade Available!" & vbCrLf & "Version:" & ST.getVersion() & " now available!." & vbCrLf & vbCrLf & "Download?", "TelteNia Mobile: Update", MessageBoxButtons.YesNo, MessageBoxIcon.None, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
            Cursor.Current = Cursors.WaitCursor
            Cursor.Show()
            downloadUpdate()
            Cursor.Hide()
            Cursor.Current = Cursors.Default

            Process.Start("xdg-open", My.Resources.filename)
        Else
            MessageBox.Show("Good bye.")
        End If

        Application.Exit()
    End Sub

    ''' <summary>
    ''' Copies the update to My.Resources.filename in 4096-byte chunks; a Read returning 0 marks the
    ''' end of the response.
    ''' </summary>
    Private Sub downloadUpdate()
        Dim size As Integer
        Dim buffer() As Byte

        Dim req As HttpWebRequest = HttpWebRequest.Create(ST.getLatestVersionURL())
        req.Method = "GET"
        Dim rep As HttpWebResponse = req.GetResponse()

        ' Both streams are closed also when the download fails partway.
        Using inStream As Stream = rep.GetResponseStream, outStream As New FileStream(My.Resources.filename, FileMode.Create)

            ReDim buffer(4095)
            size = inStream.Read(buffer, 0, buffer.Length)

            While (size > 0)
                outStream.Write(buffer, 0, size)
                size = inStream.Read(buffer, 0, buffer.Length)
            End While

        End Using
    End Sub


#End Region

#Region "RSS Downloaders and Sync"
    ''' <summary>
    ''' Each thread calls storeHeadlines with a fixed index, so the nine tables can arrive in any
    ''' order.
    ''' </summary>
    Private Sub loadRSS()
        Dim tTopStories As New Thread(AddressOf getTopStories)
        Dim tSingapore As New Thread(AddressOf getSingaporeNews)
        Dim tSEAsia As New Thread(AddressOf getSEAsiaNews)
        Dim tAsia As New Thread(AddressOf getAsiaNews)
        Dim tWorld As New Thread(AddressOf getWorldNews)
        Dim tFinance As New Thread(AddressOf getFinanceNews)
        Dim tSports As New Thread(AddressOf getSportsNews)
        Dim tTech As New Thread(AddressOf getTechNews)
        Dim tLifestyle As New Thread(AddressOf getLifestyleNews)

        tTopStories.Start()
        tSingapore.Start()
        tSEAsia.Start()
        tAsia.Start()
        tWorld.Start()
        tFinance.Start()
        tSports.Start()
        tTech.Start()
        tLifestyle.Start()


        If settingsFile.syncAll Then
            settingsFile.saveSettings()
        End If
    End Sub

    ''' <summary>
    ''' Offline, reads the schema from cachePath &amp; "c\h" and the rows from that path with the
    ''' index appended, such as "c\h3". Online, fetches section i from the service, and with syncAll
    ''' on, caches it to the same file names.
    ''' </summary>
    Private Sub storeHeadlines(ByVal i As Integer)

        Dim cPath As String = settingsFile.cachePath & "c\h"

        If settingsFile.offline Then
            rssDTs(i) = New DataTable("Item")
            rssDTs(i).ReadXmlSchema(cPath)

            rssDTs(i).ReadXml(cPath & i)
        Else
            ' Index 1 is world news and 2 is Singapore news, which differs from the thread start
            ' order in loadRSS.
            If i = 0 Then
                rssDTs(i) = ST.getTopStories().Tables("Item")
            ElseIf i = 1 Then
                rssDTs(i) = ST.getWorldNews().Tables("Item")
            ElseIf i = 2 Then
                rssDTs(i) = ST.getSingaporeNews().Tables("Item")
            ElseIf i = 3 Then
                rssDTs(i) = ST.getSEAsiaNews().Tables("Item")
            ElseIf i = 4 Then
                rssDTs(i) = ST.getAsiaNews().Tables("Item")
            ElseIf i = 5 Then
                rssDTs(i) = ST.getFinanceNews().Tables("Item")
            ElseIf i = 6 Then
                rssDTs(i) = ST.getSportsNews().Tables("Item")
            ElseIf i = 7 Then
                rssDTs(i) = ST.getTechNews().Tables("Item")
            ElseIf i = 8 Then
                rssDTs(i) = ST.getLifestyleNews().Tables("Item")
            End If

            If settingsFile.syncAll Then
                rssDTs(i).WriteXml(cPath & i)
                SyncLock rssDTs
                    If Not schemaOnce Then
                        schemaOnce = True
                        rssDTs(i).WriteXmlSchema(cPath)
                    End If
                End SyncLock
            End If

            ' The last of the nine sections to come in brings ready4Syn to 0; with offline sync
            ' on, all their headlines are cached then.
            If Threading.Interlocked.Increment(settingsFile.ready4Syn) = 0 And settingsFile.syncAll Then
                settingsFile.lastSync = Now()
            End If
        End If
    End Sub

    Private Sub getTopStories()
        storeHeadlines(0)
    End Sub

    Private Sub getWorldNews()
        storeHeadlines(1)
    End Sub

    Private Sub getSingaporeNews()
        storeHeadlines(2)
    End Sub

    Private Sub getSEAsiaNews()
        storeHeadlines(3)
    End Sub

    Private Sub getAsiaNews()
        storeHeadlines(4)
    End Sub

    Private Sub getFinanceNews()
        storeHeadlines(5)
    End Sub

    Private Sub getSportsNews()
        storeHeadlines(6)
    End Sub

    Private Sub getTechNews()
        storeHeadlines(7)
    End Sub

    Private Sub getLifestyleNews()
        storeHeadlines(8)
    End Sub

    ''' <summary>
    ''' Polls every two seconds until all nine sections have been stored, because it walks every
    ''' table in rssDTs.
    ''' </summary>
    Private Sub syncStories()
        While settingsFile.ready4Syn <> 0
            Thread.Sleep(2000)
        End While
        Dim synImage As Boolean = False
        Dim storyImages As New ArrayList

        Dim cPath As String = settingsFile.cachePath & "c\s"

        For Each RSS As DataTable In rssDTs
            For Each row As DataRow In RSS.Rows
                ' Column 1 of each headline row holds the story URL.
                Dim url As String = row(1)
                ' The cache name is the URL's last segment with ".html" and "STIStory_" removed;
                ' for example, ".../STIStory_123.html" becomes cPath & "123".
                Dim path As String = cPath & url.Substring(url.LastIndexOf("/") + 1).Replace(".html", "").Replace("STIStory_", "")

                ' Stories already cached are not fetched again, so a second sync only downloads
                ' new ones.
                If Not File.Exists(path) Then

                    Try
                        Dim storyEx As DataSet = ST.getStory(url, settingsFile.deviceGUID)
                        storyEx.WriteXml(path)

                        Try
                            ' A story with no rows or no storyImg column throws here; the empty
                            ' Catch skips its image but keeps the saved story.
                            Dim storyImg As String = storyEx.Tables(0).Rows(0).Item("storyImg")
                            If Not String.IsNullOrEmpty(storyImg) Then
                                Dim item(0 To 1) As String
                                item(0) = url
                                item(1) = storyImg
                                storyImages.Add(item)

                            End If
                        Catch ex As Exception

                        End Try
                        ' The story schema lives at cPath itself. It is rewritten whenever the
                        ' flag is unset or the file has been deleted.
                        If Not settingsFile.haveSchema Or Not File.Exists(cPath) Then
                            storyEx.WriteXmlSchema(cPath)
                            settingsFile.haveSchema = True
                            settingsFile.saveSettings()
                        End If
                    Catch ex As Exception
                    End Try
                End If

            Next
        Next

        If settingsFile.syncImages Then

            For Each images As String() In storyImages.ToArray()
                ' Uses the same name as the story with ".jpg" in place of ".html", for example
                ' "123.jpg".
                Dim path As String = cPath & images(0).Substring(images(0).LastIndexOf("/") + 1).Replace(".html", ".jpg").Replace("STIStory_", "")
                If Not File.Exists(path) Then
                    Try
                        Dim req As HttpWebRequest = HttpWebRequest.Create(images(1))
                        ' The bitmap reads from the response stream, so it is saved before both
                        ' are released.
                        Using rep As HttpWebResponse = req.GetResponse, bm As New Bitmap(rep.GetResponseStream())
                            Using fs As New FileStream(path, FileMode.Create)
                                ' The image is re-encoded as JPEG whatever format the server sent.
                                bm.Save(fs, Imaging.ImageFormat.Jpeg)
                            End Using
                        End Using

                    Catch ex As Exception

                    End Try
                End If
            Next

        End If

        ' Marks the sync as finished and records its end time in the saved settings.
        settingsFile.syncState = 1

        settingsFile.syncEnd = Now()
        settingsFile.saveSettings()
    End Sub
#End Region

    Private Sub runUpdateProtocol()
        ' And binds tighter than Or, and neither short-circuits, so getFromMarket and byPass are
        ' both called on every run. A "false" marketplace build whose service says to use the
        ' market, or a "true" build without bypass, only gets the message.
        If My.Resources.marketplace = "false" And ST.getFromMarket() Or My.Resources.marketplace = "true" And Not ST.byPass() Then
            MessageBox.Show("Its time for an upgrade!" & vbCrLf & "Version" & ST.getVersion() & " is now available from Windows MarketPlace. Please update!")
        ElseIf My.Resources.marketplace = "false" Or My.Resources.marketplace = "true" And ST.byPass() Then
            doLocalUpdate()
        End If
    End Sub

    ''' <summary>
    ''' Online, the installed version is checked first. Val reads the leading number, so "1.2.3" is
    ''' sent as 1.2. If the check fails, canShow stays False and the sections form is not shown.
    ''' </summary>
    Private Sub displaySections()
        If Not canShow Then
            If Not settingsFile.offline Then
                If Not ST.isMinVersion(Val(My.Resources.version)) Then
                    runUpdateProtocol()
                Else
                    canShow = True
                End If
            Else
                canShow = True
            End If
        End If

        If canShow Then
            If sections Is Nothing Then
                ' Created once and kept; it receives this form so that it can call back into the
                ' display methods.
                sections = New frmSections(Me)

                If settingsFile.syncAll And settingsFile.offline Then
                    settingsFile.syncState = -1
                End If
            End If

            ' Runs on every display, not just on creation.
            sections.transferSync()
            sections.Show()
        End If


    End Sub

    ''' <summary>
    ''' Reuses a single headlines form, reloading it for each section.
    ''' </summary>
    Public Sub displaySectionHeadlines(ByVal _sectionID As Integer)
        If newsList Is Nothing Then
            newsList = New frmSectionNews(Me)
        End If

        newsList.loadNews(_sectionID)
        sectionID = _sectionID
        newsList.Show()
    End Sub

    Public Sub displayNextSectionHeadlines()
        ' Wraps forward: from section 8, (8 + 1) Mod 9 gives 0.
        displaySectionHeadlines((sectionID + 1) Mod 9)
    End Sub

    Public Sub displayPreviousSectionHeadlines()
        ' Wraps backward: from 0 the ID is set to 9 so the call below opens 8; from 3 it opens 2.
        If sectionID = 0 Then
            sectionID = 9
        End If
        displaySectionHeadlines(sectionID - 1)
    End Sub

    ''' <summary>
    ''' Expects newsList to exist already, which happens once displaySectionHeadlines has run.
    ''' </summary>
    Public Sub helpClose()
        displaySections()
        newsList.Hide()
    End Sub
End Class
