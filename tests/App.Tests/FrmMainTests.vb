''' <summary>
''' Drives frmMain through its buttons and menus against a fresh temporary Work folder, checking the
''' texts shown and the folder's name on disk. The constructor shows the form, and Dispose closes it
''' and deletes the whole temporary tree. Press answers the folder browser first, then any later
''' dialogs, clicks the named button, and returns the captured texts, whose last entry is the result
''' message.
''' </summary>
Public Class FrmMainTests
    Implements IDisposable

    ''' <summary>
    ''' Suffix that locking adds to a folder name; expected paths are built by plain concatenation
    ''' with it.
    ''' </summary>
    Private Const Locked As String = ".{2559a1f2-21d7-11d4-bdaf-00c04f60b9f0}"
    Private ReadOnly dir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "frmMain-" & Guid.NewGuid().ToString("N"))).FullName
    ''' <summary>
    ''' Work sits inside dir, so the recursive delete in Dispose also removes it under either name.
    ''' </summary>
    Private ReadOnly folder As String = Directory.CreateDirectory(Path.Combine(dir, "Work")).FullName
    Private ReadOnly main As New frmMain()

    Public Sub New()
        main.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        main.Dispose()
        Directory.Delete(dir, True)
    End Sub

    Private Function Press(button As String, path As String, ParamArray answers As Action(Of Form)()) As List(Of String)
        ' The browse answer goes first because the button opens the folder browser before its
        ' message box.
        Dim all As New List(Of Action(Of Form)) From {Ui.Browse(path)}
        all.AddRange(answers)
        Return Ui.Run(Sub() Ui.Find(Of Button)(main, button).PerformClick(), all.ToArray())
    End Function

    <Fact>
    Public Sub LockAddsTheSuffixToAPlainFolderAndLeavesALockedOneLocked()
        Assert.Equal("Folder is Locked", Press("btnLock", folder, Ui.Click("OK")).Last())
        Assert.True(Directory.Exists(folder & Locked))
        Assert.Equal(folder, Ui.Find(Of TextBox)(main, "txtLock").Text)

        ' Locking an already suffixed path must keep that single-suffixed name.
        Assert.Equal("Folder is Locked", Press("btnLock", folder & Locked, Ui.Click("OK")).Last())
        Assert.True(Directory.Exists(folder & Locked))
    End Sub

    <Fact>
    Public Sub UnlockTakesTheSuffixOffALockedFolderAndLeavesAPlainOneAsItIs()
        ' Renames directly, so the unlock test does not depend on the lock button.
        Directory.Move(folder, folder & Locked)
        Assert.Equal("Folder is Unlocked", Press("btnUnlock", folder & Locked, Ui.Click("OK")).Last())
        Assert.True(Directory.Exists(folder))

        Assert.Equal("Folder is Unlocked", Press("btnUnlock", folder, Ui.Click("OK")).Last())
        Assert.True(Directory.Exists(folder))
    End Sub

    <Fact>
    Public Sub TheMenusOpenChangeLogsAndTheAboutWindow()
        Assert.Equal({"Changer de logs"}, Ui.Run(Sub() Ui.Menu(main, "Change Username or Password").PerformClick(), AddressOf Ui.Close))
        Assert.Equal({"About"}, Ui.Run(Sub() Ui.Menu(main, "About").PerformClick(), AddressOf Ui.Close))
    End Sub
End Class
