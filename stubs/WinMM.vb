' Stand-in for the Windows DLL winmm.dll, which does not exist under Mono.
' timeGetTime returns milliseconds since the system started; only differences between two calls are used.
Module WinMM

    Public Function timeGetTime() As Integer
        Return Environment.TickCount
    End Function

End Module
