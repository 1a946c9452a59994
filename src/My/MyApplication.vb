Namespace My
    ''' <summary>
    ''' The start: frmSplash's default instance is the main form. A first command-line argument is
    ''' the news service's address, given to the splash's proxy before its first call.
    ''' </summary>
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = My.Forms.frmSplash
            If CommandLineArgs.Count > 0 Then My.Forms.frmSplash.ST.Url = CommandLineArgs(0)
        End Sub
    End Class
End Namespace
