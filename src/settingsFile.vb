' Holds the application's settings and shared state as public module fields and stores the
' settings as name/value rows in a hidden XML file. loadSettings reads the file into the fields
' and, if anything fails, calls saveSettings, which writes the current fields and then calls
' loadSettings again, so the fields end up re-read from the file just written. The module also
' keeps the list of read articles in ra.dat and animates a sync indicator from a background
' thread. It also ages or clears the story cache under cachePath and moves that cache to or from
' the storage card.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Threading
Imports Microsoft.VisualBasic
Imports System.Drawing
Imports System.Data


Module settingsFile

    Enum section
        TopStories
        World
        Singapore
        SEAsia
        Asia
        Money
        Sports
        ScienceTechnology
        Lifestyle
    End Enum


    ''' <summary>
    ''' Shared by saveSettings and loadSettings. ReadXml adds rows to whatever the table already
    ''' holds, so a Select may return duplicates, and each read takes the first match.
    ''' </summary>
    Dim dt As New DataTable("settings")

    ''' <summary>
    ''' Current settings format. A file whose stored settingsVER is lower is rewritten by
    ''' loadSettings from the current field values.
    ''' </summary>
    Const settingsVERSION As Integer = 3

    Public pbsyncState As PictureBox
    Public readArticles As DataTable

    Public fontSize As Integer = 8
    Public deviceGUID As String = ""
    Public deviceModel As String = ""

    Public syncAll As Boolean = False
    Public haveSchema As Boolean = False
    Public showImages As Boolean = True
    Public syncImages As Boolean = False
    Public storage As Boolean = False

    ''' <summary>
    ''' Holds the version read from the file. saveSettings always writes settingsVERSION instead, so
    ''' the reload that follows a save passes the version check.
    ''' </summary>
    Public settingsVER As Integer = settingsVERSION

    ''' <summary>
    ''' These defaults give a zero span between syncStart and syncEnd and put syncEnd 7 hours back.
    ''' shouldSync sees 7 ≥ 6 hours and returns True on a fresh install.
    ''' </summary>
    Public lastSync As DateTime = Now.AddDays(-7)
    Public syncStart As DateTime = Now.AddHours(-7)
    Public syncEnd As DateTime = Now.AddHours(-7)

    Public cachePath As String = "\Application Data\ZenreLio\TelteNia Mobile\"

    Public offline As Boolean = False
    Public ready4Syn As Integer = -9


    Public perPage As Integer = 10

    Public Sub saveSettings()
        dt.Rows.Clear()
        If dt.Columns.Count = 0 Then
            dt.Columns.Add("name")
            dt.Columns.Add("value")
        End If

        Dim dr As DataRow
        dr = dt.NewRow
        dr("name") = "fontSize"
        dr("value") = fontSize
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr("name") = "syncAll"
        dr("value") = syncAll
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr("name") = "lastSync"
        dr("value") = parseDATETIME(lastSync)
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr("name") = "syncStart"
        dr("value") = parseDATETIME(syncStart)
        dt.Rows.Add(dr)
        dr = dt.NewRow

        dr("name") = "syncEnd"
        dr("value") = parseDATETIME(syncEnd)
        dt.Rows.Add(dr)
        dr = dt.NewRow

        dr("name") = "haveSchema"
        dr("value") = haveSchema
        dt.Rows.Add(dr)
        dr = dt.NewRow

        dr("name") = "showImages"
        dr("value") = showImages
        dt.Rows.Add(dr)
        dr = dt.NewRow

        dr("name") = "syncImages"
        dr("value") = syncImages
        dt.Rows.Add(dr)

        ' Runs before the GUID and model rows are written, so a blank or generic identity is
        ' refreshed at each save.
        getDeviceInfo()
        dr = dt.NewRow
        dr("name") = "deviceGUID"
        dr("value") = deviceGUID
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr("name") = "deviceModel"
        dr("value") = deviceModel
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr("name") = "storage"
        dr("value") = storage
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr("name") = "cachePath"
        dr("value") = cachePath
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr("name") = "perPage"
        dr("value") = perPage
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr("name") = "settingsVER"
        dr("value") = settingsVERSION
        dt.Rows.Add(dr)


        ' Setting Attributes to Hidden replaces every other attribute the file had.
        dt.WriteXml(My.Resources.settingsPath & My.Resources.settingsFilename)
        Dim fi As New FileInfo(My.Resources.settingsPath & My.Resources.settingsFilename)
        fi.Attributes = FileAttributes.Hidden

        ' Reloading keeps the fields in step with the file. If loading fails again, it calls
        ' saveSettings once more.
        loadSettings()
    End Sub

    Private Sub getDeviceInfo()
        ' The engine is asked again while the model is still the generic one, so a later
        ' successful query replaces the random GUID with the serial number.
        If deviceGUID = "" Or deviceModel = "" Or deviceModel = "GENERIC DEVICE" Then
            Try
                Dim deviceEngine As New Engine
                Dim info As Engine.GeneralInfo
                info = deviceEngine.getGeneralInfo
                deviceGUID = info.SerialNumber
                deviceModel = info.Model
                deviceEngine = Nothing
            Catch ex As Exception
                ' After a first failure the GUID is random and the model is generic. Later
                ' failures keep that GUID, so the device identity stays the same across saves.
                If Not deviceModel = "GENERIC DEVICE" Then
                    deviceGUID = System.Guid.NewGuid().ToString()
                    deviceModel = "GENERIC DEVICE"
                End If
            End Try
        End If
    End Sub

    Public Sub loadSettings()

        Dim settingsDir As String = My.Resources.settingsPath

        ' The directories are created before the file is read, so cachePath here is the value from
        ' before this load, either the default or the previous one.
        If Not IO.Directory.Exists(settingsDir) Then
            IO.Directory.CreateDirectory(settingsDir)
            Dim di As New DirectoryInfo(settingsDir)
            di.Attributes = FileAttributes.Hidden
        End If
        If Not IO.Directory.Exists(cachePath) Then
            IO.Directory.CreateDirectory(cachePath)
            Dim di As New DirectoryInfo(cachePath)
            di.Attributes = FileAttributes.Hidden
        End If
        If Not IO.Directory.Exists(cachePath + "c\") Then
            IO.Directory.CreateDirectory(cachePath + "c\")
            Dim di As New DirectoryInfo(cachePath + "c\")
            di.Attributes = FileAttributes.Hidden
        End If

        Try
            If dt.Columns.Count = 0 Then
                dt.Columns.Add("name")
                dt.Columns.Add("value")
            End If

            dt.ReadXml(settingsDir & My.Resources.settingsFilename)
            Dim ra As DataRow()
            ra = dt.Select("name='fontSize'")
            ' Values come back from XML as strings. Option Strict Off lets them convert late to
            ' the field types, so "8" becomes 8 and "True" becomes True. A missing row makes ra(0)
            ' throw, which sends control to the rewrite in the Catch.
            fontSize = ra(0).Item("value")


            ra = dt.Select("name='syncAll'")
            syncAll = ra(0).Item("value")

            ra = dt.Select("name='lastSync'")
            lastSync = reverseparseDATETIME(ra(0).Item("value"))

            ra = dt.Select("name='syncStart'")
            syncStart = reverseparseDATETIME(ra(0).Item("value"))

            ra = dt.Select("name='syncEnd'")
            syncEnd = reverseparseDATETIME(ra(0).Item("value"))

            ra = dt.Select("name='haveSchema'")
            haveSchema = ra(0).Item("value")

            ra = dt.Select("name='showImages'")
            showImages = ra(0).Item("value")

            ra = dt.Select("name='syncImages'")
            syncImages = ra(0).Item("value")

            ra = dt.Select("name='deviceGUID'")
            deviceGUID = ra(0).Item("value")

            ra = dt.Select("name='deviceModel'")
            deviceModel = ra(0).Item("value")

            ra = dt.Select("name='settingsVER'")
            settingsVER = ra(0).Item("value")

            ra = dt.Select("name='storage'")
            storage = ra(0).Item("value")

            ra = dt.Select("name='cachePath'")
            cachePath = ra(0).Item("value")

            ra = dt.Select("name='perPage'")
            perPage = ra(0).Item("value")

            ' An older file is handled like a failed read. Fields already read keep their stored
            ' values, and the rest keep their current values when the file is rewritten.
            If settingsVER < settingsVERSION Then
                Throw New Exception("newSETTINGS")
            End If
        Catch ex As Exception
            saveSettings()

        End Try
    End Sub

    Public Function parseDATETIME(ByVal dt As DateTime) As String
        ' The invariant culture keeps "/" and ":" as they are written, whatever the current
        ' culture's separators, so reverseparseDATETIME's fixed offsets hold.
        Return dt.ToString("dd/MM/yy HH:mm:ss", Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Reads the fixed "dd/MM/yy HH:mm:ss" layout by offset: day at 0, month at 3, year at 6, hour
    ''' at 9, minute at 12 and second at 15. The century is always read back as 20, so only years
    ''' written by parseDATETIME within that century round-trip.
    ''' </summary>
    Public Function reverseparseDATETIME(ByVal dt As String) As DateTime
        Return New DateTime(CInt("20" + dt.Substring(6, 2)), CInt(dt.Substring(3, 2)), CInt(dt.Substring(0, 2)), CInt(dt.Substring(9, 2)), CInt(dt.Substring(12, 2)), CInt(dt.Substring(15, 2)))
    End Function

    Public Function shouldSync() As Boolean
        ' Syncing is considered only when the device is online and syncAll is set.
        If Not offline And syncAll Then
            ' A syncStart later than syncEnd gives a negative span and returns True at once.
            If syncEnd.Subtract(syncStart).TotalHours < 0 Then
                Return True
            Else
                ' Otherwise a sync is due once 6 hours have passed since syncEnd. At 5.5 hours the
                ' result is False, and at exactly 6 it is True.
                If Not Now.Subtract(syncEnd).TotalHours < 6 Then
                    Return True
                Else
                    Return False
                End If
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Selects the indicator image: 0 animates, -1 shows offline and 1 shows synced.
    ''' </summary>
    Public syncState As Integer = -1
    Dim _syncAni As Integer = 0

    ''' <summary>
    ''' pbsyncState must be set first. Each call starts its own thread, which stops on its own when
    ''' syncState leaves 0.
    ''' </summary>
    Public Sub startSyncState()
        Dim t As Thread
        t = New Thread(AddressOf updateSyncState)
        t.Start()
    End Sub

    Private Sub updateSyncState()
        Try
            Do While syncState = 0
                ' Steps through frames 1, 2, 3, 4, 0 and then repeats, every half second.
                _syncAni = (_syncAni + 1) Mod 5
                ' Invoke runs the image change on the PictureBox's own thread, because a control
                ' may not be touched from this worker.
                pbsyncState.Invoke(New EventHandler(AddressOf workerUpdatepbSync))
                Thread.Sleep(500)
            Loop
            ' One last update after the loop shows the offline or synced image. If syncState was
            ' not 0 at the start, only this update runs.
            _syncAni = 0
            pbsyncState.Invoke(New EventHandler(AddressOf workerUpdatepbSync))
        Catch ex As Exception

        End Try
    End Sub

    Private Sub workerUpdatepbSync(ByVal sender As Object, ByVal e As EventArgs)
        If syncState = 0 Then
            If _syncAni = 0 Then
                pbsyncState.Image = My.Resources.conn_sync0
            ElseIf _syncAni = 1 Then
                pbsyncState.Image = My.Resources.conn_sync1
            ElseIf _syncAni = 2 Then
                pbsyncState.Image = My.Resources.conn_sync2
            ElseIf _syncAni = 3 Then
                pbsyncState.Image = My.Resources.conn_sync3
            ElseIf _syncAni = 4 Then
                pbsyncState.Image = My.Resources.conn_sync4
            End If
        ElseIf syncState = -1 Then
            pbsyncState.Image = My.Resources.conn_offline
        ElseIf syncState = 1 Then
            pbsyncState.Image = My.Resources.conn_synced
        End If
    End Sub

    Public Sub callCleaner()
        saveSettings()
        saveReadArticles()
        ' Saving first writes the settings and the read list to disk before cache files are
        ' deleted.
        Dim ffs As String() = Directory.GetFiles(cachePath & "c\", "s*")
        For Each f As String In ffs
            ' Only stories and their pictures, whose names start with "s", are aged; the story
            ' schema "s" is kept. Age is counted in whole days and compared with minCacheHour.
            If Path.GetFileName(f) <> "s" AndAlso Not Now.Subtract(File.GetCreationTime(f)).Days <= CInt(My.Resources.minCacheHour) Then
                File.Delete(f)
            End If
        Next
    End Sub

    Public Sub clearCache()
        Dim ffs As String() = Directory.GetFiles(cachePath & "c\", "*")
        For Each f As String In ffs
            Try
                ' The "s" and "h" files are kept. A file that cannot be deleted is skipped, and
                ' the rest of the loop still runs.
                If Not (Path.GetFileName(f) = "s" Or Path.GetFileName(f) = "h") Then
                    File.Delete(f)
                End If
            Catch ex As Exception

            End Try
        Next
        ' Resetting these to the field defaults makes shouldSync return True again, provided the
        ' device is online and syncAll is set.
        haveSchema = False
        lastSync = Now.AddDays(-7)
        syncStart = Now.AddHours(-7)
        syncEnd = Now.AddHours(-7)

        saveSettings()
    End Sub

    '----------- READ ARTICLES -------
    Public Sub loadReadArticles()
        ' Starts from an empty table each time, so a missing or unreadable ra.dat leaves an empty
        ' list. This must run before readArticle or isReadArticle use readArticles.
        readArticles = New DataTable("articles")
        readArticles.Columns.Add(New DataColumn("articleurl"))
        Try
            readArticles.ReadXml(My.Resources.settingsPath + "ra.dat")
        Catch ex As Exception
        End Try

    End Sub

    Public Sub readArticle(ByVal url As String)
        ' The membership check keeps each URL in the list at most once.
        If Not isReadArticle(url) Then
            Dim dr As DataRow = readArticles.NewRow
            dr("articleurl") = url
            readArticles.Rows.Add(dr)
        End If
    End Sub

    Public Function isReadArticle(ByVal url As String) As Boolean
        ' Doubling single quotes escapes them in the filter expression, so a URL containing it's
        ' is matched as articleurl='it''s'.
        If readArticles.Select("articleurl='" + Replace(url, "'", "''") + "'").Length = 0 Then
            Return False
        Else
            Return True
        End If
    End Function

    Public Sub saveReadArticles()
        Try
            ' Write errors are ignored, so marks added since the last successful save are lost if
            ' this fails.
            readArticles.WriteXml(My.Resources.settingsPath + "ra.dat")
        Catch ex As Exception
        End Try
    End Sub

    '------- STORAGE CACHE --------
    Public Function testStorage() As Boolean
        Try
            ' A missing card throws here and lands in the Catch, so any failure, including failed
            ' directory creation, returns False.
            If Not Directory.Exists("\Storage Card") Then Throw New Exception("StorageNotFoundException")

            If Not IO.Directory.Exists("\Storage Card" + cachePath) Then
                IO.Directory.CreateDirectory("\Storage Card" + cachePath)
                Dim di As New DirectoryInfo("\Storage Card" + cachePath)
                di.Attributes = FileAttributes.Hidden
            End If
            If Not IO.Directory.Exists("\Storage Card" + cachePath + "c\") Then
                IO.Directory.CreateDirectory("\Storage Card" + cachePath + "c\")
                Dim di As New DirectoryInfo("\Storage Card" + cachePath + "c\")
                di.Attributes = FileAttributes.Hidden
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Sub transferCache(ByVal toStorage As Boolean)

        Dim oldCachePath As String = cachePath

        If toStorage = True Then
            ' The storage path is built from settingsPath, not from the current cachePath. The new
            ' cachePath and storage value reach the settings file only at the next saveSettings.
            cachePath = "\Storage Card" + My.Resources.settingsPath
            storage = True
        Else
            cachePath = My.Resources.settingsPath
            storage = False
        End If


        ' The destination "c\" folder is not created here, and testStorage creates it on the card.
        ' A file whose move fails stays in the old folder.
        For Each f As String In Directory.GetFiles(oldCachePath + "c\", "*")
            Try
                Dim fi As New FileInfo(f)
                IO.File.Move(f, cachePath + "c\" + fi.Name)
            Catch ex As Exception
            End Try
        Next
    End Sub

End Module
