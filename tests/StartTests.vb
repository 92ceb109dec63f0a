Imports System.Collections.ObjectModel
Imports Microsoft.VisualBasic.ApplicationServices

Public Class StartTests

    ''' <summary>
    ''' OnStartup is protected; this subclass calls it with no arguments, which raises Startup and
    ''' runs the ClearTemp handler without starting the application loop.
    ''' </summary>
    Private Class StartedApp
        Inherits Global.GaijiInstaller.My.MyApplication

        Friend Sub Start()
            OnStartup(New StartupEventArgs(New ReadOnlyCollection(Of String)({})))
        End Sub
    End Class

    <Theory>
    <InlineData(False, Nothing, "外字を利用していません。")>
    <InlineData(True, "1", "synorelの外字を利用しています。")>
    <InlineData(True, Nothing, "synorel以外の外字を利用しています。")>
    Public Sub MainWindowShowsTheGaijiStatus(withEudc As Boolean, mark As String, status As String)
        ' The cases are no eudc files, files with mark 1, and files without a mark.
        Prepare(If(withEudc, {"eudc.tte", "eudc.euf"}, {}), mark)
        Using frm As New frmMain
            frm.Show()
            Assert.Equal(status, frm.lblGaijiStatus.Text)
        End Using
    End Sub

    <Theory>
    <InlineData(False, "frmConfirm")>
    <InlineData(True, "frmConfirm2")>
    Public Sub InstallCancelledAtTheConfirmationChangesNothing(withEudc As Boolean, confirm As String)
        Prepare(If(withEudc, {"eudc.tte"}, {}), Nothing)
        Using frm As New frmMain
            frm.Show()
            ' Cancel at the confirmation ends the install: no message follows and the main form
            ' stays open.
            Assert.Equal({confirm}, Answer(DialogResult.Cancel, AddressOf frm.btnInstall.PerformClick))
            Assert.True(frm.Visible)
        End Using
        Assert.Equal(If(withEudc, {"eudc.tte"}, {}), Directory.GetFiles(FontDir).Select(AddressOf Path.GetFileName))
        Assert.Null(Mark())
        ' Not even the app folder is created, so cancelling comes before any file work.
        Assert.False(Directory.Exists(AppDir))
    End Sub

    <Fact>
    Public Sub LeftoverBackupsAreClearedAtStart()
        Prepare({}, Nothing)
        ' A leftover backup in a GUID-named folder under temp.
        Dim backup = Path.Combine(AppDir, "GaijiInstaller", "temp", Guid.NewGuid.ToString)
        Directory.CreateDirectory(backup)
        File.WriteAllText(Path.Combine(backup, "eudc.tte.bak"), "old")
        Call New StartedApp().Start()
        ' ClearTemp must remove the subfolder itself, not only its files.
        Assert.Empty(Directory.GetDirectories(Path.GetDirectoryName(backup)))
    End Sub

End Class
