' Runs the built program as its own process, as a user would: on a stand-in drive (stubs/drive) in a
' root folder of its own, and finds and presses its windows through X with xdotool.
Public Class Drive
    Implements IDisposable

    Public Const Main = "Trainz Protocol Configuration"
    Public Shared ReadOnly Repo As String = Path.GetFullPath(Path.GetDirectoryName(New Uri(GetType(Drive).Assembly.CodeBase).LocalPath) & "/../../../..")
    Public ReadOnly Root As String = "/var/tmp/trainz-test-" & Guid.NewGuid().ToString("N")
    Private program As Process

    ' The version list beside the program, its entries ending with a carriage return as Form2 writes them.
    Public Property List As String()
        Get
            Return File.ReadAllText(Root & "/program/trainzversions.dat").Split({ControlChars.Cr}, StringSplitOptions.RemoveEmptyEntries)
        End Get
        Set(entries As String())
            Directory.CreateDirectory(Root & "/program")
            File.WriteAllText(Root & "/program/trainzversions.dat", String.Join(ControlChars.Cr, entries))
        End Set
    End Property

    ' Lays the installs ("FOLDER:BUILD") on the drive and starts the program there.
    Public Sub Start(ParamArray installs As String())
        Run(Repo & "/stubs/drive", Root & " " & String.Join(" ", installs))
    End Sub

    Public Sub Run(file As String, arguments As String)
        program = Process.Start(New ProcessStartInfo(file, arguments) With {.UseShellExecute = False})
    End Sub

    Public Function Ended() As Boolean
        Return program.WaitForExit(30000)
    End Function

    ' The default value of a HKEY_CLASSES_ROOT key, from Mono's store under ROOT/registry.
    Public Function ClassesRoot(key As String) As String
        Return XElement.Load(Root & "/registry/ClassesRoot/" & key.ToLower() & "/values.xml").Element("value").Value
    End Function

    Public Shared Function Until(condition As Func(Of Boolean)) As Boolean
        For i = 0 To 240
            If condition() Then Return True
            Threading.Thread.Sleep(250)
        Next
        Return False
    End Function

    ' The first visible window named name, or "" when none shows.
    Public Shared Function Window(name As String) As String
        Return Output("xdotool", "search --onlyvisible --name ""^" & name & "$""").Split(ControlChars.Lf)(0)
    End Function

    Public Shared Sub Press(name As String, Optional x As Integer = 5, Optional y As Integer = 5)
        Assert.True(Until(Function() Window(name) <> ""), name & " never showed")
        Output("xdotool", "mousemove --window " & Window(name) & " " & x & " " & y & " click 1")
    End Sub

    ' Picks a row of the main window's version list.
    Public Shared Sub Pick(row As Integer)
        Press(Main, 60, 66 + 12 * row)
    End Sub

    ' Ticks a row of the options in "Settings to change".
    Public Shared Sub Tick(row As Integer)
        Press("Settings to change", 40, 25 + 15 * row)
    End Sub

    Public Shared Function Output(file As String, arguments As String) As String
        Using command = Process.Start(New ProcessStartInfo(file, arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim text = command.StandardOutput.ReadToEnd()
            command.WaitForExit()
            Return text.Trim()
        End Using
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If program IsNot Nothing AndAlso Not program.HasExited Then program.Kill()
        program?.WaitForExit()
        Until(Function() Window(Main) = "")
        Process.Start("rm", "-rf " & Root).WaitForExit()
    End Sub
End Class
