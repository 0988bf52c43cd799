' Shows the owner of the application's base directory and the access rules that apply to it, one
' rule per ListView row. Form1_Load builds the four ListView columns and fills the rows.
' Button1_Click clears the rows and rebuilds them from a fresh read, reusing those columns.
' Button2_Click ends the program. Both fill routines take the path from App_Path, so the list
' always describes that one folder.
Imports System.IO
Imports System.Security.AccessControl
Imports System.Security.Principal

Public Class Form1

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim sPath As String
        Dim oFS As FileSecurity
        Dim OneItem As ListViewItem
        Dim accessRules As AuthorizationRuleCollection
        Dim accessRule As FileSystemAccessRule
        Dim owner As NTAccount
        Dim i As Integer

        sPath = App_Path()

        ' Removing from the last index down keeps the remaining indexes valid while items shift.
        For i = ListView1.Items.Count - 1 To 0 Step -1 ' empty the ListView
            ListView1.Items.RemoveAt(i)
        Next
        oFS = File.GetAccessControl(sPath) ' open Access Control for folder
        owner = DirectCast(oFS.GetOwner(GetType(NTAccount)), NTAccount)  ' get Owner... for files must read Attributs
        Label1.Text = "Folder: " & sPath ' label with path
        ' The two True arguments return both explicit and inherited rules, with each identity
        ' translated to an account name.
        accessRules = oFS.GetAccessRules(True, True, GetType(NTAccount))
        For Each accessRule In accessRules ' go thru all records in rules and put to SIstview
            OneItem = New ListViewItem
            ' The single owner is repeated in the first column of every rule row.
            OneItem.Text = owner.ToString
            OneItem.SubItems.Add(accessRule.IdentityReference.Value)
            OneItem.SubItems.Add(accessRule.FileSystemRights.ToString)
            OneItem.SubItems.Add(accessRule.AccessControlType.ToString)
            ListView1.Items.Add(OneItem)
        Next
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sPath As String
        Dim oFS As FileSecurity
        Dim OneItem As ListViewItem
        Dim accessRules As AuthorizationRuleCollection
        Dim accessRule As FileSystemAccessRule
        Dim owner As NTAccount

        Label1.Text = ""
        ListView1.View = View.Details ' adjust columns
        ' Columns are added only here, so a refresh through Button1_Click keeps exactly four
        ' columns.
        ListView1.Columns.Add("Owner", 150, HorizontalAlignment.Left)
        ListView1.Columns.Add("Group or User", 250, HorizontalAlignment.Left)
        ListView1.Columns.Add("Permissions", 180, HorizontalAlignment.Left)
        ListView1.Columns.Add("Value", 200, HorizontalAlignment.Left)

        sPath = App_Path()

        oFS = File.GetAccessControl(sPath)
        owner = DirectCast(oFS.GetOwner(GetType(NTAccount)), NTAccount)
        Label1.Text = "Folder: " & sPath
        accessRules = oFS.GetAccessRules(True, True, GetType(NTAccount))
        For Each accessRule In accessRules
            OneItem = New ListViewItem
            OneItem.Text = owner.ToString
            OneItem.SubItems.Add(accessRule.IdentityReference.Value)
            OneItem.SubItems.Add(accessRule.FileSystemRights.ToString)
            OneItem.SubItems.Add(accessRule.AccessControlType.ToString)
            ListView1.Items.Add(OneItem)
        Next
    End Sub
    Public Function App_Path() As String
        App_Path = AppDomain.CurrentDomain.BaseDirectory()
    End Function

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        End
    End Sub
End Class
