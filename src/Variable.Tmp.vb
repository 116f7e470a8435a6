Partial Module Variable
    Sub SetTexte()
    End Sub
End Module
