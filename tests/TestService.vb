Imports System.IO
Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' The news service stand-in on a port of its own, serving data that the test writes: every
''' section's headlines, one story per link (the even ones with a picture), and service.txt.
''' </summary>
Friend Class TestService
    Implements IDisposable

    ''' <summary>
    ''' Holds sections, stories, files and service.txt; Dispose deletes it.
    ''' </summary>
    Public ReadOnly Folder As String
    Public ReadOnly Url As String
    Private ReadOnly server As NewsService.NewsServer

    ''' <summary>
    ''' counts(i) is the number of headlines of section i.
    ''' </summary>
    Public Sub New(ByVal ParamArray counts As Integer())
        ' With no arguments there are nine sections. The loop reads counts(0) to counts(8), so a
        ' caller passing counts must pass at least nine.
        If counts.Length = 0 Then counts = {12, 2, 25, 2, 2, 2, 2, 2, 2}
        Folder = Path.Combine(Path.GetTempPath(), "telvirix-service-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(Folder, "sections"))
        Directory.CreateDirectory(Path.Combine(Folder, "stories"))
        Directory.CreateDirectory(Path.Combine(Folder, "files"))
        For section As Integer = 0 To 8
            Dim items As New XElement("NewDataSet")
            For n As Integer = 1 To counts(section)
                Dim id As String = StoryId(section, n)
                items.Add(<Item><title>Headline <%= id %></title><link><%= Link(section, n) %></link><description>About <%= id %></description><pubDate>Line <%= id %></pubDate></Item>)
                ' Only even n get a picture, e.g. section 2, n 4 gives id 204 and pic204.jpg.
                Dim picture As String = If(n Mod 2 = 0, "pic" & id & ".jpg", "")
                Dim story = <NewDataSet><Table><title>Title <%= id %></title><subtitle>Subtitle <%= id %></subtitle><date>15 Dec 2026</date><by>By Reporter <%= id %></by><story>Text of story <%= id %>.</story><prestory>Caption <%= id %></prestory><storyImg><%= picture %></storyImg></Table></NewDataSet>
                story.Save(Path.Combine(Folder, "stories", "STIStory_" & id & ".xml"))
                If picture <> "" Then
                    Using bmp As New Bitmap(120, 90)
                        Using g As Graphics = Graphics.FromImage(bmp)
                            g.Clear(Color.FromArgb(40, 80, 160))
                        End Using
                        bmp.Save(Path.Combine(Folder, "files", picture), Imaging.ImageFormat.Jpeg)
                    End Using
                End If
            Next
            items.Save(Path.Combine(Folder, "sections", section & ".xml"))
        Next
        File.WriteAllText(Path.Combine(Folder, "files", "update.cab"), "update package")
        Settings("1.0", False, False)

        ' Binding port 0 lets the system pick a free port. The listener stops so that NewsServer
        ' can bind that port.
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Url = "http://127.0.0.1:" & port & "/"
        server = New NewsService.NewsServer(port, Folder)
        server.Start()
    End Sub

    Public Shared Function StoryId(ByVal section As Integer, ByVal n As Integer) As String
        ' Section, then n in two digits: section 3, n 7 gives 307. From n 100 on, three digits
        ' follow.
        Return section & n.ToString("00")
    End Function

    Public Shared Function Link(ByVal section As Integer, ByVal n As Integer) As String
        ' The file name carries the same STIStory_ and id as the story file saved in the
        ' constructor.
        Return "http://news.example/s" & section & "/STIStory_" & StoryId(section, n) & ".html"
    End Function

    Public Sub Settings(ByVal minVersion As String, ByVal byPass As Boolean, ByVal fromMarket As Boolean)
        ' Writes key=value lines; VB writes the Booleans as True or False.
        File.WriteAllLines(Path.Combine(Folder, "service.txt"), {"minVersion=" & minVersion, "version=2.5", "updateFile=update.cab", "byPass=" & byPass, "fromMarket=" & fromMarket})
    End Sub

    Public Sub [Stop]()
        ' The service stops answering while its folder stays; Dispose also deletes the folder.
        server.Stop()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        server.Stop()
        Directory.Delete(Folder, True)
    End Sub
End Class
