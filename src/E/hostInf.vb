Option Strict On
Option Explicit On

Namespace E
Public Class hostInf
    ''' <summary>
    ''' Runs the About window as the program's window; once it is closed, blocks until a single
    ''' key press, then exits.
    ''' </summary>
    Public Shared Sub Main()
        Application.Run(New AboutBM())
        Console.ReadKey()
    End Sub
End Class
End Namespace
