''' <summary>
''' Tipo de um campo ou parâmetro passado a Insere_Campo / Insere_Where / Insere_Parametro.
''' Os nomes são os que o código usa; vários nomes dão o mesmo tipo de banco
''' (inteiro, decimal, texto, lógico, data, data e hora, binário). O valor 0 é texto.
''' </summary>
Public Enum TiposCampos
    ' Textos
    Texto
    Text
    CampoTexto
    tpCampoTexto
    ctTexto
    Alfanumerico
    varchar
    StringType
    ' Inteiros
    Inteiro
    Int
    ctInteiro
    Int32
    Int32Type
    Numero
    CampoNumerico
    tpCampoNumerico
    Numerico
    int1
    ' Decimais / valores
    [Decimal]
    decimal2casas
    Monetario
    Curr
    Real
    Romaneio
    ' Lógicos
    Logico
    Booleano
    [Boolean]
    Bool
    SimNao
    ' Datas
    Data
    CampoData
    DataHora
    ' Binários
    Blob
    imagem
    Bytes
End Enum
