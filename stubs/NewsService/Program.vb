' Stand-in for the news service that the program's SOAP proxy calls: starts NewsServer on the
' given port and data folder and runs until killed.
'   mono NewsService.exe PORT DATAFOLDER

Imports System.Threading

Module Program
    Function Main(ByVal args() As String) As Integer
        If args.Length < 2 Then
            Console.Error.WriteLine("usage: NewsService.exe PORT DATAFOLDER")
            Return 1
        End If
        Dim server As New NewsServer(Integer.Parse(args(0)), args(1))
        server.Start()
        Console.WriteLine("News service on http://127.0.0.1:" & args(0) & "/ serving " & args(1))
        Thread.Sleep(Timeout.Infinite)
        Return 0
    End Function
End Module
