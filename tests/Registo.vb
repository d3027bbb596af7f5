' The program's own registry key (HKLM\Software\<maker>\<title>), through its RegistryLocal.
Public Module Registo

    ' The first opening creates a missing key without keeping it, so it is opened again.
    Private Function Abrir() As seguros.recursos.RegistryLocal
        Dim rg As New seguros.recursos.RegistryLocal
        rg.mAbrirChave(True)
        If rg.pChave Is Nothing Then rg.mAbrirChave(True)
        Return rg
    End Function

    Public Sub Escrever(ByVal nome As String, ByVal valor As String)
        Dim rg As seguros.recursos.RegistryLocal = Abrir()
        rg.mEscreverValor(nome, valor)
        rg.mGravaEFecha()
    End Sub

    Public Sub Apagar(ByVal ParamArray nomes() As String)
        Dim rg As seguros.recursos.RegistryLocal = Abrir()
        For Each nome As String In nomes
            rg.pChave.DeleteValue(nome, False)
        Next
        rg.mGravaEFecha()
    End Sub

End Module
