' Computes MD5 hashes, walks folder trees, and packs or unpacks project files with
' System.IO.Packaging (Open Packaging Conventions zip files). The compress and decompress methods
' share one rule for names that are already taken: unless overriding, the name gets "-1", then
' "-2" and so on. CompressFolder packs a fixed set of four project files and, if packing fails,
' hands the job to CmdLine.exe in the application folder. DecompressFile writes every part of a
' package back into a folder.
Imports System.Security.Cryptography
Imports System.IO.Packaging
Imports System.IO
Imports System.Text

Public Class FileOperate
    ''' <summary>
    ''' Returns "" for a missing file, otherwise the 32-character lowercase hex of the MD5 hash. The
    ''' file is opened with FileShare.ReadWrite so it can be read even while another writer holds it
    ''' open.
    ''' </summary>
    Public Shared Function GetFileMD5(ByVal filePath As String) As String
        If Not File.Exists(filePath) Then
            Return ""
        End If
        Dim fileStream As New FileStream(filePath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
        Dim provider As New MD5CryptoServiceProvider
        Dim hData As Byte() = provider.ComputeHash(fileStream)
        fileStream.Close()
        Dim data As New StringBuilder()
        Dim b As Byte
        For Each b In hData
            data.Append(b.ToString("x2"))
        Next
        Return data.ToString()
    End Function

    ''' <summary>
    ''' Appends to both lists without clearing them: each folder's files come first, then each
    ''' subfolder is recorded and walked depth-first. The root folder itself is not added.
    ''' </summary>
    Public Shared Sub GetAllFiles(ByVal sourceFolderPath As String, ByVal outputFloders As List(Of String), ByVal outputFiles As List(Of String))
        Dim paths As String() = Directory.GetFiles(sourceFolderPath)
        Dim path As String
        For Each path In paths
            outputFiles.Add(path)
        Next

        Dim paths1 As String() = Directory.GetDirectories(sourceFolderPath)
        For Each item As String In paths1
            sourceFolderPath = item
            outputFloders.Add(sourceFolderPath)
            GetAllFiles(sourceFolderPath, outputFloders, outputFiles)
        Next
    End Sub

    ''' <summary>
    ''' Unless isOverride is set, the target is renamed until the name is free: with "p.zip" and
    ''' "p-1.zip" present, it becomes "p-2.zip". Only ProjConfig.xml, ProjDB.tmp, ProjDrawing.mxg
    ''' and ProjDescription.rtf are packed, each as a root part such as "/ProjDB.tmp"; a missing one
    ''' throws.
    ''' </summary>
    Public Shared Function CompressFolder(ByVal folderName As String, ByVal compressedFileName As String, Optional ByVal isOverride As Boolean = False) As Boolean
        If Not Directory.Exists(folderName) Then Return False
        If Not isOverride Then
            Dim num As Integer = 1
            Dim path As String = System.IO.Path.GetDirectoryName(compressedFileName)
            Dim ext As String = System.IO.Path.GetExtension(compressedFileName)
            Dim fileName As String = System.IO.Path.GetFileNameWithoutExtension(compressedFileName)
            While File.Exists(path & "\" & fileName & ext)
                If num = 1 Then
                    fileName &= "-1"
                Else
                    ' Keeps the text up to the last "-" and appends the new number, so "p-1"
                    ' becomes "p-2".
                    fileName = Mid(fileName, 1, fileName.LastIndexOf("-") + 1) & num
                End If
                num += 1
            End While
            compressedFileName = path & "\" & fileName & ext
        End If

        Try
            ' FileMode.Create replaces any existing file when isOverride kept the original name.
            Using pkg As Package = Package.Open(compressedFileName, FileMode.Create)
                Dim filePart As String = ""
                Dim arrFiles As String() = New String(3) {folderName & "\ProjConfig.xml", folderName & "\ProjDB.tmp", folderName & "\ProjDrawing.mxg", folderName & "\ProjDescription.rtf"}
                For Each item As String In arrFiles
                    filePart = System.IO.Path.GetDirectoryName(item).Replace(folderName, "") & "/" & System.IO.Path.GetFileName(item)
                    Dim pkgUri As Uri = PackUriHelper.CreatePartUri(New Uri(filePart, UriKind.Relative))
                    Dim pkgPart As PackagePart = pkg.CreatePart(pkgUri, "", CompressionOption.Maximum)
                    Using srcStream As New FileStream(item, FileMode.Open, FileAccess.Read)
                        srcStream.CopyTo(pkgPart.GetStream)
                    End Using
                Next
            End Using
            Return True
        Catch ex As Exception
            ' Any packing failure is retried with CmdLine.exe, which receives the folder and the
            ' target as quoted arguments. Only exit code 1 counts as success.
            Dim proc As New Diagnostics.Process
            proc.StartInfo.UseShellExecute = False
            proc.StartInfo.RedirectStandardOutput = True
            proc.StartInfo.Arguments = """" & folderName & """ """ & compressedFileName & """"
            proc.StartInfo.FileName = Application.StartupPath & "\CmdLine.exe"
            proc.Start()
            proc.WaitForExit()
            Dim error1 As String = proc.StandardOutput.ReadToEnd

            If proc.ExitCode = 1 Then
                proc.Dispose()
                Return True
            End If
            proc.Dispose()

            Return False
        End Try
    End Function

    ''' <summary>
    ''' Uses the same renaming as CompressFolder, but through Path.Combine. With isOverride the
    ''' package is opened with OpenOrCreate, so an existing package keeps its other parts and only
    ''' the part named after the file is replaced. Errors are shown to the user and return False.
    ''' </summary>
    Public Shared Function CompressFile(ByVal fileName As String, ByVal compressedFileName As String, Optional ByVal isOverride As Boolean = False) As Boolean
        If Not File.Exists(fileName) Then Return False

        If Not isOverride Then
            Dim num As Integer = 1
            Dim folder As String = If(Path.GetDirectoryName(compressedFileName), "")
            Dim ext As String = Path.GetExtension(compressedFileName)
            Dim name As String = Path.GetFileNameWithoutExtension(compressedFileName)
            While File.Exists(Path.Combine(folder, name & ext))
                If num = 1 Then
                    name &= "-1"
                Else
                    name = Mid(name, 1, name.LastIndexOf("-") + 1) & num
                End If
                num += 1
            End While
            compressedFileName = Path.Combine(folder, name & ext)
        End If

        Try
            Dim filePart As Uri = PackUriHelper.CreatePartUri(New Uri(Path.GetFileName(fileName), UriKind.Relative))
            Using pkg As Package = Package.Open(compressedFileName, FileMode.OpenOrCreate)
                If pkg.PartExists(filePart) Then
                    pkg.DeletePart(filePart)
                End If
                Dim targetPart As PackagePart = pkg.CreatePart(filePart, "", CompressionOption.Maximum)
                Using srcStream As New FileStream(fileName, FileMode.Open, FileAccess.Read)
                    srcStream.CopyTo(targetPart.GetStream(FileMode.Create))
                End Using
            End Using
            Return True
        Catch ex As Exception
            MsgBox("写入文件数据缓存失败,错误:" & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Creates the folder if needed and writes each part to the folder path followed by the part
    ''' URI, for example "/ProjDB.tmp". Without isOverride, a taken name gets the suffix after its
    ''' extension, as in "ProjDB.tmp-1". Errors show a message and return False.
    ''' </summary>
    Public Shared Function DecompressFile(ByVal folderName As String, ByVal compressedFileName As String, Optional ByVal isOverride As Boolean = False) As Boolean
        Dim di As New IO.DirectoryInfo(folderName)
        If Not di.Exists Then di.Create()

        Try
            Dim targetFileName As String
            Using pkg As Package = Package.Open(compressedFileName, FileMode.Open, FileAccess.Read)
                Dim part As PackagePart
                For Each part In pkg.GetParts
                    targetFileName = folderName & part.Uri.ToString
                    If Not isOverride Then
                        Dim num As Integer = 1
                        While File.Exists(targetFileName)
                            If num = 1 Then
                                targetFileName &= "-1"
                            Else
                                targetFileName = Mid(targetFileName, 1, targetFileName.LastIndexOf("-") + 1) & num
                            End If
                            num += 1
                        End While
                    End If
                    Using tarStream As New FileStream(targetFileName, FileMode.Create)
                        part.GetStream.CopyTo(tarStream)
                    End Using
                Next
            End Using
            Return True
        Catch ex As Exception
            MsgBox("释放工程数据缓存失败,错误:" & ex.Message)
            Return False
        End Try
    End Function

End Class
