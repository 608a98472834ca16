''' <summary>
''' Valor por extenso para recibos, com o nome da moeda das configurações (ex.: 1.234,56 →
''' "mil duzentos e trinta e quatro reais e cinquenta e seis centavos").
''' </summary>
Public Class NumeroExtenso

    ''' <summary>
    ''' Session used only to read the currency names from the configuration and to translate the
    ''' fallback names.
    ''' </summary>
    Private minhaSESSAO As Sessao

    ''' <summary>
    ''' These arrays are indexed directly by value. Unidades covers 0 to 19. Dezenas is indexed by
    ''' the tens digit, with slots 0 and 1 unused because 10 to 19 come from Unidades. Centenas is
    ''' indexed by the hundreds digit, with "cento" used for 101 to 199.
    ''' </summary>
    Private Shared ReadOnly Unidades() As String = {"zero", "um", "dois", "três", "quatro", "cinco", "seis", "sete", "oito", "nove", "dez",
        "onze", "doze", "treze", "quatorze", "quinze", "dezesseis", "dezessete", "dezoito", "dezenove"}
    Private Shared ReadOnly Dezenas() As String = {"", "", "vinte", "trinta", "quarenta", "cinquenta", "sessenta", "setenta", "oitenta", "noventa"}
    Private Shared ReadOnly Centenas() As String = {"", "cento", "duzentos", "trezentos", "quatrocentos", "quinhentos", "seiscentos", "setecentos", "oitocentos", "novecentos"}

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    Public Function NumeroParaExtenso(ByVal Valor As Decimal) As String
        ' The sign is dropped and the value is rounded to cents, so the fraction times 100 is an
        ' exact integer. For example, 1234.56 gives inteiro 1234 and centavos 56.
        Valor = Math.Round(Math.Abs(Valor), 2)
        Dim inteiro As Long = CLng(Math.Truncate(Valor))
        Dim centavos As Integer = CInt((Valor - inteiro) * 100)
        Dim singular As String = minhaSESSAO.LerConfig(CONFIG_Moeda_Nome_Singular)
        Dim plural As String = minhaSESSAO.LerConfig(CONFIG_Moeda_Nome_Plural)
        If singular.Length = 0 Then singular = minhaSESSAO.TraduzPalavra("real")
        If plural.Length = 0 Then plural = minhaSESSAO.TraduzPalavra("reais")

        Dim partes As New List(Of String)
        ' The integer part is written when it is non-zero or when there are no cents. So 0 gives
        ' "zero reais", while 0.50 gives only "cinquenta centavos".
        If inteiro > 0 OrElse centavos = 0 Then
            Dim texto As String = PorExtenso(inteiro)
            ' "um milhão de reais", "dois milhões de reais"
            If inteiro >= 1000000 AndAlso inteiro Mod 1000000 = 0 Then texto &= " de"
            partes.Add(texto & " " & If(inteiro = 1, singular, plural))
        End If
        ' Only 1 takes the singular, and the two parts are joined by " e ", as in "um real e um
        ' centavo".
        If centavos > 0 Then partes.Add(PorExtenso(centavos) & " " & If(centavos = 1, "centavo", "centavos"))
        Return String.Join(" e ", partes)
    End Function

    ''' <summary>
    ''' Splits the number into groups of three digits starting from the lowest, naming each group
    ''' with Centena plus its scale word. Only scales up to billions are named, and the loop stops
    ''' after four groups.
    ''' </summary>
    Private Function PorExtenso(ByVal Numero As Long) As String
        If Numero = 0 Then Return Unidades(0)
        Dim grupos As New List(Of String)
        Dim nomes()() As String = {New String() {"", ""}, New String() {"mil", "mil"}, New String() {"milhão", "milhões"}, New String() {"bilhão", "bilhões"}}
        Dim nivel As Integer = 0
        Dim ultimoGrupo As Integer = 0
        While Numero > 0 AndAlso nivel < nomes.Length
            Dim grupo As Integer = CInt(Numero Mod 1000)
            If grupo > 0 Then
                ' At the thousands scale a group of exactly 1 is written as plain "mil", not "um
                ' mil". For millions and billions the "um" stays.
                Dim texto As String = If(nivel = 1 AndAlso grupo = 1, "", Centena(grupo))
                If nivel > 0 Then texto = (texto & " " & If(grupo = 1, nomes(nivel)(0), nomes(nivel)(1))).Trim
                ' O "e" liga o último grupo quando ele é menor que cem ou centena exata (ex.: mil e cem).
                If grupos.Count > 0 AndAlso (ultimoGrupo < 100 OrElse ultimoGrupo Mod 100 = 0) Then grupos(0) = "e " & grupos(0)
                grupos.Insert(0, texto)
                ultimoGrupo = grupo
            End If
            Numero \= 1000
            nivel += 1
        End While
        Return String.Join(" ", grupos)
    End Function

    Private Function Centena(ByVal Numero As Integer) As String
        ' Exactly 100 is "cem"; any other hundred uses Centenas, so 101 becomes "cento e um".
        If Numero = 100 Then Return "cem"
        Dim partes As New List(Of String)
        If Numero >= 100 Then partes.Add(Centenas(Numero \ 100))
        Dim resto As Integer = Numero Mod 100
        ' From 20 upward, the tens word and the units word are joined with "e", so 45 gives
        ' "quarenta e cinco". Below 20, a single Unidades word covers the value.
        If resto >= 20 Then
            partes.Add(Dezenas(resto \ 10))
            If resto Mod 10 > 0 Then partes.Add(Unidades(resto Mod 10))
        ElseIf resto > 0 Then
            partes.Add(Unidades(resto))
        End If
        Return String.Join(" e ", partes)
    End Function

End Class
