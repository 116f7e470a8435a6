Option Explicit On

Partial Module Datei
    Function DzlLaden(ByRef DzlName) As Boolean
    End Function

    Sub ScwLaden(ByRef ScwName)
    End Sub
End Module
