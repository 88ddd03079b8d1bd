''' <summary>
''' Shares one translator instance, which frmREJEITADOS uses for its file filter and screen texts.
''' </summary>
Module Traducao

    Public _traducao As New Secullum.Traducao.Traducao

End Module
