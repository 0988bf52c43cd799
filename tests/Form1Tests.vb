Imports System.Diagnostics
Imports System.IO
Imports System.Windows.Forms
Imports Mono.Unix
Imports Xunit

' One class, so that no test changes the program's folder while another reads it.
Public Class Form1Tests
    Private ReadOnly folder As String = AppDomain.CurrentDomain.BaseDirectory
    ''' <summary>
    ''' Reads and sets the mode bits of the test's base directory, which the tests expect Form1 to
    ''' report as its folder, and gives the owner id that picks the expected owner name.
    ''' </summary>
    Private ReadOnly info As New UnixFileInfo(folder)

    <Fact>
    Public Sub ProgramStartsWithItsWindowAndExitEndsIt()
        ' The path is quoted so that a folder containing spaces reaches mono as one argument.
        Dim program = Process.Start("mono", """" & Path.Combine(folder, "WindowsApplication1.exe") & """")
        Try
            Threading.Thread.Sleep(5000)
            ' After five seconds the program must still be running, so it started without failing.
            Assert.False(program.HasExited)
            ' The --sync option makes xdotool wait until a window with that title exists; Trim
            ' drops the newline after the window id.
            Dim window = Xdotool("search --sync --name ""Checking Folder users""").Trim()
            ' The window scales with its font: Exit's centre stands at the same fraction of it.
            Dim size = Xdotool("getwindowgeometry --shell " & window).Split(ControlChars.Lf)
            ' The --shell output lists WINDOW, X, Y, WIDTH and HEIGHT in that order, so index 3 is
            ' the width and index 4 the height.
            Dim x = CInt(CInt(size(3).Split("="c)(1)) * (634 + 62) / 786)
            Dim y = CInt(CInt(size(4).Split("="c)(1)) * (356 + 15) / 410)
            Xdotool(String.Format("mousemove --window {0} {1} {2} click 1", window, x, y))
            ' Clicking Exit must end the process within five seconds.
            Assert.True(program.WaitForExit(5000))
        Finally
            ' Kills the program if an assertion failed, so it does not outlive the test.
            If Not program.HasExited Then program.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub LoadListsOwnerAndOneRowPerRuleOfTheProgramFolder()
        WithMode(&O750, Sub()
                            Using form As New Form1()
                                form.Show()
                                Assert.Equal("Folder: " & folder, form.Controls("Label1").Text)
                                Dim list = CType(form.Controls("ListView1"), ListView)
                                Assert.Equal({"Owner", "Group or User", "Permissions", "Value"}, list.Columns.Cast(Of ColumnHeader).Select(Function(c) c.Text))
                                ' Mode 750 gives owner bits 7 (rwx) and group bits 5 (r-x); the
                                ' world bits are 0, so no Everyone row is expected.
                                Assert.Equal({"CREATOR GROUP|ReadAndExecute|Allow", "CREATOR OWNER|Write, ReadAndExecute|Allow"}, Rows(list))
                            End Using
                        End Sub)
    End Sub

    <Fact>
    Public Sub CheckShowsTheChangedRulesWithoutDuplicates()
        WithMode(&O750, Sub()
                            Using form As New Form1()
                                form.Show()
                                Dim list = CType(form.Controls("ListView1"), ListView)
                                ' Mode 704 changes the folder: the group bits become 0, so that
                                ' row disappears, and the world bits become 4, giving Everyone
                                ' Read.
                                info.FileAccessPermissions = &O704
                                ' A second click must show the same rows and still four columns,
                                ' so repeated checks must not add rows or columns.
                                For i = 1 To 2
                                    CType(form.Controls("Button1"), Button).PerformClick()
                                    Assert.Equal({"CREATOR OWNER|Write, ReadAndExecute|Allow", "Everyone|Read|Allow"}, Rows(list))
                                    Assert.Equal(4, list.Columns.Count)
                                Next
                            End Using
                        End Sub)
    End Sub

    ' Sets the program folder's mode for one test and puts it back after; the closed form's
    ' window leaves the display too, so that the start test finds the program's alone.
    Private Sub WithMode(ByVal mode As Integer, ByVal test As Action)
        ' The mode is saved first so that the Finally block can restore it even when the test
        ' fails.
        Dim before = info.FileAccessPermissions
        Try
            info.FileAccessPermissions = mode
            test()
        Finally
            info.FileAccessPermissions = before
            Application.DoEvents()
        End Try
    End Sub

    ' The rows as "Group or User|Permissions|Value", sorted, once each row is seen to show the owner.
    Private Function Rows(ByVal list As ListView) As IEnumerable(Of String)
        ' Uses the same rule as GetAccessControl in File.vb: owner id 0 maps to Administrators,
        ' and any other id maps to Users.
        Dim owner = If(info.OwnerUserId = 0, "BUILTIN\Administrators", "BUILTIN\Users")
        Return list.Items.Cast(Of ListViewItem).Select(Function(row)
                                                           ' Select runs lazily, so these owner asserts run
                                                           ' only when ToList enumerates the rows.
                                                           Assert.Equal(owner, row.Text)
                                                           Return String.Join("|", row.SubItems.Cast(Of ListViewItem.ListViewSubItem).Skip(1).Select(Function(s) s.Text))
                                                       End Function).OrderBy(Function(s) s).ToList()
    End Function

    Private Shared Function Xdotool(ByVal arguments As String) As String
        ' Output redirection requires UseShellExecute to be False.
        Dim run = Process.Start(New ProcessStartInfo("xdotool", arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        ' The output is read to the end before waiting, so a full pipe cannot block xdotool.
        Dim output = run.StandardOutput.ReadToEnd()
        run.WaitForExit()
        Return output
    End Function
End Class
