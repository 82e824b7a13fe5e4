' Each test runs the real MainForm in a fresh temporary current directory (where settings.ini goes),
' with a folder of files below it to rename.
Public Class MainFormTests
    Implements IDisposable

    ''' <summary>
    ''' Kept so Dispose can put back the process-wide current directory that the constructor changes
    ''' for each test.
    ''' </summary>
    Private ReadOnly oldDirectory As String = Environment.CurrentDirectory
    ''' <summary>
    ''' A random name under the temp folder gives every test instance its own home, so settings.ini
    ''' and renamed files from one test never reach another.
    ''' </summary>
    Private ReadOnly home As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly folder As String = Path.Combine(home, "files")
    Private form As MainForm

    Public Sub New()
        Directory.CreateDirectory(folder)
        ' Set before any ShowForm, because the form looks for settings.ini in the current
        ' directory.
        Environment.CurrentDirectory = home
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If form IsNot Nothing Then form.Dispose()
        Environment.CurrentDirectory = oldDirectory
        ' The current directory is restored first, so the process no longer sits inside the tree
        ' this recursive delete removes.
        Directory.Delete(home, True)
    End Sub

    Private Sub ShowForm()
        ' The old form is disposed before a new one is built, so a second call starts the form
        ' afresh and it reads settings.ini again.
        If form IsNot Nothing Then form.Dispose()
        form = New MainForm
        form.Show()
    End Sub

    ' Clicks the button and accepts each dialog it opens; returns how many opened.
    Private Function ClickAndAccept(button As Button) As Integer
        Dim dialogs As Integer = 0
        ' PerformClick blocks while a modal dialog runs, but this timer still ticks on the message
        ' loop and clicks the AcceptButton of every open form other than the main one.
        Using timer As New Timer With {.Interval = 200}
            AddHandler timer.Tick, Sub()
                                       ' Copied into a list first because accepting a dialog
                                       ' closes it, which changes OpenForms during the loop.
                                       For Each open As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form))
                                           If open IsNot form Then
                                               dialogs += 1
                                               open.AcceptButton.PerformClick()
                                           End If
                                       Next
                                   End Sub
            timer.Start()
            ' Returns only after the click handler and its dialogs finish; leaving Using then
            ' disposes the timer.
            button.PerformClick()
        End Using
        Return dialogs
    End Function

    <Fact>
    Public Sub StartShowsWindowWithItsIcon()
        ShowForm()
        Assert.True(form.Visible)
        Assert.Equal("Filename Randomizer", form.Text)
        Assert.Equal(16, form.Icon.Width)
    End Sub

    <Fact>
    Public Sub BrowsePutsTheAcceptedFolderInTheTextBox()
        ShowForm()
        ' Preset so that accepting the dialog yields exactly this folder.
        form.FolderBrowserDialog1.SelectedPath = folder
        Assert.Equal(1, ClickAndAccept(form.browseButton))
        Assert.Equal(folder, form.directoryNameTextBox.Text)
    End Sub

    <Fact>
    Public Sub ClosingRemembersFolderAndCheckboxForTheNextStart()
        ShowForm()
        form.directoryNameTextBox.Text = folder
        form.hideFilesCheckBox.Checked = True
        form.Close()
        Dim saved As String = File.ReadAllText(Path.Combine(home, "settings.ini"))
        Assert.Contains("lastPath=" & folder, saved)
        Assert.Contains("hiddenChecked=True", saved)

        ShowForm()
        Assert.Equal(folder, form.directoryNameTextBox.Text)
        Assert.Equal(folder, form.FolderBrowserDialog1.SelectedPath)
        Assert.True(form.hideFilesCheckBox.Checked)

        ' A stored value other than True or False leaves the checkbox at its default.
        File.WriteAllLines("settings.ini", {"[General]", "hiddenChecked=yes"})
        ' A new form reads the settings.ini that was just overwritten.
        ShowForm()
        Assert.False(form.hideFilesCheckBox.Checked)
    End Sub

    <Fact>
    Public Sub RenameGivesOrdinaryFiles32HexCharactersAndLeavesProtectedFiles()
        ' Each file holds its old name, so it can be found again after the rename.
        For Each name As String In {"a.jpg", "b.txt", "Thumbs.db", "desktop.ini"}
            File.WriteAllText(Path.Combine(folder, name), name)
        Next
        ShowForm()
        form.directoryNameTextBox.Text = folder
        Assert.Equal(1, ClickAndAccept(form.renameButton))

        Dim renamedFiles As String() = Directory.GetFiles(folder)
        ' Still four files, so no rename dropped a file or overwrote another.
        Assert.Equal(4, renamedFiles.Length)
        For Each renamed As String In renamedFiles
            Dim oldName As String = File.ReadAllText(renamed)
            If oldName = "Thumbs.db" Or oldName = "desktop.ini" Then
                Assert.Equal(oldName, Path.GetFileName(renamed))
            Else
                ' The backslash escapes the extension's dot; for "a.jpg" the name must be 32
                ' lowercase hex digits followed by ".jpg".
                Assert.Matches("^[0-9a-f]{32}\" & Path.GetExtension(oldName) & "$", Path.GetFileName(renamed))
            End If
        Next
    End Sub

    <Fact>
    Public Sub RenameWithoutAFolderWarnsAndRenamesNothing()
        ' Written to home, the current directory, while the text box stays empty.
        File.WriteAllText("keep.txt", "")
        ShowForm()
        Assert.Equal(1, ClickAndAccept(form.renameButton))
        ' GetFiles lists only files directly in home, so the files subfolder is not counted;
        ' keep.txt unchanged shows nothing there was renamed.
        Assert.Equal({Path.Combine(home, "keep.txt")}, Directory.GetFiles(home))
    End Sub

    <Fact>
    Public Sub MarkingFilesHiddenKeepsTheirOtherAttributes()
        Dim readOnlyFile As New FileInfo(Path.Combine(folder, "a.txt"))
        readOnlyFile.Create().Close()
        readOnlyFile.IsReadOnly = True
        ShowForm()
        form.directoryNameTextBox.Text = folder
        form.hideFilesCheckBox.Checked = True
        Assert.Equal(1, ClickAndAccept(form.renameButton))
        ' The folder's single file must still be read-only after being renamed and marked hidden.
        Assert.True(New FileInfo(Directory.GetFiles(folder)(0)).IsReadOnly)
    End Sub
End Class
