' Runs the wizard's jobs through frmWOWBike as the program does: a form shown, flags clicked through their Click
' event and buttons through PerformClick. Install reads Application.StartupPath\bin; ProgramFiles, userprofile,
' the desktop and the start menu point at a temporary folder.
Public Class WizardTests
    Implements IDisposable

    ''' <summary>
    ''' Each sample file's text is its own relative path, so reading a copied file shows which
    ''' source landed there. The subfolders make the install copy nested folders. Only the de ebooks
    ''' and the Screenshot PDF should get book links for German.
    ''' </summary>
    Private Shared ReadOnly SampleFiles As String() = {"wowPortal.exe", "bike.ico", "Screenshot/Screenshot-Downloader.exe", "Screenshot/Screenshoterzeugung.pdf", "ebooks/de/Handbuch.pdf", "ebooks/de/Anleitung.pdf", "ebooks/uk/Manual.pdf"}

    ''' <summary>
    ''' A random folder under the temp path holds every folder the tests write to, so Dispose can
    ''' remove all of it with one recursive delete.
    ''' </summary>
    Private ReadOnly tempRoot As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly sampleBin As String = Path.Combine(Application.StartupPath, "bin")
    Private ReadOnly programFiles As String = Path.Combine(tempRoot, "ProgramFiles")
    ''' <summary>
    ''' Joined with a backslash rather than Path.Combine, so the expected strings match how the
    ''' install path appears inside the link files.
    ''' </summary>
    Private ReadOnly installPath As String = programFiles & "\WOWBike"
    Private ReadOnly form As New frmWOWBike()

    Public Sub New()
        ' The form is shown first, so the folder overrides below come after anything done when it
        ' is shown.
        form.Show()
        form.sDesktop = Directory.CreateDirectory(Path.Combine(tempRoot, "Desktop")).FullName
        form.sStartmenue = Directory.CreateDirectory(Path.Combine(tempRoot, "StartMenu")).FullName
        ' Install reads ProgramFiles from the process environment, so this sends the default
        ' install into tempRoot.
        Environment.SetEnvironmentVariable("ProgramFiles", Directory.CreateDirectory(programFiles).FullName)
        For Each sample As String In SampleFiles
            ' WriteAllText creates no folders, so each file's parent folder is made first.
            Directory.CreateDirectory(Path.GetDirectoryName(Path.Combine(sampleBin, sample)))
            File.WriteAllText(Path.Combine(sampleBin, sample), sample)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
        Directory.Delete(tempRoot, True)
        ' The copy-failure test deletes the bin folder itself, hence the existence check.
        If Directory.Exists(sampleBin) Then Directory.Delete(sampleBin, True)
    End Sub

    Private Shared Sub ClickFlag(ByVal flag As PictureBox)
        ' OnClick is protected, so reflection raises the PictureBox's Click event as a user's
        ' click would. PerformClick exists only on buttons.
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(flag, {EventArgs.Empty})
    End Sub

    Private Shared Function LinkLines(ByVal folder As String, ByVal name As String) As String()
        ' Reads a link written by WshShortcut.Save, one Property=value per line, so assertions
        ' match whole lines.
        Return File.ReadAllLines(Path.Combine(folder, name & ".lnk"))
    End Function

    ' Clicks Install while a Timer closes each message box that it opens; returns the last message's text.
    Private Function ClickInstallAndCloseMessage() As String
        Dim shown As String = Nothing
        ' A Windows Forms timer ticks on the UI thread. The modal message box pumps messages, so
        ' ticks still fire while PerformClick is blocked inside the install's message box.
        Dim closer As New Timer() With {.Interval = 200}
        AddHandler closer.Tick, Sub()
                                    ' Every open form other than the wizard is taken for a message
                                    ' box. ToArray takes a copy first, because closing a form
                                    ' changes OpenForms during the loop.
                                    For Each open As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f IsNot form).ToArray()
                                        ' Mono's message box keeps its text in this field.
                                        shown = CStr(open.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(open))
                                        ' When several boxes open one after another, shown keeps
                                        ' the text of the last one closed.
                                        open.Close()
                                    Next
                                End Sub
        Try
            closer.Start()
            form.btninstall.PerformClick()
        Finally
            closer.Dispose()
        End Try
        ' Stays Nothing if no message box opened.
        Return shown
    End Function

    <Fact>
    Public Sub WindowOpensWithVersionAndDisabledInstall()
        ' Until a flag is chosen, Install stays disabled and Finish hidden.
        Assert.Equal(form.WinVersion, form.lblWinVersion.Text)
        Assert.True(form.btninstall.Visible)
        Assert.False(form.btninstall.Enabled)
        Assert.False(form.btnbeenden.Visible)
    End Sub

    <Fact>
    Public Sub EachFlagChoosesItsLanguage()
        ' Each tuple holds the flag's code (also the expected mylanguage), the language name
        ' shown, and the Install and Finish captions.
        Dim cases = {
            ("de", "deutsch", "&installieren", "&fertigstellen"),
            ("uk", "english", "&install", "&finish"),
            ("fr", "francais", "&installer", "&finir"),
            ("it", "italian", "&installatore", "&rivestimento"),
            ("nl", "dutch", "&installeren", "&complete"),
            ("pl", "polski", "&zainstalować", "&wykończenie")}
        For Each c In cases
            ' A fresh form for each language keeps one click's state out of the next case. Using
            ' disposes it.
            Using chooser As New frmWOWBike()
                chooser.Show()
                ' The flag is found by name, for example "pcb" & "de" gives pcbde.
                ClickFlag(CType(chooser.Controls("pcb" & c.Item1), PictureBox))
                Assert.Equal(c.Item1, chooser.mylanguage)
                Assert.Equal(c.Item2, chooser.txtsprachanzeige.Text)
                Assert.True(chooser.txtsprachanzeige.Visible)
                Assert.Equal(c.Item3, chooser.btninstall.Text)
                Assert.Equal(c.Item4, chooser.btnbeenden.Text)
                Assert.True(chooser.btninstall.Enabled)
            End Using
        Next
    End Sub

    <Fact>
    Public Sub InstallCopiesBinAndMakesShortcutsForTheChosenLanguage()
        Directory.CreateDirectory(installPath)
        ' A leftover file from an earlier install must be gone afterwards, showing the old folder
        ' is replaced, not merged.
        File.WriteAllText(Path.Combine(installPath, "old.txt"), "earlier install")
        ClickFlag(form.pcbde)
        form.btninstall.PerformClick()

        For Each sample As String In SampleFiles
            Assert.Equal(sample, File.ReadAllText(Path.Combine(installPath, sample)))
        Next
        Assert.False(File.Exists(Path.Combine(installPath, "old.txt")))
        Dim desktopLink As String() = LinkLines(form.sDesktop, "WOW!-iQ4Bike")
        Assert.Contains("TargetPath=" & installPath & "\wowPortal.exe", desktopLink)
        Assert.Contains("IconLocation=" & installPath & "\bike.ico", desktopLink)
        Dim menu As String = Path.Combine(form.sStartmenue, "WOW!-iQ4Bike")
        Assert.Contains("TargetPath=" & installPath & "\wowPortal.exe", LinkLines(menu, "WOW-iQ4Bike"))
        Assert.Contains("TargetPath=" & installPath & "\Screenshot\Screenshot-Downloader.exe", LinkLines(menu, "Screenhot-Downloader"))
        Dim books As String = Path.Combine(menu, "Books")
        ' GetFiles gives no order, so names are sorted. Manual.pdf under ebooks/uk must get no
        ' link when German is chosen.
        Assert.Equal({"Anleitung.lnk", "Handbuch.lnk", "Screenshoterzeugung.lnk"}, Directory.GetFiles(books).Select(AddressOf Path.GetFileName).OrderBy(Function(n) n))
        Assert.Contains("TargetPath=" & installPath & "\ebooks\de\Handbuch.pdf", LinkLines(books, "Handbuch"))
        Assert.Contains("TargetPath=" & installPath & "\Screenshot\Screenshoterzeugung.pdf", LinkLines(books, "Screenshoterzeugung"))
        ' A finished install hides Install and shows Finish.
        Assert.False(form.btninstall.Visible)
        Assert.True(form.btnbeenden.Visible)
    End Sub

    <Fact>
    Public Sub InstallOnWindows7GoesToTheUserProfile()
        Dim userProfile As String = Directory.CreateDirectory(Path.Combine(tempRoot, "Profile")).FullName
        ' This branch puts the start menu entries under GetFolderPath(StartMenu)\Programs, which Mono leaves empty.
        Dim programs As String = Environment.GetFolderPath(Environment.SpecialFolder.StartMenu) & "\Programs"
        ' If the Programs folder already existed, cleanup removes only the wizard's subfolder.
        ' Otherwise it removes the whole folder the install created.
        Dim programsExisted As Boolean = Directory.Exists(programs)
        Environment.SetEnvironmentVariable("userprofile", userProfile)
        ' A Windows 7 version string picks the branch that installs under userprofile.
        form.WinVersion = "Microsoft Windows 7 Professional"
        ClickFlag(form.pcbuk)
        Try
            form.btninstall.PerformClick()
        Finally
            If programsExisted Then Directory.Delete(programs & "\WOW!-iQ4Bike", True) Else Directory.Delete(programs, True)
        End Try

        Assert.True(File.Exists(Path.Combine(userProfile, "AppData/Roaming/WOWBike/wowPortal.exe")))
        ' Nothing may land in the ProgramFiles location on this branch.
        Assert.False(Directory.Exists(installPath))
    End Sub

    <Fact>
    Public Sub InstallStopsWhileThePortalRuns()
        Dim portal As String = Path.Combine(tempRoot, "WOWPORTAL")
        ' A copy of /bin/sleep named WOWPORTAL gives a running process the install can only tell
        ' apart by its name.
        File.Copy("/bin/sleep", portal)
        ' Sixty seconds outlasts the install. The Finally kills it even when the click throws.
        Dim running As Process = Process.Start(portal, "60")
        Directory.CreateDirectory(installPath)
        File.WriteAllText(Path.Combine(installPath, "old.txt"), "earlier install")
        ClickFlag(form.pcbfr)
        Dim shown As String
        Try
            shown = ClickInstallAndCloseMessage()
        Finally
            running.Kill()
        End Try

        ' The message is French because the fr flag was chosen.
        Assert.Equal("WOW!-Portal est actif!" & vbNewLine & vbNewLine & "S'il vous plaît ne pas fermer" & vbNewLine & "avant de réinstaller le programme.", shown)
        ' The earlier install is left untouched, and no shortcuts are made.
        Assert.True(File.Exists(Path.Combine(installPath, "old.txt")))
        Assert.Empty(Directory.GetFileSystemEntries(form.sDesktop))
        Assert.Empty(Directory.GetFileSystemEntries(form.sStartmenue))
        Assert.True(form.btninstall.Visible)
    End Sub

    <Fact>
    Public Sub InstallStopsWhenTheInstallFolderOrTheCopyFails()
        ClickFlag(form.pcbde)
        ' First a file stands where the install folder goes, then the bin folder beside the exe is missing.
        For Each breakInstall As Action In {Sub() File.WriteAllText(installPath, "not a folder"),
                                            Sub()
                                                ' Removing the first case's file lets the install
                                                ' folder be created, so the missing bin folder is
                                                ' the only failure left.
                                                File.Delete(installPath)
                                                Directory.Delete(sampleBin, True)
                                            End Sub}
            breakInstall()
            ' Both failures show the same German copy-error text.
            Assert.StartsWith("Fehler beim kopieren der Daten aufgetreten!", ClickInstallAndCloseMessage())
            Assert.Empty(Directory.GetFileSystemEntries(form.sDesktop))
            Assert.Empty(Directory.GetFileSystemEntries(form.sStartmenue))
            ' The cursor must be back to Default even though the install stopped partway.
            Assert.Equal(Cursors.Default, form.Cursor)
            Assert.True(form.btninstall.Visible)
        Next
    End Sub

    <Fact>
    Public Sub InstallGoesOnWhenOnlyTheDesktopShortcutFails()
        ' This folder is never created, so WshShortcut.Save throws DirectoryNotFoundException for
        ' the desktop link.
        form.sDesktop = Path.Combine(tempRoot, "NoDesktop")
        ClickFlag(form.pcbde)
        ' The copy-error message still appears, yet the start menu links are written and Finish is
        ' shown.
        Assert.StartsWith("Fehler beim kopieren der Daten aufgetreten!", ClickInstallAndCloseMessage())
        Assert.True(File.Exists(Path.Combine(form.sStartmenue, "WOW!-iQ4Bike", "Books", "Handbuch.lnk")))
        Assert.True(form.btnbeenden.Visible)
    End Sub

    <Fact>
    Public Sub FinishClosesTheWindow()
        ' PerformClick raises Click only on a visible, enabled button, so Finish is made visible
        ' without running an install.
        form.btnbeenden.Visible = True
        form.btnbeenden.PerformClick()
        Assert.True(form.IsDisposed)
    End Sub
End Class
