''' <summary>
''' Idioma da sessão (Sessao.Idioma). Português é o idioma do código e não precisa de arquivo;
''' os outros vêm do arquivo de idioma (Galnelia.Traducao.Traducao).
''' </summary>
Public Enum Idiomas
    Portugues = 0
    Pt = 0
    LTipoPortugues = 0
    PortuguesBrasil = 0
    Padrao = 0
    Ingles = 1
    En = 1
    EnUs = 1
    LTipoIngles = 1
    Espanhol = 2
    Es = 2
    LTipoEspanhol = 2
End Enum

''' <summary>
''' Idioma com o nome usado em frmEMPRESA_DADOS.
''' </summary>
Public Enum Language
    Português_Brasileiro = Idiomas.Portugues
End Enum
