Imports System.IO
Imports System.IO.Compression
Imports System.Net
Imports Microsoft.Win32

Public Class Library

    ''' <summary>
    ''' CopyGaijiFiles writes the Install value under this key as "1", and CheckGaiji reads it back.
    ''' Both open the 32-bit view of HKLM, so they agree on the key's location whatever the process
    ''' bitness.
    ''' </summary>
    Private Const RegKeyPath As String = "SOFTWARE\Jalnorex\GaijiInstaller"
    Private Const RegInstall As String = "Install"

    ''' <summary>
    ''' A GUID made once per Library instance. It names the backup subfolder, so files moved aside
    ''' by this instance are kept apart from backups left by earlier runs.
    ''' </summary>
    Private TempId As String

    Public Sub New()
        TempId = Guid.NewGuid.ToString
    End Sub

    ''' <summary>
    ''' 現在登録されている外字
    ''' </summary>
    Public Enum GaijiEnum
        None
        JalnorexGaiji
        Etc
    End Enum

    ''' <summary>
    ''' 現在の外字状態を返す
    ''' </summary>
    Public Function CheckGaiji() As GaijiEnum
        Dim fontPath As New DirectoryInfo(Environment.GetFolderPath(Environment.SpecialFolder.Fonts))

        '登録されているeudcが無ければ未登録
        Dim eudcFiles() As FileInfo = fontPath.GetFiles("eudc.*", SearchOption.TopDirectoryOnly)
        ' Any file in the Fonts folder matching eudc.* counts as installed EUDC. When there are
        ' none, the registry flag is not consulted at all.
        If eudcFiles.Count = 0 Then
            Return GaijiEnum.None
        End If

        'レジストリにエッサム外字が登録されていればエッサム外字
        Dim regStatus As String = GetJalnorexGaijiReg()
        ' Only the exact string "1" counts. A missing key, a missing value or a read failure all
        ' come back as "" and fall through to Etc.
        If regStatus = "1" Then
            Return GaijiEnum.JalnorexGaiji
        End If

        '登録されているeudcがエッサム外字でなければその他
        Return GaijiEnum.Etc

    End Function

    ''' <summary>
    ''' ファイルのダウンロード
    ''' </summary>
    Public Function DownloadFile(ByVal url As String) As String
        Dim fileName As String = Path.GetFileName(url)

        ' The file name is the last segment of the URL, prefixed with an underscore, inside a
        ' Jalnorex folder under the temp path. For example, .../gaiji.zip is saved as
        ' %TEMP%\Jalnorex\_gaiji.zip.
        Dim res As New FileInfo(Path.Combine(Path.GetTempPath, "Jalnorex\_" & fileName))

        If res.Directory.Exists = False Then
            res.Directory.Create()
        End If
        ' A copy left over from an earlier run is deleted first, so the download starts from an
        ' absent target.
        If res.Exists = True Then
            res.Delete()
        End If

        Dim wc As New WebClient
        wc.DownloadFile(New Uri(url), res.FullName)

        Return res.FullName
    End Function

    ''' <summary>
    ''' Zip解凍
    ''' </summary>
    Public Function ZipDecompression(ByVal zipFilePath As String) As List(Of FileInfo)
        '出力先ディレクトリ
        Dim dirParent As String = Path.GetDirectoryName(zipFilePath)
        'zipファイル名から拡張子を除く
        Dim dirName As String = Path.GetFileNameWithoutExtension(zipFilePath)
        '展開先のパス
        Dim dirPath As DirectoryInfo = New DirectoryInfo(Path.Combine(dirParent, dirName))

        ' The zip is extracted beside itself into a folder named after it without the extension,
        ' so _gaiji.zip goes into _gaiji. ExtractToDirectory throws when a file already exists, so
        ' the old folder is removed first.
        If dirPath.Exists = True Then
            '存在する場合削除
            dirPath.Delete(True)
        End If

        'zipを解凍する
        ZipFile.ExtractToDirectory(zipFilePath, dirPath.FullName)
        ' DirectoryInfo caches Exists from before the extraction, so it must be refreshed before
        ' being checked.
        dirPath.Refresh()

        If dirPath.Exists = False Then
            Throw New Exception("zipファイルの解答に失敗しました。")
        End If

        ' Returns every extracted file, including those in subfolders, so callers pick out the
        ' ones they need by name.
        Return (From f As FileInfo In dirPath.GetFiles("*", IO.SearchOption.AllDirectories)
                Select f).ToList
    End Function

    ''' <summary>
    ''' eudcファイルのコピー
    ''' </summary>
    Public Sub CopyGaijiFiles(ByVal files As List(Of FileInfo))
        Dim fontPath As String = Environment.GetFolderPath(Environment.SpecialFolder.Fonts)

        ' If any copy throws, the loop stops and the registry flag below is not written.
        For Each f As FileInfo In files
            Dim targetFile = New FileInfo(Path.Combine(fontPath, f.Name))

            ' A font file of the same name is first moved into the backup folder. The CopyTo call
            ' without overwrite would throw on an existing target.
            If targetFile.Exists Then
                'コピー先に存在する場合退避
                MoveToTemp(targetFile)
            End If

            'コピー実行
            f.CopyTo(targetFile.FullName)
        Next

        'レジストリ設定
        SetJalnorexGaijiReg("1")

    End Sub

    ''' <summary>
    ''' 辞書登録
    ''' </summary>
    Public Sub AddSystemDictionary(ByVal dicFile As FileInfo)
        ' The dictionary is copied to a fixed folder under roaming AppData and registered from
        ' there, not from the extraction folder.
        Dim imeDicPath As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Jalnorex\Tools\IME")

        Dim targetFile = New FileInfo(Path.Combine(imeDicPath, dicFile.Name))
        If targetFile.Directory.Exists = False Then
            targetFile.Directory.Create()
        End If

        Dim imjpuexcFullPath As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.System), "IME\IMEJP\imjpuexc.exe")

        '登録があればシステム辞書から削除
        Using p As New Process
            p.StartInfo.FileName = imjpuexcFullPath
            p.StartInfo.WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory
            p.StartInfo.CreateNoWindow = True
            p.StartInfo.UseShellExecute = False

            ' A dictionary of the same name already placed there is unregistered first. The code
            ' waits for the tool to exit before clearing the read-only flag, so the file can then
            ' be moved aside. If the file is absent, MoveToTemp returns without doing anything.
            If targetFile.Exists Then
                '先にファイルを削除する
                p.StartInfo.Arguments = $"removesysdict ""{targetFile.FullName}"""
                p.Start()
                p.WaitForExit()

                '読み取り専属解除
                targetFile.IsReadOnly = False
            End If
        End Using

        'ファイルの退避
        MoveToTemp(targetFile)

        'ファイルのコピー
        dicFile.CopyTo(targetFile.FullName, True)

        'システム辞書に追加
        Using p As New Process
            p.StartInfo.FileName = imjpuexcFullPath
            p.StartInfo.WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory
            p.StartInfo.CreateNoWindow = True
            p.StartInfo.UseShellExecute = False
            ' The trailing argument 1 is passed to addsysdict unchanged. The process is started
            ' but not awaited, so this method returns while the tool may still be running, and its
            ' exit code is not read.
            p.StartInfo.Arguments = $"addsysdict ""{targetFile.FullName}"" 1"

            p.Start()
        End Using

    End Sub

    ''' <summary>
    ''' 一時フォルダ削除
    ''' </summary>
    Public Sub ClearTemp()
        ' Errors are swallowed at two levels. Each subfolder is deleted in its own Try, so one
        ' that fails does not stop the rest, and the outer Try covers failures while opening or
        ' listing the temp folder.
        Try
            Dim tempDir As New DirectoryInfo(GetTempDir)
            If tempDir.Exists = True Then
                '中に存在するディレクトリを削除
                For Each d As DirectoryInfo In tempDir.GetDirectories
                    Try
                        d.Delete(True)
                    Catch ex As Exception
                        '失敗しても続行
                        Logger.LogWrite("tempフォルダ削除に失敗しました。 => " & d.FullName & vbCrLf & ex.ToString)
                    End Try
                Next
            End If
        Catch ex As Exception
            '失敗しても続行
        End Try
    End Sub

    ''' <summary>
    ''' tempフォルダを取得
    ''' </summary>
    Private Function GetTempDir() As String
        ' MoveToTemp puts backups under this folder, in one subfolder per Library instance, named
        ' by its TempId.
        Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), $"Jalnorex\GaijiInstaller\temp")
    End Function

    ''' <summary>
    ''' ファイルをtempへ退避
    ''' </summary>
    Private Sub MoveToTemp(ByVal moveFile As FileInfo)
        If moveFile.Exists = False Then
            Return
        End If

        Dim appTempDir = Path.Combine(GetTempDir, Me.TempId)

        ' Backups are named temp\<TempId>\<name>.bak, so EUDC.TTE becomes
        ' temp\<guid>\EUDC.TTE.bak. File.Move throws if that .bak already exists.
        Dim renameFile As New FileInfo(Path.Combine(appTempDir, moveFile.Name) & ".bak")
        If renameFile.Directory.Exists = False Then
            renameFile.Directory.Create()
        End If
        File.Move(moveFile.FullName, renameFile.FullName)

    End Sub

    ''' <summary>
    ''' 外字Regを取得
    ''' </summary>
    Private Function GetJalnorexGaijiReg() As String

        Try
            ' The key is opened read-only, and both the base key and the subkey are disposed by
            ' the Using block.
            Using baseKey = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry32),
                  regkey = baseKey.OpenSubKey(RegKeyPath, False)
                If regkey Is Nothing Then
                    Return ""
                End If

                ' A missing value yields the empty default. A whitespace-only value is treated the
                ' same way.
                Dim res As String = regkey.GetValue(RegInstall, String.Empty).ToString
                If String.IsNullOrWhiteSpace(res) Then
                    Return ""
                End If

                Return res
            End Using

        Catch ex As Exception
            ' Any registry error, such as denied access, is reported the same as an absent key, so
            ' CheckGaiji falls back to Etc.
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' 外字Regを設定
    ''' </summary>
    Private Sub SetJalnorexGaijiReg(ByVal value As String)

        Try
            ' The key is opened writable and created if absent, which needs write access to HKLM.
            ' Any failure is swallowed, so CopyGaijiFiles still completes without the flag being
            ' set.
            Using baseKey = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry32)
                Dim regkey = baseKey.OpenSubKey(RegKeyPath, True)
                If regkey Is Nothing Then
                    regkey = baseKey.CreateSubKey(RegKeyPath)
                End If

                Using regkey
                    regkey.SetValue(RegInstall, value, RegistryValueKind.String)
                End Using
            End Using

        Catch ex As Exception

        End Try

    End Sub

End Class
