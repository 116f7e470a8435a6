Option Explicit On

Partial Module Datei
    Sub ScwLaden(ByRef ScwName)
    End Sub
End Module
