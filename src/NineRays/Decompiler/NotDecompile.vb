Namespace NineRays.Decompiler
''' <summary>
''' Расположение аттрибута обязательно в этом модуле и пространстве имен, т.к. это требование сборки RCP и WMI!!!!
''' </summary>
Friend Class NotDecompile
    Inherits Attribute
End Class
End Namespace
