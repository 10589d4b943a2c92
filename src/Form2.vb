Public Class Form2
    Dim versionList As String

    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        BackgroundWorker1.RunWorkerAsync()
    End Sub

    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ' The labels belong to the UI thread, so the worker sets their text through Invoke.
        Application.DoEvents()
        My.Application.DoEvents()
        Me.Invoke(New MethodInvoker(Sub() Label4.Text = "Status: Gathering Information..."))
        Application.DoEvents()
        For Each d As System.IO.DriveInfo In My.Computer.FileSystem.Drives
            If d.IsReady Then
                If d.DriveType = System.IO.DriveType.Fixed Or d.DriveType = System.IO.DriveType.Removable Then
                    Me.Invoke(New MethodInvoker(Sub() Label4.Text = "Status: Currently on drive " + d.RootDirectory.Name + "..."))
                    My.Application.DoEvents()
                    Dim directories = My.Computer.FileSystem.GetDirectories(d.RootDirectory.Name, FileIO.SearchOption.SearchTopLevelOnly)
                    For Each topFolder As String In directories
                        My.Application.DoEvents()
                        ' A folder that cannot be read is skipped on its own; the rest of the drive
                        ' is still searched.
                        Try
                            Dim matches = FindFiles(topFolder, "Trainz.exe")
                            If matches.Count > 0 Then
                                For counter As Integer = 0 To matches.Count - 1
                                    ' Any match with a "bin" folder anywhere in its path is
                                    ' skipped, and the match is case-sensitive.
                                    If Not (matches(counter).Contains(IO.Path.DirectorySeparatorChar & "bin" & IO.Path.DirectorySeparatorChar)) Then
                                        ' Paths are separated by a carriage return alone, with no
                                        ' line feed.
                                        versionList = versionList + matches(counter) + ControlChars.Cr
                                        ' Str puts a leading space before positive numbers, so 1
                                        ' shows as " 1".
                                        Me.Invoke(New MethodInvoker(Sub() Label3.Text = Str(Val(Label3.Text) + 1)))
                                    End If
                                Next
                            End If
                        Catch ex As Exception

                        End Try
                    Next
                    Application.DoEvents()
                End If
            End If
        Next
        Me.Invoke(New MethodInvoker(Sub() Label4.Text = "Status: Adding information to file..."))
        Application.DoEvents()
        My.Computer.FileSystem.WriteAllText(Application.StartupPath + "/trainzversions.dat", versionList, False)
        ' The restart runs on the UI thread, where the old instance can end.
        Me.Invoke(New MethodInvoker(AddressOf Application.Restart))
    End Sub

    ' Finds name in folder and all its subfolders, skipping each subfolder that cannot be read.
    ' Linked subfolders are not followed, as a link that leads back up would never let it end.
    Private Function FindFiles(ByVal folder As String, ByVal name As String) As List(Of String)
        Dim found As New List(Of String)(My.Computer.FileSystem.GetFiles(folder, FileIO.SearchOption.SearchTopLevelOnly, name))
        For Each subfolder As String In My.Computer.FileSystem.GetDirectories(folder)
            Try
                If (IO.File.GetAttributes(subfolder) And IO.FileAttributes.ReparsePoint) = 0 Then
                    found.AddRange(FindFiles(subfolder, name))
                End If
            Catch ex As Exception
            End Try
        Next
        Return found
    End Function

    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ' The program cannot go on without the list, so a search or write that failed in the
        ' worker ends it at once, before Form1 reads the list when this dialog closes.
        If e.Error IsNot Nothing Then
            MsgBox(e.Error.Message, MsgBoxStyle.Critical, "Error")
            End
        End If
    End Sub
End Class
