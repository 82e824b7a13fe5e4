' Renames each file in a user-chosen folder to a random 32-character hex name that keeps its
' extension, optionally marks the files hidden, and remembers the folder and checkbox state
' between runs. The rename handler lists the folder, skips Thumbs.db and desktop.ini, then lists
' it again to hide whatever is there after renaming. Settings go to settings.ini in the current
' directory when the form closes and are read back on load, where any failure is silently ignored.
Imports IniFile
Imports System.IO

Public Class MainForm

    ''' <summary>
    ''' One generator is shared by every randomHexFileName call, so all names in a run come from one
    ''' seeded sequence.
    ''' </summary>
    Public randomizer As New Random
    ''' <summary>
    ''' These sixteen hex digits are the only characters randomHexFileName can place in a name.
    ''' </summary>
    Public characters() As String = {"a", "b", "c", "d", "e", "f", _
                                     "0", "1", "2", "3", "4", "5", _
                                     "6", "7", "8", "9"}

    Private Sub browseButton_Click(sender As System.Object, e As System.EventArgs) Handles browseButton.Click
        Dim result As DialogResult = Me.FolderBrowserDialog1.ShowDialog()
        Select Case result
            Case DialogResult.OK
                Me.directoryNameTextBox.Text = Me.FolderBrowserDialog1.SelectedPath
        End Select
    End Sub

    Private Sub renameButton_Click(sender As System.Object, e As System.EventArgs) Handles renameButton.Click
        Try
            ' An empty folder path stops here, before any file is touched.
            If Me.directoryNameTextBox.Text = Nothing Or Me.directoryNameTextBox.Text = "" Then
                MessageBox.Show("Please select a folder.", My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            ' Rename files:
            Dim fileList As System.Collections.ObjectModel.ReadOnlyCollection(Of String) = My.Computer.FileSystem.GetFiles(Me.directoryNameTextBox.Text)
            Dim skippedProtectedFiles As Boolean = False
            For Each file As String In fileList
                ' The test compares whole file names, so these two system files keep their names.
                If Path.GetFileName(file) = "Thumbs.db" Or Path.GetFileName(file) = "desktop.ini" Then
                    skippedProtectedFiles = True
                Else
                    Dim extension As String = Path.GetExtension(file)
                    ' RenameFile takes a bare name in the same folder, so photo.JPG becomes 32 hex
                    ' characters plus ".JPG". A name clash throws into the handler below, leaving
                    ' files already renamed as they are.
                    My.Computer.FileSystem.RenameFile(file, randomHexFileName(32) & extension)
                End If
            Next

            ' Mark files hidden:
            If Me.hideFilesCheckBox.Checked = True Then
                ' The folder is listed again because the paths in fileList no longer exist after
                ' renaming; this pass also hides the two skipped system files.
                Dim fileList2 As System.Collections.ObjectModel.ReadOnlyCollection(Of String) = My.Computer.FileSystem.GetFiles(Me.directoryNameTextBox.Text)
                For Each file As String In fileList2
                    Dim hiddenFile As New FileInfo(file)
                    ' OR-ing keeps existing attributes such as read-only while adding Hidden.
                    hiddenFile.Attributes = hiddenFile.Attributes Or FileAttributes.Hidden
                Next
            End If

            Dim msg As String = "Done! "
            If skippedProtectedFiles = True Then
                msg &= "One or more protected files were found (thumbs.db/desktop.ini), and were left untouched."
            End If

            MessageBox.Show(msg, My.Application.Info.AssemblyName)

        Catch ex As Exception
            MessageBox.Show("Something horrible has happened!" & vbCrLf & vbCrLf & ex.Message, My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Appends one random character per iteration, so a length of 32 gives 32 characters; a length
    ''' below 1 returns Nothing.
    ''' </summary>
    Function randomHexFileName(ByVal fileNameLength)
        Dim fileName As String = Nothing
        For i As Integer = 1 To fileNameLength
            ' Next's upper bound is exclusive, so any entry of characters can be picked.
            fileName = fileName & characters(randomizer.Next(0, characters.Length))
        Next
        Return fileName
    End Function

    Private Sub MainForm_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim ini As New IniFile.IniFile(Path.Combine(My.Computer.FileSystem.CurrentDirectory, "settings.ini"), True)
        ini.AddSection("General", False)
        ini.AddKey("lastPath", Me.directoryNameTextBox.Text, "General", False, Nothing)
        ini.AddKey("hiddenChecked", Me.hideFilesCheckBox.Checked, "General", False, Nothing)

        ' The relative name resolves against the current directory, the same folder the file was
        ' opened from above.
        ini.Save("settings.ini")
    End Sub

    Private Sub MainForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            Dim ini As New IniFile.IniFile(Path.Combine(My.Computer.FileSystem.CurrentDirectory, "settings.ini"), True)
            Dim keys As ArrayList = ini.GetKeys("General")
            For i = 0 To keys.Count - 1
                Dim iniKey As Key = DirectCast(keys(i), IniFile.Key)
                If iniKey.Name = "lastPath" Then ' Set the last-used path.
                    Me.directoryNameTextBox.Text = iniKey.Value
                    Me.FolderBrowserDialog1.SelectedPath = iniKey.Value
                ElseIf iniKey.Name = "hiddenChecked" Then ' Whether or not to mark the files as hidden.
                    ' A value other than exactly "True" or "False" leaves the checkbox at its
                    ' designer default.
                    If iniKey.Value = "False" Then
                        Me.hideFilesCheckBox.Checked = False
                    ElseIf iniKey.Value = "True" Then
                        Me.hideFilesCheckBox.Checked = True
                    End If
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub
End Class
