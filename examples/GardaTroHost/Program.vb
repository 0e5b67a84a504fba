''' <summary>
''' Starts the host: GardaTroHost.exe [package]. With a package it opens that project; without one
''' it starts a new project.
''' </summary>
Module Program
    Sub Main(ByVal args() As String)
        Application.EnableVisualStyles()
        Application.Run(New HostForm(If(args.Length > 0, Path.GetFullPath(args(0)), Nothing)))
    End Sub
End Module
