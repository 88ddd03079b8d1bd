''' <summary>
''' Lists ten fingers as values numbered 0 to 9 in declaration order.
''' </summary>
Public Enum TiposDeDedos
    MinimoDireito
    AnelarDireito
    MedioDireito
    IndicadorDireito
    PolegarDireito
    PolegarEsquerdo
    IndicacorEsquerdo
    MedioEsquerdo
    AnelarEsquerdo
    MinimoEsquerdo
End Enum
