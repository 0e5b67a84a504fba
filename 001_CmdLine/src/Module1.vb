' Packs four fixed project files from a data folder into one System.IO.Packaging zip when given a
' source folder and a target path. The exit code is 1 on success and 0 on failure. Started with no
' arguments, it instead notifies the shell and empties the install folder of everything not on two
' keep lists. A separate helper reads installed .NET Framework versions from the registry into a
' list of display strings.
Imports System.Reflection
Imports microsoft.win32
Imports System.IO
Imports System.IO.Packaging

Module Module1

    ''' <summary>
    '''  标记为外部命令调用函数，将项目文件ProjConfig.xml\数据库\图纸文件等保存为ZIP压缩包
    ''' </summary>
    ''' <param name="cmdArgs">
    ''' cmdArgs(0) 工程数据存储目录
    ''' cmdArgs(1) Zip压缩包保存路径
    ''' </param>
    Public Function Main(ByVal cmdArgs() As String) As Integer
        ' With no arguments this takes the cleanup path. It returns 1 even if deletions fail,
        ' because DeleteGarbageFile swallows its own exceptions.
        If cmdArgs.Length = 0 Then
            'Windows通知程序图标改变，否则快捷方式图标异常
            SHChangeNotify(&H8000000, 0, 0, 0)

            '删除安装程序残留文件
            Console.WriteLine("正在删除安装残留文件…")
            DeleteGarbageFile()

            Return 1
        ElseIf Directory.Exists(cmdArgs(0)) = False Then
            Console.WriteLine("工程数据缓存路径""" & cmdArgs(0) & """不存在，外部程序调用失败！！")
            Console.WriteLine("按任意键退出…")
            Return 0
        End If

        Try
            ' Only the first argument is checked above. With a single argument, reading cmdArgs(1)
            ' throws here inside the Try, and the Catch returns 0.
            If File.Exists(cmdArgs(1)) Then File.Delete(cmdArgs(1))
            Console.WriteLine("正在进行数据缓存压缩…")
            ' The package is written out when End Using disposes it. A missing source file throws
            ' out of the loop, and the Catch reports its message and returns 0.
            Using zipPack As Package = Package.Open(cmdArgs(1), FileMode.Create)
                Dim destFilename As String = ""
                ' Each of the four names must exist in the data folder, since FileStream opens
                ' them with FileMode.Open.
                Dim fileList() As String = {cmdArgs(0) & "\ProjConfig.xml", cmdArgs(0) & "\ProjDB.tmp", cmdArgs(0) & "\ProjDrawing.mxg", cmdArgs(0) & "\ProjDescription.rtf"}
                For Each srcFilename As String In fileList
                    ' The directory of srcFilename equals the directory of
                    ' Path.Combine(cmdArgs(0), name), so Replace empties it and only "/" plus the
                    ' file name remains. For example, "D:\Work\ProjDB.tmp" becomes "/ProjDB.tmp",
                    ' a part at the package root.
                    destFilename = Path.GetDirectoryName(srcFilename).Replace(Path.GetDirectoryName(Path.Combine(cmdArgs(0), Path.GetFileName(srcFilename))), "") & "/" + Path.GetFileName(srcFilename)

                    Dim zipPackUri As Uri = PackUriHelper.CreatePartUri(New Uri(destFilename, UriKind.Relative))
                    Dim zipPackPart As PackagePart = zipPack.CreatePart(zipPackUri, "", CompressionOption.Maximum)
                    Using otherFileStream As New FileStream(srcFilename, FileMode.Open, FileAccess.Read)
                        ' Copies the whole source file into the part's stream, compressed at the
                        ' level chosen in CreatePart.
                        otherFileStream.CopyTo(zipPackPart.GetStream())
                    End Using

                Next
            End Using

            Console.WriteLine("外部程序已成功保存""" & cmdArgs(1) & """文件")
            Return 1
        Catch ex As Exception
            Console.WriteLine("调用外部工程文件保存程序失败,异常说明:" + ex.Message)
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' 首次运行，删除安装目录下无关的垃圾文件
    ''' </summary>
    Private Sub DeleteGarbageFile()
        ' The default HashSet comparer is case-sensitive, so a folder named "data" does not match
        ' "Data" and would be removed.
        Dim keepDirectory As New HashSet(Of String)
        keepDirectory.Add("bak")
        keepDirectory.Add("Data")
        keepDirectory.Add("Drive")
        keepDirectory.Add("ExtLibs")
        keepDirectory.Add("Project")
        keepDirectory.Add("Temp")
        keepDirectory.Add("Update")
        keepDirectory.Add("x64")
        keepDirectory.Add("x86")
        keepDirectory.Add(".svn")
        keepDirectory.Add("混淆")
        keepDirectory.Add("升级")

        ' Only exact top-level file names listed here survive. Every other file directly in the
        ' install folder is deleted.
        Dim keepFiles As New HashSet(Of String)
        keepFiles.Add("AzLib_x64.exe")
        keepFiles.Add("AzLib_x64.exe.config")
        keepFiles.Add("AzLib_x86.exe")
        keepFiles.Add("AzLib_x86.exe.config")
        keepFiles.Add("CADBrowser.exe")
        keepFiles.Add("CADBrowser.exe.config")
        keepFiles.Add("RaldaZa.Secure.dll")
        keepFiles.Add("CmdLine.exe")
        keepFiles.Add("GardaTro.dll")
        keepFiles.Add("TorviRexFunc.dll")
        keepFiles.Add("TorviRexTool.dll")
        keepFiles.Add("CxCalc.exe")
        keepFiles.Add("CXUCSYSDLL.dll")
        keepFiles.Add("CXUCSYSDLL.dll.config")
        keepFiles.Add("Electrical.dll")
        keepFiles.Add("HVAC.dll")
        keepFiles.Add("NetControlEx.dll")
        keepFiles.Add("NetRockey3Client.dll")
        keepFiles.Add("NetRockey3Client_X64.dll")
        keepFiles.Add("Newtonsoft.Json.dll")
        keepFiles.Add("Plumbing.dll")
        keepFiles.Add("ProjectReport.dll")
        keepFiles.Add("Rockey3_X64.dll")
        keepFiles.Add("ScreenShot.exe")
        keepFiles.Add("Sense4user_X64.dll")
        keepFiles.Add("SLock.dll")
        keepFiles.Add("SLock64.dll")
        keepFiles.Add("SqlDB.dll")
        keepFiles.Add("unRar.dll")
        keepFiles.Add("UpLive.exe")
        keepFiles.Add("常见问题.rtf")
        keepFiles.Add("加密锁设置.exe")
        keepFiles.Add("unins000.dat")
        keepFiles.Add("unins000.exe")

        Try
            ' The install folder is the one holding the running assembly, so cleanup acts on
            ' wherever this executable lives.
            Dim installDirectory As New DirectoryInfo(Path.GetDirectoryName(Assembly.GetExecutingAssembly.Location))

            ' Files are handled before folders. One Catch spans both loops, so the first exception
            ' ends all remaining deletions.
            For Each eachFile As FileInfo In installDirectory.GetFiles
                If Not keepFiles.Contains(eachFile.Name) Then File.Delete(eachFile.FullName)
            Next

            For Each eachDir As DirectoryInfo In installDirectory.GetDirectories
                ' Unlisted subfolders are deleted recursively with all their contents.
                If Not keepDirectory.Contains(eachDir.Name) Then Directory.Delete(eachDir.FullName, True)
            Next
        Catch ex As Exception
            '忽略托管代码异常
        End Try
    End Sub

    ''' <summary>
    ''' 获取本机安装的.NET Framwork版本信息
    ''' </summary>
    Private Function GetNetFramworkVersionFromRegistry() As List(Of String)
        Dim fxVersions As New List(Of String)
        ' Each child key of NDP whose name starts with "v" is treated as one framework release.
        Using baseKey As RegistryKey = RegistryKey.OpenRemoteBaseKey(RegistryHive.LocalMachine, "").OpenSubKey("SOFTWARE\Microsoft\NET Framework Setup\NDP\")
            Dim subKeyName, installed, valueSP As String
            Dim subKey As RegistryKey
            For Each subKeyName In baseKey.GetSubKeyNames
                If subKeyName.StartsWith("v") Then
                    subKey = baseKey.OpenSubKey(subKeyName)
                    valueSP = CStr(subKey.GetValue("Version", ""))
                    Dim spName As String = subKey.GetValue("SP", "").ToString()
                    installed = subKey.GetValue("Install", "").ToString()
                    ' The release key is listed as "name  version  SPn" only when Install is "1"
                    ' and an SP value exists.
                    If installed <> "" AndAlso spName <> "" AndAlso installed = "1" Then
                        fxVersions.Add(subKeyName & "  " & valueSP & "  SP" & spName)
                    End If
                    ' A non-empty Version on the release key skips its child keys. Otherwise each
                    ' child key is examined.
                    If valueSP <> "" Then Continue For
                    Dim subKeyName2, installed2, valueSP2 As String
                    Dim subKey2 As RegistryKey
                    For Each subKeyName2 In subKey.GetSubKeyNames()
                        subKey2 = subKey.OpenSubKey(subKeyName2)
                        valueSP2 = CStr(subKey2.GetValue("Version", ""))
                        ' spName is updated only when this child has a Version. A child without
                        ' one keeps the SP read from the release key or from an earlier child.
                        If valueSP2 <> "" Then spName = subKey2.GetValue("SP", "").ToString()
                        installed2 = subKey2.GetValue("Install", "").ToString()
                        ' There are three output shapes. No Install value gives "release
                        ' version"; Install "1" with a known SP gives an indented "child  version
                        ' SPn"; Install "1" without an SP gives "release child version".
                        If installed2 = "" Then
                            fxVersions.Add(subKeyName & "  " & valueSP2)
                        ElseIf spName <> "" AndAlso installed2 = "1" Then
                            fxVersions.Add("  " & subKeyName2 & "  " & valueSP2 & "  SP" & spName)
                        ElseIf installed2 = "1" Then
                            fxVersions.Add(subKeyName & " " & subKeyName2 & " " & valueSP2)
                        End If
                    Next
                End If
            Next
        End Using

        Return fxVersions
    End Function

    ''' <summary>
    ''' Declares the shell32 SHChangeNotify export called on the no-argument path, with all four
    ''' parameters passed as Integer.
    ''' </summary>
    Private Declare Sub SHChangeNotify Lib "shell32.dll" (ByVal wEventId As Integer, ByVal uFlags As Integer, ByVal dwItem1 As Integer, ByVal dwItem2 As Integer)
End Module
