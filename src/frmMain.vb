' Locks a chosen folder by renaming it with one of six fixed suffixes added to its name. Unlocks
' it by cutting the path back at its last dot. Each button first sets status to a suffix, then
' asks for a folder. Whether the path already contains ".{" decides which branch runs.
' FrmMain_Load must fill the suffix array before either button is used, since both read from it.
Imports System.IO
Namespace Folder_Locker
Public Class frmMain
    ''' <summary>
    ''' Each button click sets this to the suffix in use. Load resets it to empty, and getstatus
    ''' takes and returns it.
    ''' </summary>
    Public status As String
    ''' <summary>
    ''' The six suffixes sit at indexes 0 to 5; getstatus loops over exactly that range, so
    ''' adding a suffix means widening both.
    ''' </summary>
    Dim suffixes(5) As String
    Private Sub FrmMain_Load(sender As Object, e As EventArgs) Handles Me.Load
        status = ""
        suffixes(0) = ".{2559a1f2-21d7-11d4-bdaf-00c04f60b9f0}"
        suffixes(1) = ".{21ec2020-3aea-1069-a2dd-08002b30309d}"
        suffixes(2) = ".{2559a1f4-21d7-11d4-ddaf-00c04f60b9f0}"
        suffixes(3) = ".{645ff040-5081-101b-9f0b-00aa002f954e}"
        suffixes(4) = ".{2559a1f1-21d7-11d4-bdaf-00c04f60b9f0}"
        suffixes(5) = ".{7007acc7-3202-11d1-aad2-00805fc1270e}"
    End Sub
    Private Sub BtnLock_Click(sender As Object, e As EventArgs) Handles btnLock.Click
        status = suffixes(0)
        If FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then
            Dim objDirInfo As New DirectoryInfo(FolderBrowserDialog1.SelectedPath)
            ' The progress values are fixed steps shown to the user, not measured work.
            ProgressBar1.Value = 35
            ' With no ".{" in the path the folder gets the suffix appended. Otherwise it is locked
            ' already and stays as it is.
            If FolderBrowserDialog1.SelectedPath.LastIndexOf(".{") = -1 Then
                ' For C:\Docs the parent C:\ already ends in a separator, so the suffix is joined
                ' straight on. For D:\a\Docs the Else branch adds the "\" itself.
                If objDirInfo.Root.FullName.Equals(objDirInfo.Parent.FullName) Then
                    objDirInfo.MoveTo(objDirInfo.Parent.FullName + objDirInfo.Name + status)
                Else
                    objDirInfo.MoveTo(objDirInfo.Parent.FullName + "\" + objDirInfo.Name + status)
                End If

                txtLock.Text = FolderBrowserDialog1.SelectedPath
                ProgressBar1.Value = 70
                ProgressBar1.Value = 100
                MessageBox.Show("Folder is Locked")
            Else
                status = getstatus(status)
                ' The displayed path drops everything from the last dot on, so D:\a\Docs.{...}
                ' shows as D:\a\Docs. The folder itself is not renamed here.
                txtLock.Text = FolderBrowserDialog1.SelectedPath.Substring(0, FolderBrowserDialog1.SelectedPath.LastIndexOf("."))
                ProgressBar1.Value = 100
                MessageBox.Show("Folder is Locked")
            End If
        End If
    End Sub
    Private Sub BtnUnlock_Click(sender As Object, e As EventArgs) Handles btnUnlock.Click
        status = suffixes(1)
        If FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then
            Dim objDirInfo As New DirectoryInfo(FolderBrowserDialog1.SelectedPath)
            ProgressBar1.Value = 35
            ' With no ".{" in the path the folder is not locked and stays as it is.
            If FolderBrowserDialog1.SelectedPath.LastIndexOf(".{") = -1 Then
                txtLock.Text = FolderBrowserDialog1.SelectedPath
                ProgressBar1.Value = 100
                MessageBox.Show("Folder is Unlocked")
            Else
                status = getstatus(status)
                ' The suffixes hold no dot of their own, so cutting at the last "." removes just
                ' the suffix. D:\a\Docs.{...} is moved back to D:\a\Docs, and MoveTo throws if
                ' that name already exists.
                objDirInfo.MoveTo(FolderBrowserDialog1.SelectedPath.Substring(0, FolderBrowserDialog1.SelectedPath.LastIndexOf(".")))
                txtLock.Text = FolderBrowserDialog1.SelectedPath.Substring(0, FolderBrowserDialog1.SelectedPath.LastIndexOf("."))

                ProgressBar1.Value = 100
                MessageBox.Show("Folder is Unlocked")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Checks the input against each of the six suffixes and, on a match, keeps only the part from
    ''' the last dot on. Given suffixes(0), that dot is at index 0, so the string comes back
    ''' unchanged.
    ''' </summary>
    Private Function getstatus(stat As String) As String
        For i As Integer = 0 To 5
            If stat.LastIndexOf(suffixes(i)) <> -1 Then
                stat = stat.Substring(stat.LastIndexOf("."))
            End If
        Next

        Return stat

    End Function
    Private Sub ChangeUsernameOrPasswordToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ChangeUsernameOrPasswordToolStripMenuItem.Click
        Call New ChangeLogs().ShowDialog()
    End Sub

    Private Sub ExitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExitToolStripMenuItem.Click
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Closing the main form ends the whole application, so no other open form keeps it running.
    ''' </summary>
    Private Sub frmMain_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Application.Exit()
    End Sub

    Private Sub AboutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AboutToolStripMenuItem.Click
        Form2.ShowDialog()
    End Sub
End Class
End Namespace
