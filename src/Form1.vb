' Lets the user pick one of several install folders listed in a data file beside the program, then
' points Windows link and file associations at that folder. Load checks that the program folder is
' writable, shows Form2 if the list file is absent, then fills ListBox1 from the file. Choosing a
' folder shows its build number and the options group, and selecting an option reveals Button1.
' Button1 writes each checked association under HKEY_CLASSES_ROOT, building every command from the
' selected folder, then exits; Button2 deletes the list and restarts so Load runs again.
Imports System.IO
Imports Microsoft.Win32
Public Class Form1

    ''' <summary>
    ''' Lines read from the list file; only Load uses them.
    ''' </summary>
    Dim versions() As String

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Probes write access by creating and deleting a scratch file, because the list file is
        ' kept in the same folder.
        Try
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "/test.tmp", "test", False)
            My.Computer.FileSystem.DeleteFile(Application.StartupPath & "/test.tmp")
        Catch ex As Exception
            MsgBox("This program requires write access to the folder it is running from. The program cannot continue.", MsgBoxStyle.Critical, "Error")
            ' Exit Sub is still needed: Application.Exit does not stop the rest of this handler.
            Application.Exit()
            Exit Sub
        End Try
        ' Lets pending window messages run before the modal dialog opens.
        Application.DoEvents()
        If Not My.Computer.FileSystem.FileExists(Application.StartupPath & "/trainzversions.dat") Then
            ' The read below needs the list file to exist once this dialog closes; otherwise
            ' ReadAllText throws.
            Form2.ShowDialog()
        End If

        versions = My.Computer.FileSystem.ReadAllText(Application.StartupPath & "/trainzversions.dat").Split(vbCrLf)
        ' Entries that GetFullPath rejects are skipped by the empty Catch. For example, a trailing
        ' newline leaves an empty last entry, which throws and is dropped.
        For Each o As String In versions
            'Add the item
            Try
                ' Removing the file name keeps the folder's trailing backslash, so an entry
                ' "D:\Games\Sim\" plus that name becomes "D:\Games\Sim\". Later code appends
                ' "bin\..." directly because of that backslash. The replace is case-sensitive.
                Me.ListBox1.Items.Add(IO.Path.GetFullPath(o).Replace("Trainz.exe", ""))
            Catch ex As Exception
            End Try
        Next
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        ' Any failure, such as a missing executable, leaves Label3 showing its previous text.
        Try

            Dim fileinfo As System.IO.FileInfo
            fileinfo = My.Computer.FileSystem.GetFileInfo(ListBox1.SelectedItem + "/bin/trainz.exe")
            Dim version As FileVersionInfo = FileVersionInfo.GetVersionInfo(fileinfo.FullName)
            ' The private part of the file version is shown as the build number.
            Me.Label3.Text = ListBox1.SelectedItem + " - Build " + version.FilePrivatePart.ToString

        Catch ex As Exception
        End Try
        ' The options group stays hidden until a non-empty folder is selected.
        If ListBox1.SelectedItem <> "" Then
            Me.GroupBox2.Visible = True
        Else
            Me.GroupBox2.Visible = False
        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Matches the checked item by its exact text, so these strings must equal the
        ' CheckedListBox1 entries.
        If CheckedListBox1.CheckedItems.IndexOf("Change Trainz Protocol Handler (trainz:// links)") > -1 Then
            Dim reg As Microsoft.Win32.RegistryKey = Registry.ClassesRoot.OpenSubKey("Trainz\\Shell\\Open\\Command", True)
            ' When the command key is missing, the protocol key is created with its description
            ' first, then the command key.
            If reg Is Nothing Then
                reg = Registry.ClassesRoot.CreateSubKey("Trainz")
                reg.SetValue("", "Trainz : URL Protocol", Microsoft.Win32.RegistryValueKind.String)
                reg.Close()
                reg = Registry.ClassesRoot.CreateSubKey("Trainz\\Shell\\Open\\Command")
            End If

            ' The command is the quoted executable under the selected folder's bin directory,
            ' followed by "%1", which Windows replaces with the clicked link.
            reg.SetValue("", ControlChars.Quote + ListBox1.SelectedItem + "bin\ContentManager.exe" + ControlChars.Quote + " " + ControlChars.Quote + "%1" + ControlChars.Quote, Microsoft.Win32.RegistryValueKind.String)
            reg.Close()
        End If

        If CheckedListBox1.CheckedItems.IndexOf("Change .CDP/.CDP2 file association") > -1 Then
            Dim reg2 As Microsoft.Win32.RegistryKey = Registry.ClassesRoot.OpenSubKey(".cdp", True)
            If reg2 Is Nothing Then
                reg2 = Registry.ClassesRoot.CreateSubKey(".cdp")
            End If
            ' The .cdp class name is always overwritten, whereas .cdp2 below is set only when its
            ' key is new and otherwise keeps its existing class.
            reg2.SetValue("", "cdpfile", Microsoft.Win32.RegistryValueKind.String)
            reg2.Close()
            Dim reg3 As Microsoft.Win32.RegistryKey = Registry.ClassesRoot.OpenSubKey(".cdp2", True)
            If reg3 Is Nothing Then
                reg3 = Registry.ClassesRoot.CreateSubKey(".cdp2")
                reg3.SetValue("", "cdp2file", Microsoft.Win32.RegistryValueKind.String)
                reg3.Close()
            Else
                reg3.Close()
            End If

            Dim reg4 As Microsoft.Win32.RegistryKey = Registry.ClassesRoot.OpenSubKey("cdpfile\\Shell\\Open\\Command", True)
            ' A missing command key means the class is set up from scratch: description, icon,
            ' then command key.
            If reg4 Is Nothing Then
                reg4 = Registry.ClassesRoot.CreateSubKey("cdpfile")
                reg4.SetValue("", "Content Dispatcher Pack", Microsoft.Win32.RegistryValueKind.String)
                reg4.Close()

                reg4 = Registry.ClassesRoot.CreateSubKey("cdpfile\\DefaultIcon")
                reg4.SetValue("", ControlChars.Quote + ListBox1.SelectedItem + "bin\ContentManager.exe" + ControlChars.Quote + ",34")
                reg4.Close()
                reg4 = Registry.ClassesRoot.CreateSubKey("cdpfile\\Shell\\Open\\Command")

            End If

            ' The command is rewritten whether or not the class already existed.
            reg4.SetValue("", ControlChars.Quote + ListBox1.SelectedItem + "bin\ContentManager.exe" + ControlChars.Quote + " " + ControlChars.Quote + "%1" + ControlChars.Quote, Microsoft.Win32.RegistryValueKind.String)
            reg4.Close()
            Try
                ' If DefaultIcon does not exist, OpenSubKey returns Nothing and SetValue throws;
                ' the empty Catch skips the icon update.
                reg4 = Registry.ClassesRoot.OpenSubKey("cdpfile\\DefaultIcon", True)
                reg4.SetValue("", ControlChars.Quote + ListBox1.SelectedItem + "bin\ContentManager.exe" + ControlChars.Quote + ",34")
                reg4.Close()
            Catch ex As Exception
            End Try

            Dim reg6 As Microsoft.Win32.RegistryKey = Registry.ClassesRoot.OpenSubKey("cdp2file\\Shell\\Open\\Command", True)

            If reg6 Is Nothing Then
                reg6 = Registry.ClassesRoot.CreateSubKey("cdp2file")
                reg6.SetValue("", "Content Dispatcher Pack", Microsoft.Win32.RegistryValueKind.String)
                reg6.Close()

                reg6 = Registry.ClassesRoot.CreateSubKey("cdp2file\\DefaultIcon")
                reg6.SetValue("", ControlChars.Quote + ListBox1.SelectedItem + "\bin\ContentManager.exe" + ControlChars.Quote + ",34")
                reg6.Close()
                reg6 = Registry.ClassesRoot.CreateSubKey("cdp2file\\Shell\\Open\\Command")
            End If

            ' The cdp2 command is likewise always rewritten to the selected folder.
            reg6.SetValue("", ControlChars.Quote + ListBox1.SelectedItem + "bin\ContentManager.exe" + ControlChars.Quote + " " + ControlChars.Quote + "%1" + ControlChars.Quote, Microsoft.Win32.RegistryValueKind.String)
            reg6.Close()
            Try
                ' Refreshes the icon only when the key exists; otherwise the call on Nothing
                ' throws and is ignored.
                Dim reg5 As Microsoft.Win32.RegistryKey = Registry.ClassesRoot.OpenSubKey("cdp2file\\DefaultIcon", True)
                reg5.SetValue("", ControlChars.Quote + ListBox1.SelectedItem + "bin\ContentManager.exe" + ControlChars.Quote + ",34")
                reg5.Close()
            Catch ex As Exception
            End Try
        End If

        If CheckedListBox1.CheckedItems.IndexOf("Change .CMPA file association") > -1 Then
            Dim reg5 As Microsoft.Win32.RegistryKey = Registry.ClassesRoot.OpenSubKey(".cmpa", True)
            ' The whole .cmpa class is set up only when the extension key is new. An existing
            ' .cmpa registration is left untouched and only closed.
            If reg5 Is Nothing Then
                reg5 = Registry.ClassesRoot.CreateSubKey(".cmpa")
                reg5.SetValue("", "cmpafile", Microsoft.Win32.RegistryValueKind.String)
                reg5.Close()
                Dim reg6 As Microsoft.Win32.RegistryKey = Registry.ClassesRoot.OpenSubKey("cmpafile\\Shell\\Open\\Command", True)

                If reg6 Is Nothing Then
                    reg6 = Registry.ClassesRoot.CreateSubKey("cmpafile")
                    reg6.SetValue("", "Content Manager Pack", Microsoft.Win32.RegistryValueKind.String)
                    reg6.Close()

                    reg6 = Registry.ClassesRoot.CreateSubKey("cmpafile\\DefaultIcon")
                    reg6.SetValue("", ControlChars.Quote + ListBox1.SelectedItem + "bin\ContentManager.exe" + ControlChars.Quote + ",-35")
                    reg6.Close()

                    reg6 = Registry.ClassesRoot.CreateSubKey("cmpafile\\Shell\\Open\\Command")
                End If

                reg6.SetValue("", ControlChars.Quote + ListBox1.SelectedItem + "bin\ContentManager.exe" + ControlChars.Quote + " " + ControlChars.Quote + "%1" + ControlChars.Quote, Microsoft.Win32.RegistryValueKind.String)
                reg6.Close()

                Try
                    Dim reg7 As Microsoft.Win32.RegistryKey = Registry.ClassesRoot.OpenSubKey("cmpafile\\DefaultIcon", True)
                    ' This icon value places the numeric suffix inside the closing quote, unlike
                    ' the other DefaultIcon values written here.
                    reg7.SetValue("", ControlChars.Quote + ListBox1.SelectedItem + "bin\ContentManager.exe, -421" + ControlChars.Quote)
                    reg7.Close()
                Catch ex As Exception
                End Try
            Else
                reg5.Close()
            End If
        End If

        ' Reached only if no registry call above threw; the program then exits.
        MsgBox("Associations set correctly")
        Application.Exit()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Deleting the list makes Load, run again by the restart, show Form2 and rebuild the
        ' folder list.
        My.Computer.FileSystem.DeleteFile(Application.StartupPath & "/trainzversions.dat")
        Application.Restart()

    End Sub

    Private Sub CheckedListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckedListBox1.SelectedIndexChanged
        ' Button1 follows item selection, not checking, so it appears as soon as any option is
        ' highlighted.
        If CheckedListBox1.SelectedItems.Count > 0 Then
            Me.Button1.Visible = True
        Else
            Me.Button1.Visible = False
        End If
    End Sub
End Class
