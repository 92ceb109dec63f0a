Imports System.IO.Compression
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Public Class InstallTests
    Implements IDisposable

    ''' <summary>
    ''' The path where a successful install puts the dictionary; Registered waits for this exact
    ''' path in the stub's list.
    ''' </summary>
    Private ReadOnly DicPath As String = Path.Combine(AppDir, "Tools", "IME", "JalnorexSystem.Dic")
    ''' <summary>
    ''' The stub writes its list beside itself, so this only matches when the stub runs from the
    ''' test output folder.
    ''' </summary>
    Private ReadOnly SysDicts As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sysdict.txt")
    Private ReadOnly Listener As New HttpListener
    Private ReadOnly Url As String

    Public Sub New()
        ' Binding port 0 lets the OS pick a free port; only the number is kept, so a test that
        ' skips Serve gets a URL nothing answers.
        Dim free As New TcpListener(IPAddress.Loopback, 0)
        free.Start()
        Url = $"http://localhost:{CType(free.LocalEndpoint, IPEndPoint).Port}/"
        free.Stop()
        ' Clears registrations left by an earlier test, since xUnit builds a new instance for each
        ' test.
        File.Delete(SysDicts)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Listener.Close()
    End Sub

    ''' <summary>
    ''' entriesを持つzipをUrlで配る
    ''' </summary>
    Private Function Serve(ParamArray entries As String()) As String
        Dim zip As New MemoryStream
        ' leaveOpen True keeps the MemoryStream usable, and disposing the archive first writes the
        ' zip's central directory, so ToArray gets a complete file.
        Using archive As New ZipArchive(zip, ZipArchiveMode.Create, True)
            For Each name In entries
                Using w As New StreamWriter(archive.CreateEntry(name).Open)
                    w.Write("new " & name)
                End Using
            Next
        End Using
        Dim bytes = zip.ToArray
        Listener.Prefixes.Add(Url)
        Listener.Start()
        ' Every request, whatever its path, gets the same zip; the background flag keeps this loop
        ' from holding the process open.
        Call New Thread(Sub()
                            While Listener.IsListening
                                Dim c = Listener.GetContext
                                c.Response.OutputStream.Write(bytes, 0, bytes.Length)
                                c.Response.Close()
                            End While
                        End Sub) With {.IsBackground = True}.Start()
        Return Url & "gaiji.zip"
    End Function

    ''' <summary>
    ''' 設定Urlからインストールし、確認とメッセージにはOKで答える
    ''' </summary>
    Private Function Install(from As String) As List(Of String)
        Global.GaijiInstaller.My.MySettings.Default("Url") = from
        Using frm As New frmMain
            frm.Show()
            Return Answer(DialogResult.OK, AddressOf frm.btnInstall.PerformClick)
        End Using
    End Function

    ''' <summary>
    ''' 辞書ツールの代わりに登録された辞書 (addsysdictは待たれないので、辞書が載るまで待つ)
    ''' </summary>
    Private Function Registered() As String()
        ' Polls up to 50 times at 200 ms, about 10 seconds, then returns whatever the list holds
        ' so a failing assertion shows it.
        For i = 1 To 50
            If File.Exists(SysDicts) AndAlso File.ReadAllLines(SysDicts).Contains(DicPath) Then Exit For
            Thread.Sleep(200)
        Next
        Return File.ReadAllLines(SysDicts)
    End Function

    Private Function Backups(name As String) As IEnumerable(Of String)
        ' The search recurses into subfolders under temp; contents are returned so old files can
        ' be told from new ones.
        Return Directory.GetFiles(Path.Combine(AppDir, "GaijiInstaller", "temp"), name, SearchOption.AllDirectories).Select(AddressOf File.ReadAllText)
    End Function

    Private Function Log() As String
        Return String.Concat(Directory.GetFiles(Path.Combine(AppDir, "GaijiInstaller"), "*.log").Select(AddressOf File.ReadAllText))
    End Function

    <Fact>
    Public Sub InstallCopiesTheGaijiAndRegistersTheDictionary()
        Prepare({"eudc.tte"}, Nothing)
        ' An eudc.tte present without the mark brings frmConfirm2; after OK the success message
        ' has the caption 情報.
        Assert.Equal({"frmConfirm2", "情報"}, Install(Serve("eudc.tte", "eudc.euf", "JalnorexSystem.Dic")))
        Assert.Equal("new eudc.tte", File.ReadAllText(Path.Combine(FontDir, "eudc.tte")))
        Assert.Equal("new eudc.euf", File.ReadAllText(Path.Combine(FontDir, "eudc.euf")))
        ' Only the replaced file is backed up; eudc.euf did not exist before.
        Assert.Equal({"old eudc.tte"}, Backups("eudc.tte.bak"))
        Assert.Equal("1", Mark())
        Assert.Equal("new JalnorexSystem.Dic", File.ReadAllText(DicPath))
        Assert.Equal({DicPath}, Registered())
        Assert.Contains("辞書の登録が完了しました。", Log())
    End Sub

    <Fact>
    Public Sub SecondInstallRemovesAndAddsTheDictionaryAgain()
        Prepare({}, Nothing)
        Dim from = Serve("eudc.tte", "JalnorexSystem.Dic")
        Install(from)
        Registered()
        ' The list is now DicPath, then other.dic; expecting other.dic first shows the second
        ' install removes the entry and adds it again.
        File.AppendAllLines(SysDicts, {"other.dic"})
        ' With the mark set by the first install, the plain confirmation opens.
        Assert.Equal({"frmConfirm", "情報"}, Install(from))
        Assert.Equal({"other.dic", DicPath}, Registered())
        ' The first install had no dictionary to replace, so the single backup holds the copy it
        ' installed.
        Assert.Equal({"new JalnorexSystem.Dic"}, Backups("JalnorexSystem.Dic.bak"))
    End Sub

    <Fact>
    Public Sub FailedDownloadStopsBeforeAnythingChanges()
        Prepare({}, Nothing)
        ' Nothing listens on Url, so the download fails and an error follows the confirmation.
        Assert.Equal({"frmConfirm", "エラー"}, Install(Url & "gaiji.zip"))
        Assert.Empty(Directory.GetFiles(FontDir))
        Assert.Null(Mark())
        Assert.Contains("WebException", Log())
    End Sub

    <Fact>
    Public Sub ZipWithoutTheDictionaryStopsAfterTheGaiji()
        Prepare({}, Nothing)
        Assert.Equal({"frmConfirm", "エラー"}, Install(Serve("eudc.tte")))
        Assert.Equal("new eudc.tte", File.ReadAllText(Path.Combine(FontDir, "eudc.tte")))
        Assert.Equal("1", Mark())
        Assert.False(File.Exists(DicPath))
        Assert.Contains("JalnorexSystem.Dicファイルがありません。", Log())
    End Sub

End Class
