Option Strict On
Option Explicit On

Namespace E
Public Class hostInf
    ''' <summary>
    ''' Blocks until a single key press, then exits.
    ''' </summary>
    Public Shared Sub Main()
        Console.ReadKey()
    End Sub
End Class
End Namespace
