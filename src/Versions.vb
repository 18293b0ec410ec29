''' <summary>
''' Module utilise pour contenir les numeros de versions
''' </summary>
Module Versions
    ''' <summary>
    ''' Const pour déclarer la version du logiciel
    ''' </summary>
    Public Const HORLODELVersion As String = "V1.3"
End Module
