' Writes a euro amount out in Portuguese words. Extenso splits the whole part into millions,
' thousands and units and spells each group below a thousand with ExtensoAux. It then appends the
' currency word and the cents. Every word piece starts with a space, so pieces join without
' separators, and one leading space is stripped at the end before the first letter is capitalised.
Namespace recursos
Public Class Extenso

    ' Número por extenso:
    Public Shared Function Extenso(ByVal dbValorAux As Double) As String
        Dim itCents As Integer
        Dim lgMilhoes, lgMilhares, lgUnidades As Long
        Dim stExtenso As String

        ' Zero gives an empty string, not a word for zero.
        If dbValorAux = 0 Then
            Extenso = String.Empty
            Exit Function
        End If
        ' Assigning the Double fraction to an Integer rounds rather than truncates, so 2.5 gives
        ' 50 cents and 0.07 gives 7.
        itCents = (dbValorAux - Int(dbValorAux)) * 100
        dbValorAux = Int(dbValorAux)
        stExtenso = String.Empty

        ' Milhões
        lgMilhoes = (dbValorAux - (dbValorAux Mod 1000000)) / 1000000
        Select Case lgMilhoes
            Case 0
            Case 1
                stExtenso = stExtenso & " um milhão"
            Case Is >= 2
                stExtenso = stExtenso & extensoaux(CInt(lgMilhoes))
                stExtenso = stExtenso & " milhões"
        End Select

        dbValorAux = dbValorAux - (lgMilhoes * 1000000)

        ' Milhares
        lgMilhares = (dbValorAux - (dbValorAux Mod 1000)) / 1000
        Select Case lgMilhares
            Case Is > 0
                ' Exactly one thousand is written as " mil" alone, so 1,500 becomes "Mil
                ' quinhentos euros".
                If lgMilhares > 1 Then
                    stExtenso = stExtenso & extensoaux(CInt(lgMilhares))
                End If
                stExtenso = stExtenso & " mil"
        End Select

        dbValorAux = dbValorAux - (lgMilhares * 1000)

        ' Unidades
        lgUnidades = dbValorAux
        Select Case lgUnidades
            Case Is > 0
                stExtenso = stExtenso & extensoaux(CInt(lgUnidades))
        End Select

        ' A whole number of millions reads "um milhão de euros" or "dois milhões de euros".
        ' An amount below one euro has no euros part.
        If lgMilhoes >= 1 And lgMilhares = 0 And lgUnidades = 0 Then
            stExtenso = stExtenso & " de euros"
        ElseIf stExtenso <> String.Empty Then
            stExtenso = stExtenso & " euros"
        End If

        Select Case itCents
            Case 0
                ' Não faz nada
            Case Is > 0
                ' " e" joins cents to a euros part; with no euros, 0.50 gives " cinquenta
                ' cêntimos", which ends as "Cinquenta cêntimos".
                stExtenso = stExtenso & If(stExtenso = String.Empty, "", " e") & extensoaux(itCents) & " cêntimos"
        End Select

        ' Every piece starts with a space, so dropping the first character removes exactly one
        ' space before the first letter is upper-cased.
        stExtenso = Mid(stExtenso, 2)
        stExtenso = UCase(Left(stExtenso, 1)) & Mid(stExtenso, 2)

        Extenso = stExtenso

    End Function

    ' Auxiliar:
    Public Shared Function ExtensoAux(ByVal itValorAux As Integer) As String
        Dim stExtenso As String
        stExtenso = String.Empty

        ' Centenas
        Select Case Int(itValorAux / 100)
            Case 1 To 9
                Select Case Int(itValorAux / 100)
                    Case 1
                        ' Exactly 100 is "cem"; 101 to 199 use "cento" followed by " e".
                        If itValorAux = 100 Then
                            stExtenso = " cem"
                        Else
                            stExtenso = " cento"
                        End If
                    Case 2
                        stExtenso = " duzentos"
                    Case 3
                        stExtenso = " trezentos"
                    Case 4
                        stExtenso = " quatrocentos"
                    Case 5
                        stExtenso = " quinhentos"
                    Case 6
                        stExtenso = " seiscentos"
                    Case 7
                        stExtenso = " setecentos"
                    Case 8
                        stExtenso = " oitocentos"
                    Case 9
                        stExtenso = " novecentos"
                End Select

                If (itValorAux - (Int(itValorAux / 100) * 100)) > 0 Then
                    stExtenso = stExtenso & " e"
                End If
            Case Else
                stExtenso = ""
        End Select

        ' Keeps only the last two digits: 123 becomes 23.
        itValorAux = itValorAux - (Int(itValorAux / 100) * 100)

        ' Dezenas
        Select Case Int(itValorAux / 10)
            Case 1
                ' Teens are picked by unit digit plus one: 14 gives index 5, " catorze".
                stExtenso = stExtenso & Choose(itValorAux - (Int(itValorAux / 10) * 10) + 1, " dez", _
                    " onze", " doze", " treze", " catorze", " quinze", " dezaseis", " dezasete", _
                     " dezoito", " dezanove")
            Case 2 To 9
                ' The index is the tens digit minus one, so 2 maps to " vinte": 37 gives index 2,
                ' " trinta", then " e" and " sete".
                stExtenso = stExtenso & Choose(Int(itValorAux / 10) - 1, " vinte", _
                   " trinta", " quarenta", " cinquenta", " sessenta", " setenta", _
                    " oitenta", " noventa")
                If (itValorAux - (Int(itValorAux / 10) * 10)) > 0 Then
                    stExtenso = stExtenso & " e"
                    ' Unidades
                    stExtenso = stExtenso & Choose(itValorAux - (Int(itValorAux / 10) * 10), _
                         " um", " dois", " três", " quatro", " cinco", " seis", " sete", " oito", " nove")
                End If
            Case Else
                ' Below ten, the unit digit picks the word; for 0, Choose returns Nothing, which
                ' adds nothing, so 200 stays " duzentos".
                stExtenso = stExtenso & Choose(itValorAux - (Int(itValorAux / 10) * 10), _
                     " um", " dois", " três", " quatro", " cinco", " seis", " sete", " oito", " nove")
        End Select
        ExtensoAux = stExtenso
    End Function

End Class
End namespace
