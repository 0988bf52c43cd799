' Stand-in for Windows file security under Mono: Mono refuses System.IO.File.GetAccessControl
' off Windows, so this module, compiled in only there, answers the one call that Form1 makes.
' It reads the folder's Unix owner and mode bits and names the Unix classes by well-known
' accounts, the only ones that Mono turns into NTAccount names.
Imports System.Security.AccessControl
Imports System.Security.Principal
Imports Mono.Unix

Module File

    Public Function GetAccessControl(ByVal path As String) As FileSecurity
        Dim info As New UnixFileInfo(path)
        Dim mode As FileAccessPermissions = info.FileAccessPermissions
        Dim oFS As New FileSecurity()

        oFS.SetOwner(New SecurityIdentifier(If(info.OwnerUserId = 0, WellKnownSidType.BuiltinAdministratorsSid, WellKnownSidType.BuiltinUsersSid), Nothing))
        AddRule(oFS, WellKnownSidType.CreatorOwnerSid, mode, 6)
        AddRule(oFS, WellKnownSidType.CreatorGroupSid, mode, 3)
        AddRule(oFS, WellKnownSidType.WorldSid, mode, 0)
        Return oFS
    End Function

    ' Adds one Allow rule for a Unix class whose rwx bits stand shift places up in the mode.
    Private Sub AddRule(ByVal oFS As FileSecurity, ByVal account As WellKnownSidType, ByVal mode As Integer, ByVal shift As Integer)
        Dim rights As FileSystemRights = 0
        Dim bits As Integer = (mode >> shift) And 7

        If (bits And 4) <> 0 Then rights = rights Or FileSystemRights.Read
        If (bits And 2) <> 0 Then rights = rights Or FileSystemRights.Write
        If (bits And 1) <> 0 Then rights = rights Or FileSystemRights.ExecuteFile
        If rights <> 0 Then
            oFS.AddAccessRule(New FileSystemAccessRule(New SecurityIdentifier(account, Nothing), rights, AccessControlType.Allow))
        End If
    End Sub
End Module
