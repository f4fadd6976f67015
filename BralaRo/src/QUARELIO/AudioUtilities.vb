' Plays short tone patterns with Console.Beep: a rising pair, a falling pair, one tone, and three
' tones spaced by the Wait busy loop.
Imports BralaRo
Namespace Global.QUARELIO
Friend Module AudioUtilities
    Public Sub BeepOpen()
        Console.Beep(220, 50)
        Console.Beep(440, 150)
    End Sub
    Public Sub BeepClose()
        Console.Beep(440, 50)
        Console.Beep(220, 150)
    End Sub
    Public Sub Beep()
        Console.Beep(220, 60)
    End Sub
    Public Sub BeepTris()
        Console.Beep(220, 80)
        Wait(40)
        Console.Beep(220, 80)
        Wait(40)
        Console.Beep(220, 80)
    End Sub
End Module
End Namespace
