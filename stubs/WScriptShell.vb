' Stand-in for Windows Script Host's WScript.Shell, which Mono (no COM) doesn't have: CreateObject("WScript.Shell")
' finds this class by its ProgId. It holds only what frmWOWBike.CreateShortCut calls, and Save writes the link file
' as plain text, one Property=value line per property set. Compiled only off Windows (see src/WOWBike.vbproj).
<System.Runtime.InteropServices.ProgId("WScript.Shell")>
Public Class WshShell
    Public Function CreateShortcut(ByVal PathLink As String) As WshShortcut
        Return New WshShortcut(PathLink)
    End Function
End Class

Public Class WshShortcut
    Private ReadOnly sFullName As String

    Public Property TargetPath As String
    Public Property WorkingDirectory As String
    Public Property Arguments As String
    Public Property Hotkey As String
    Public Property IconLocation As String
    Public Property Description As String

    Public Sub New(ByVal PathLink As String)
        sFullName = PathLink
    End Sub

    ' Like Windows, fails with DirectoryNotFoundException when the link's folder doesn't exist.
    Public Sub Save()
        Dim lines As New List(Of String)
        For Each prop As System.Reflection.PropertyInfo In GetType(WshShortcut).GetProperties()
            If prop.GetValue(Me) IsNot Nothing Then lines.Add(prop.Name & "=" & prop.GetValue(Me))
        Next
        System.IO.File.WriteAllLines(sFullName, lines)
    End Sub
End Class
