' Installs the WOW!-Portal program from the "bin" folder beside the setup program into a per-user
' or Program Files folder, then adds desktop and start-menu shortcuts. A language handler sets
' mylanguage, the button captions and the running-program message, and the install handler reads
' all of these, so a language should be picked before installing. The install handler stops if a
' WOWPORTAL process is running, chooses the target folder from the operating system name, empties
' it, copies the files and then writes shortcuts through the WScript.Shell COM object. sStartmenue
' is set on load and may be set again during install, so the shortcuts follow the later value.
Option Explicit On
Imports System.IO.Path
Imports Microsoft.VisualBasic
Imports System.Security.Principal
Imports System.IO
Public Class frmWOWBike
    ''' <summary>
    ''' Set once when the form is created, from the operating system's full name; both the label and
    ''' the install-path choice read it.
    ''' </summary>
    Public WinVersion As String = GetWinVersion()
    Public myinstallpath As String

    ''' <summary>
    ''' Paths of the current user's desktop and Start Menu; sStartmenue is later given a "Programs"
    ''' or "Programme" subfolder.
    ''' </summary>
    Friend sDesktop As String = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
    Friend sStartmenue As String = Environment.GetFolderPath(Environment.SpecialFolder.StartMenu)
    Friend mylanguage As String = "uk"
    ''' <summary>
    ''' Running-program notice texts; they stay empty until a language handler fills them, and an
    ''' empty notice shows if no language was picked.
    ''' </summary>
    Private ProgrammLaeuft As String = ""
    Private ProgrammBeenden As String = ""

    Private Sub frmWOWBike_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        btninstall.Visible = True
        btnbeenden.Visible = False
        lblWinVersion.Text = WinVersion

        ' Uses whichever subfolder name exists, checking "Programs" first; if neither exists,
        ' sStartmenue stays at the Start Menu root.
        If Directory.Exists(sStartmenue & "\Programs") Then
            sStartmenue = Environment.GetFolderPath(Environment.SpecialFolder.StartMenu) & "\Programs"
        ElseIf Directory.Exists(sStartmenue & "\Programme") Then
            sStartmenue = Environment.GetFolderPath(Environment.SpecialFolder.StartMenu) & "\Programme"
        End If

    End Sub

    Private Sub btninstall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btninstall.Click
        ' Keeps the full OS name unless one of the checks below shortens it, so any other system
        ' reaches Case Else.
        Dim myWinVersion As String = WinVersion

        Dim FileName1, FileName2 As String
        Dim EbookFiles() As String
        Dim DatenKopiert As Boolean = False

        '----- set Cursor -----
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        ' Installing over a running portal would delete its files while they are in use, so the
        ' handler stops here and resets the cursor.
        If Task_pruefen("WOWPORTAL") Then
            MsgBox(ProgrammLaeuft & vbNewLine & vbNewLine & ProgrammBeenden, MsgBoxStyle.Information, "Installationshinweis")
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Exit Sub
        End If


        '----- Betriebsystem ermitteln -----
        If WinVersion.Contains("Windows 7") Then
            myWinVersion = "Windows 7"
        ElseIf WinVersion.Contains("Windows Vista") Then
            myWinVersion = "Windows Vista"
        ElseIf WinVersion.Contains("Windows XP") Then
            myWinVersion = "Windows XP"
        End If

        '----- Installationspfad bestimmen -----
        Select Case myWinVersion
            ' On Windows 7 and Vista the files go into the user's roaming AppData, and the
            ' start-menu folder is forced to "Programs" even if the load handler picked another
            ' name.
            Case "Windows 7", "Windows Vista"
                myinstallpath = Environment.GetEnvironmentVariable("userprofile") & "\AppData\Roaming\WOWBike"
                sStartmenue = Environment.GetFolderPath(Environment.SpecialFolder.StartMenu)

                sStartmenue = sStartmenue & "\Programs"

            Case "Windows XP"
                myinstallpath = Environment.GetEnvironmentVariable("ProgramFiles") & "\WOWBike"
            Case Else
                myinstallpath = Environment.GetEnvironmentVariable("ProgramFiles") & "\WOWBike"
        End Select

        '----- Pfad erstellen -----
        Try
            If Not Directory.Exists(myinstallpath) Then
                System.IO.Directory.CreateDirectory(myinstallpath)
            Else
                ' A reinstall deletes the whole old folder with all its contents, so no files from
                ' an earlier install are left beside the new copy.
                System.IO.Directory.Delete(myinstallpath, True)
                System.IO.Directory.CreateDirectory(myinstallpath)
            End If

        '----- Dateien WOW!-Portal programm und Daten kopieren-----
            CopyFolder(Application.StartupPath & "\" & "bin", myinstallpath, True)
            ' Set only after the copy succeeds; the Catch uses it to decide whether the shortcut
            ' steps still make sense.
            DatenKopiert = True
            ' The install folder, the copy and the desktop shortcut are covered by this Try. An
            ' error before the copy ends stops the install, so no start-menu entries point at
            ' missing files; after a desktop shortcut error the start-menu steps below still run.
            CreateShortCut(sDesktop, myinstallpath & "\" & "wowPortal.exe", myinstallpath, "", "", "WOW!-iQ4Bike", myinstallpath & "\" & "bike.ico", "")
        Catch ex As Exception
            MsgBox("Fehler beim kopieren der Daten aufgetreten!" & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Fehler aufgetreten")
            If Not DatenKopiert Then
                Me.Cursor = System.Windows.Forms.Cursors.Default
                Exit Sub
            End If
        End Try

        '----- Startmenüeinträge anlegen -----
        If Not Directory.Exists(sStartmenue & "\WOW!-iQ4Bike") Then
            ' The program and Books shortcuts below are saved into these folders, so the folders
            ' are created first if missing.
            System.IO.Directory.CreateDirectory(sStartmenue & "\WOW!-iQ4Bike")
        End If

        CreateShortCut(sStartmenue & "\WOW!-iQ4Bike", myinstallpath & "\" & "wowPortal.exe", myinstallpath, "", "", "WOW-iQ4Bike", myinstallpath & "\" & "bike.ico", "")

        '----- Startmenüordner Books anlegen und Bookverknpfungen anlegen -----
        If Not Directory.Exists(sStartmenue & "\WOW!-iQ4Bike\Books") Then
            System.IO.Directory.CreateDirectory(sStartmenue & "\WOW!-iQ4Bike\Books")
        End If


        ' In an icon location, ",0" picks the first icon stored in the file, here the program's
        ' own icon.
        CreateShortCut(sStartmenue & "\WOW!-iQ4Bike", myinstallpath & "\Screenshot" & "\" & "Screenshot-Downloader.exe", myinstallpath & "\Screenshot", "", "", "Screenhot-Downloader", myinstallpath & "\Screenshot" & "\" & "Screenshot-Downloader.exe" & ",0", "")
        CreateShortCut(sStartmenue & "\WOW!-iQ4Bike\Books", myinstallpath & "\Screenshot" & "\" & "Screenshoterzeugung.pdf", myinstallpath & "\Screenshot", "", "", "Screenshoterzeugung", myinstallpath & "\Screenshot" & "\" & "Screenshoterzeugung.pdf" & ",0", "")
        ' The folder ebooks\<mylanguage> must exist after the copy. GetFiles throws otherwise, and
        ' this call is outside the Try above.
        EbookFiles = Directory.GetFiles(myinstallpath & "\ebooks\" & mylanguage)

        FileName1 = ""
        FileName2 = ""

        If EbookFiles.Length >= 0 Then
            ' Each file in the language folder gets one shortcut, whatever its extension, and an
            ' empty folder adds none.
            For i As Integer = 0 To EbookFiles.Length - 1
                ' Keeps the file name without its folder. For example,
                ' "...\ebooks\de\Handbuch.pdf" gives "Handbuch.pdf".
                FileName1 = GetFileName(EbookFiles(i))
                ' Removes every ".pdf" in the name, case-sensitive. For example, "Handbuch.pdf"
                ' gives "Handbuch", while "Guide.PDF" keeps its extension in the shortcut name.
                FileName2 = FileName1.Replace(".pdf", "")
                CreateShortCut(sStartmenue & "\WOW!-iQ4Bike\Books", myinstallpath & "\ebooks\" & mylanguage & "\" & FileName1, myinstallpath & "\ebooks\" & mylanguage, "", "", FileName2, myinstallpath & "\ebooks\" & mylanguage & "\" & FileName1 & ",0", "")
            Next
        End If



        Me.Cursor = System.Windows.Forms.Cursors.Default

        ' Swapping the buttons leaves only the finish button, which closes the form, so the
        ' install cannot be started twice from the same screen.
        btninstall.Visible = False
        btnbeenden.Visible = True
    End Sub

    Private Sub Shortcut()

    End Sub

    ''' <summary>
    ''' Returns the operating system's full name, e.g. "Microsoft Windows 7 Professional".
    ''' </summary>
    Private Function GetWinVersion() As String
        ' Returns the operating system's full name from the Visual Basic My namespace. The install
        ' step only checks it for "Windows 7", "Windows Vista" or "Windows XP".
        Return My.Computer.Info.OSFullName
    End Function

    ''' <summary>
    ''' Copies the folder with all its subfolders and files.
    ''' </summary>
    Private Sub CopyFolder(ByVal sSource As String, ByVal sDestination As String, ByVal bOverwrite As Boolean)
        ' CopyDirectory copies the whole tree and creates the destination if needed. With
        ' bOverwrite True, files of the same name are replaced instead of raising an error.
        My.Computer.FileSystem.CopyDirectory(sSource, sDestination, bOverwrite)
    End Sub

    ''' <summary>
    ''' Makes the shortcut sFolder\sName.lnk through Windows Script Host.
    ''' </summary>
    Private Sub CreateShortCut(ByVal sFolder As String, ByVal sTargetPath As String, ByVal sWorkingDirectory As String, ByVal sArguments As String, ByVal sHotkey As String, ByVal sName As String, ByVal sIconLocation As String, ByVal sDescription As String)
        Dim oShell As Object = CreateObject("WScript.Shell")
        ' CreateShortcut only builds the link object in memory; nothing is written to disk until
        ' Save is called below. The file name is sName plus ".lnk" in sFolder.
        Dim oLink As Object = oShell.CreateShortcut(sFolder & "\" & sName & ".lnk")

        oLink.TargetPath = sTargetPath
        oLink.WorkingDirectory = sWorkingDirectory
        oLink.Arguments = sArguments
        oLink.Hotkey = sHotkey
        oLink.IconLocation = sIconLocation
        oLink.Description = sDescription
        oLink.Save()
    End Sub

    ''' <summary>
    ''' Starts the given program with its arguments and blocks until it exits. A start failure is
    ''' shown in a message box and not passed on.
    ''' </summary>
    Private Sub installProgs(ByVal FileName As String, ByVal Arguments As String)
        Dim Proc As New Process


        Try
            Proc.StartInfo.FileName = FileName
            Proc.StartInfo.Arguments = Arguments
            Proc.StartInfo.WindowStyle = ProcessWindowStyle.Normal
            Proc.Start()
            Proc.WaitForExit()
        Catch ex As Exception
            MsgBox("Fehler bei Installation von " & FileName & vbNewLine & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Installation nicht möglich")
        End Try
    End Sub

    Private Sub btnbeenden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnbeenden.Click
        Me.Close()
    End Sub

    Private Function Task_pruefen(ByVal sTask As String) As Boolean

        ' GetProcessesByName takes the process name without ".exe" and returns an empty array when
        ' nothing matches.
        Dim aProcess As Process() = System.Diagnostics.Process.GetProcessesByName(sTask)

        ' One or more running instances count as running.
        If aProcess.Length >= 1 Then
            Return True

        End If

        Return False

    End Function

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click

    End Sub

    ''' <summary>
    ''' Each language handler sets the same things: the code for the ebooks subfolder, the captions
    ''' of both buttons, the shown language name and the running-program notice. It also enables the
    ''' install button.
    ''' </summary>
    Private Sub pcbde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pcbde.Click
        mylanguage = "de"
        btninstall.Text = "&installieren"
        btnbeenden.Text = "&fertigstellen"
        txtsprachanzeige.Text = "deutsch"
        txtsprachanzeige.Visible = True
        btninstall.Enabled = True

        ProgrammLaeuft = "WOW!-Portal ist aktiv!"
        ProgrammBeenden = "Bitte schließen Sie vor der erneuten" & vbNewLine & "Installation das Programm."
    End Sub

    Private Sub pcbuk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pcbuk.Click
        mylanguage = "uk"
        btninstall.Text = "&install"
        btnbeenden.Text = "&finish"
        txtsprachanzeige.Text = "english"
        txtsprachanzeige.Visible = True
        btninstall.Enabled = True

        ProgrammLaeuft = "WOW!-Portal is activ!"
        ProgrammBeenden = "Please close the programm," & vbNewLine & "before you reinstall the program."
    End Sub

    Private Sub pcbfr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pcbfr.Click
        mylanguage = "fr"
        btninstall.Text = "&installer"
        btnbeenden.Text = "&finir"
        txtsprachanzeige.Text = "francais"
        txtsprachanzeige.Visible = True
        btninstall.Enabled = True

        ProgrammLaeuft = "WOW!-Portal est actif!"
        ProgrammBeenden = "S'il vous plaît ne pas fermer" & vbNewLine & "avant de réinstaller le programme."
    End Sub

    Private Sub pcbit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pcbit.Click
        mylanguage = "it"
        btninstall.Text = "&installatore"
        btnbeenden.Text = "&rivestimento"
        txtsprachanzeige.Text = "italian"
        txtsprachanzeige.Visible = True
        btninstall.Enabled = True

        ProgrammLaeuft = "WOW!-Portale è activ!"
        ProgrammBeenden = "Si prega di chiudere il programma" & vbNewLine & "prima di reinstallare."
    End Sub

    ''' <summary>
    ''' Uses ebooks\nl for the Books shortcuts, like the other handlers do with their own code.
    ''' </summary>
    Private Sub pcbnl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pcbnl.Click
        mylanguage = "nl"
        btninstall.Text = "&installeren"
        btnbeenden.Text = "&complete"
        txtsprachanzeige.Text = "dutch"
        txtsprachanzeige.Visible = True
        btninstall.Enabled = True

        ProgrammLaeuft = "WOW!-Portal is actief!"
        ProgrammBeenden = "Sluit u het programma" & vbNewLine & "opnieuw op voordat u."
    End Sub

    ''' <summary>
    ''' Sets the Polish texts and ebooks\pl as the source of the Books shortcuts.
    ''' </summary>
    Private Sub pcbpl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pcbpl.Click
        mylanguage = "pl"
        btninstall.Text = "&zainstalować"
        btnbeenden.Text = "&wykończenie"
        txtsprachanzeige.Text = "polski"
        txtsprachanzeige.Visible = True
        btninstall.Enabled = True

        ProgrammLaeuft = "WOW!-Portal jest aktywny!"
        ProgrammBeenden = "Proszę zamknąć program" & vbNewLine & "przed ponowną."
    End Sub
End Class
