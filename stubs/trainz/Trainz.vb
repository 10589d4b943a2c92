' Stand-in for the Trainz executable, a host program that is not rebuilt here. It does nothing; it
' only carries a file version, whose private part is the build that the program shows. stubs/drive
' builds it with -p:FileVersion=1.0.0.BUILD and lays it as Trainz.exe and bin/trainz.exe.
Module Trainz
    Sub Main()
    End Sub
End Module
