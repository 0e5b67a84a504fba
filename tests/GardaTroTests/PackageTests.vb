Imports System.IO
Imports GardaTro
Imports Xunit

Public Class PackageTests
    ''' <summary>
    ''' Each part is written with text naming that part, so a part that unpacks under the wrong name
    ''' fails the content check below.
    ''' </summary>
    Private Shared ReadOnly Parts As String() = {"ProjConfig.xml", "ProjDB.tmp", "ProjDrawing.mxg", "ProjDescription.rtf"}

    <Fact>
    Public Sub APackedFolderUnpacksToItsFilesAndAPartCanBeReplaced()
        Using host As New Host()
            Dim folder As String = Path.Combine(host.Folder, "project")
            Directory.CreateDirectory(folder)
            For Each part As String In Parts
                File.WriteAllText(Path.Combine(folder, part), "content of " & part)
            Next
            Dim package As String = Path.Combine(host.Folder, "一号楼.azp")
            Dim opened As String = Path.Combine(host.Folder, "opened")

            ' Packing with True and unpacking into a fresh folder must give back exactly these
            ' four names, order aside, each with its own text.
            Assert.True(FileOperate.CompressFolder(folder, package, True))
            Assert.True(FileOperate.DecompressFile(opened, package, True))
            Assert.Equal(Parts.OrderBy(Function(p) p), Directory.GetFiles(opened).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(p) p))
            Assert.All(Parts, Sub(part) Assert.Equal("content of " & part, File.ReadAllText(Path.Combine(opened, part))))

            ' A shorter database replaces the old part whole.
            File.WriteAllText(Path.Combine(folder, "ProjDB.tmp"), "abc")
            ' Only the database entry is written again; its old text is longer than "abc", so any
            ' tail of the old part left in the package would show in the next read.
            Assert.True(FileOperate.CompressFile(Path.Combine(folder, "ProjDB.tmp"), package, True))
            Assert.True(FileOperate.DecompressFile(opened, package, True))
            Assert.Equal("abc", File.ReadAllText(Path.Combine(opened, "ProjDB.tmp")))
            ' The parts that were not written again come back unchanged.
            Assert.Equal("content of ProjDrawing.mxg", File.ReadAllText(Path.Combine(opened, "ProjDrawing.mxg")))

            ' The fixed hash pins the unpacked part to the three bytes just written.
            Assert.Equal("900150983cd24fb0d6963f7d28e17f72", FileOperate.GetFileMD5(Path.Combine(opened, "ProjDB.tmp")))
        End Using
    End Sub
End Class
