Imports System.IO
Imports System.IO.Packaging
Imports Xunit

''' <summary>
''' Runs CmdLine.Module1.Main in process, and for cleanup runs the copied assembly as its own
''' process; Main answers 1 for success and 0 for failure in every case asserted here.
''' </summary>
Public Class Module1Tests
    ''' <summary>
    ''' These are the four files a project folder must hold; packing stores each as a part named
    ''' with a leading slash, which the first test reads back.
    ''' </summary>
    Private Shared ReadOnly PartNames() As String = {"ProjConfig.xml", "ProjDB.tmp", "ProjDrawing.mxg", "ProjDescription.rtf"}

    Private Shared Function NewFolder() As String
        ' A GUID in "N" form keeps each folder unique, so tests don't share files; the folders are
        ' left behind in the temp path.
        Dim folder As String = Path.Combine(Path.GetTempPath(), "CmdLineTests-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    Private Shared Function ProjectFolder(ParamArray names() As String) As String
        Dim folder As String = NewFolder()
        For Each name As String In names
            ' Each file's text carries its own name, so a part with the wrong content fails the
            ' comparison in the pack test.
            File.WriteAllText(Path.Combine(folder, name), "bytes of " & name)
        Next
        Return folder
    End Function

    <Fact>
    Public Sub PackWritesTheFourFilesAsParts()
        Dim folder As String = ProjectFolder(PartNames)
        Dim packageFile As String = Path.Combine(NewFolder(), "project.pkg")

        Assert.Equal(1, CmdLine.Module1.Main({folder, packageFile}))

        Using zip As Package = Package.Open(packageFile, FileMode.Open, FileAccess.Read)
            ' Exactly the four files become parts, each keeping its original text.
            Assert.Equal(4, zip.GetParts().Count())
            For Each name As String In PartNames
                Dim part As PackagePart = zip.GetPart(New Uri("/" & name, UriKind.Relative))
                Using reader As New StreamReader(part.GetStream())
                    Assert.Equal("bytes of " & name, reader.ReadToEnd())
                End Using
            Next
        End Using
    End Sub

    <Fact>
    Public Sub PackFailsForAMissingFolderOrFile()
        Dim packageFile As String = Path.Combine(NewFolder(), "project.pkg")
        ' A source folder that does not exist gives 0 and leaves no package file behind.
        Assert.Equal(0, CmdLine.Module1.Main({Path.Combine(NewFolder(), "none"), packageFile}))
        Assert.False(File.Exists(packageFile))

        ' ProjDrawing.mxg is left out, so one missing file of the four also makes Main give 0, as
        ' does a call with the folder alone.
        Dim folder As String = ProjectFolder("ProjConfig.xml", "ProjDB.tmp", "ProjDescription.rtf")
        Assert.Equal(0, CmdLine.Module1.Main({folder, packageFile}))
        Assert.Equal(0, CmdLine.Module1.Main({folder}))
    End Sub

    <Fact>
    Public Sub CleanupKeepsOnlyTheListedFilesAndFolders()
        Dim install As String = NewFolder()
        ' The program is copied into the install folder so that it runs from there; the files and
        ' folders made next are what cleanup must keep or delete.
        File.Copy(GetType(CmdLine.Module1).Assembly.Location, Path.Combine(install, "CmdLine.exe"))
        File.WriteAllText(Path.Combine(install, "GardaTro.dll"), "")
        File.WriteAllText(Path.Combine(install, "setup.log"), "")
        Directory.CreateDirectory(Path.Combine(install, "Data"))
        File.WriteAllText(Path.Combine(install, "Data", "kept.txt"), "")
        Directory.CreateDirectory(Path.Combine(install, "data"))
        Directory.CreateDirectory(Path.Combine(install, "Leftover", "Inner"))

        Dim start As New ProcessStartInfo("mono", """" & Path.Combine(install, "CmdLine.exe") & """")
        start.UseShellExecute = False
        start.RedirectStandardOutput = True
        ' The working directory is the temp path, not the install folder, so the assertions below
        ' show that cleanup works on the folder the program sits in.
        start.WorkingDirectory = Path.GetTempPath()
        Using run As Process = Process.Start(start)
            ' Output is read to the end before waiting, so a full pipe cannot stall the child; the
            ' wait is capped at 60 seconds.
            run.StandardOutput.ReadToEnd()
            Assert.True(run.WaitForExit(60000))
            Assert.Equal(1, run.ExitCode)
        End Using

        ' setup.log is gone while the program and GardaTro.dll stay; names are sorted ordinally so
        ' they compare as a fixed list.
        Assert.Equal({"CmdLine.exe", "GardaTro.dll"}, Directory.GetFiles(install).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f, StringComparer.Ordinal))
        ' Leftover goes with its inner folder, and Data stays with its file; where the file system
        ' tells names apart by case, data goes too, since only Data is left.
        Assert.Equal({"Data"}, Directory.GetDirectories(install).Select(Function(d) Path.GetFileName(d)))
        Assert.True(File.Exists(Path.Combine(install, "Data", "kept.txt")))
    End Sub
End Class
