' Each test runs the program as a user would; tests share one display, so they run one at a time.
Public Class ProgramTests
    ''' <summary>
    ''' Row numbers here skip the empty entry: the test expects row 1 to show TRS19 and row 2 to be
    ''' /Gone, the third and fourth entries of List.
    ''' </summary>
    <Fact>
    Public Sub Start_ListsTheVersions_AndPickingOneShowsItsBuild()
        Using drive As New Drive()
            drive.List = {"/Trainz/TS12/Trainz.exe", "", "/Trainz/TRS19/Trainz.exe", "/Gone/Trainz.exe"}
            drive.Start("Trainz/TS12:61388", "Trainz/TRS19:49922")
            Assert.True(Drive.Until(Function() Drive.Window(Drive.Main) <> ""))
            ' The options window stays hidden until a row is picked.
            Assert.Equal("", Drive.Window("Settings to change"))

            Drive.Pick(1)
            ' The expected title is the picked entry's folder, " - Build ", then the build handed
            ' to stubs/drive for that folder, so 49922 for Trainz/TRS19.
            Assert.True(Drive.Until(Function() Drive.Window("/Trainz/TRS19/ - Build 49922") <> ""))
            Assert.NotEqual("", Drive.Window("Settings to change"))
            Drive.Pick(0)
            Assert.True(Drive.Until(Function() Drive.Window("/Trainz/TS12/ - Build 61388") <> ""))
            ' A folder without bin/trainz.exe leaves the label as it was.
            Drive.Pick(2)
            ' A fixed wait, because the check is that the label does not change, and Until can
            ' only wait for something to appear.
            Threading.Thread.Sleep(1000)
            Assert.NotEqual("", Drive.Window("/Trainz/TS12/ - Build 61388"))
        End Using
    End Sub

    <Fact>
    Public Sub Start_FromAFolderItCannotWrite_SaysSoAndEnds()
        ' The build output is copied into a fresh root folder that nobody cannot write to, with no
        ' drive laid beside it.
        Using drive As New Drive()
            Directory.CreateDirectory(drive.Root)
            For Each file In Directory.GetFiles(Drive.Repo & "/src/bin/Debug/net48")
                IO.File.Copy(file, drive.Root & "/" & Path.GetFileName(file))
            Next
            ' Every folder is writable to root, so the program runs as nobody.
            drive.Run("setpriv", "--reuid=nobody --regid=nogroup --clear-groups mono " & drive.Root & "/TrainzProtocolChanger.exe")
            ' The program reports through a window titled Error, and Ended then allows it 30
            ' seconds to exit after OK.
            Assert.True(Drive.Until(Function() Drive.Window("Error") <> ""))
            Drive.Press("OK")
            Assert.True(drive.Ended())
        End Using
    End Sub

    <Fact>
    Public Sub SetAssociation_WritesTheKeysOfTheTickedOptions()
        Using drive As New Drive()
            drive.List = {"/Trainz/TS12/Trainz.exe", "/Trainz/TRS19/Trainz.exe"}
            drive.Start("Trainz/TS12:61388", "Trainz/TRS19:49922")
            Drive.Pick(0)
            Assert.True(Drive.Until(Function() Drive.Window("Settings to change") <> ""))
            ' Set Association Now shows only once an option is ticked.
            Assert.Equal("", Drive.Window("Set Association Now"))
            For row = 0 To 2
                Drive.Tick(row)
            Next
            Drive.Press("Set Association Now")
            Drive.Press("OK")
            Assert.True(drive.Ended())

            ' The command joins the install folder, "bin\" with a backslash, and the quoted
            ' ContentManager.exe, followed by a quoted "%1".
            Dim command = """/Trainz/TS12/bin\ContentManager.exe"" ""%1"""
            Assert.Equal(command, drive.ClassesRoot("Trainz\Shell\Open\Command"))
            Assert.Equal("cdpfile", drive.ClassesRoot(".cdp"))
            Assert.Equal("cdp2file", drive.ClassesRoot(".cdp2"))
            Assert.Equal(command, drive.ClassesRoot("cdpfile\Shell\Open\Command"))
            Assert.Equal(command, drive.ClassesRoot("cdp2file\Shell\Open\Command"))
            Assert.Equal("cmpafile", drive.ClassesRoot(".cmpa"))
            Assert.Equal(command, drive.ClassesRoot("cmpafile\Shell\Open\Command"))
            Assert.Equal("""/Trainz/TS12/bin\ContentManager.exe, -421""", drive.ClassesRoot("cmpafile\DefaultIcon"))

            ' A second run with another folder repoints the existing .cdp open command.
            drive.Start()
            ' Start with no installs relies on the folders and the list left by the first run, so
            ' row 1 is still TRS19.
            Drive.Pick(1)
            ' Only row 1 is ticked, so only cdpfile's command moves, and the Trainz key keeps the
            ' TS12 command.
            Drive.Tick(1)
            Drive.Press("Set Association Now")
            Drive.Press("OK")
            Assert.True(drive.Ended())
            Assert.Equal("""/Trainz/TRS19/bin\ContentManager.exe"" ""%1""", drive.ClassesRoot("cdpfile\Shell\Open\Command"))
            Assert.Equal(command, drive.ClassesRoot("Trainz\Shell\Open\Command"))
        End Using
    End Sub

    <Fact>
    Public Sub Search_ListsTheInstallsOfTheDrive_AndRestartsIntoThem()
        Using drive As New Drive()
            ' A folder beside the installs that the program can't read is skipped on its own.
            Directory.CreateDirectory(drive.Root & "/Trainz/Locked")
            ' Output is used so that chmod has finished before the program starts.
            Drive.Output("chmod", "000 " & drive.Root & "/Trainz/Locked")
            drive.Start("Trainz/TS12:61388", "Trainz/TRS19:49922", "Trainz/Archive/bin/TS10:48000")
            Assert.True(Drive.Until(Function() File.Exists(drive.Root & "/program/trainzversions.dat")))
            ' Sorted because the search order is not fixed; the install under Archive/bin is
            ' expected to be left out.
            Assert.Equal({"/Trainz/TRS19/Trainz.exe", "/Trainz/TS12/Trainz.exe"}, drive.List.OrderBy(Function(entry) entry))
            ' The restarted program shows them, and the one that searched has ended.
            Assert.True(Drive.Until(Function() Drive.Window(Drive.Main) <> "" AndAlso Drive.Output("pgrep", "-c -fx ""/usr/bin/mono /program/TrainzProtocolChanger.exe""") = "1"))

            ' The row is taken from the entry's position in the file, as rows follow the list's
            ' order.
            Drive.Pick(Array.IndexOf(drive.List, "/Trainz/TRS19/Trainz.exe"))
            Assert.True(Drive.Until(Function() Drive.Window("/Trainz/TRS19/ - Build 49922") <> ""))
        End Using
    End Sub

    <Fact>
    Public Sub Rebuild_WritesTheListAnewFromTheDrive()
        Using drive As New Drive()
            drive.List = {"/Stale/Trainz.exe"}
            drive.Start("Trainz/TS12:61388")
            Drive.Press("Rebuild the Version Database")
            ' Both checks share one condition, since the file can be absent or still stale while
            ' the rebuild runs.
            Assert.True(Drive.Until(Function() File.Exists(drive.Root & "/program/trainzversions.dat") AndAlso drive.List.SequenceEqual({"/Trainz/TS12/Trainz.exe"})))
            Assert.True(Drive.Until(Function() Drive.Window(Drive.Main) <> ""))
        End Using
    End Sub
End Class
