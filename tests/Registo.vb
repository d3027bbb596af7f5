' The program's own registry key (HKLM\Software\<maker>\<title>), through its RegistryLocal.
Public Module Registo

    Public Sub Escrever(ByVal nome As String, ByVal valor As String)
        Dim rg As New seguros.recursos.RegistryLocal
        rg.mAbrirChave(True)
        rg.mEscreverValor(nome, valor)
        rg.mGravaEFecha()
    End Sub

    Public Sub Apagar(ByVal ParamArray nomes() As String)
        Dim rg As New seguros.recursos.RegistryLocal
        If Not rg.mAbrirChave(True) Then rg.mAbrirChave(True)
        For Each nome As String In nomes
            rg.pChave.DeleteValue(nome, False)
        Next
        rg.mGravaEFecha()
    End Sub

End Module
