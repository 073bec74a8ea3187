Namespace AducPlus
''' <summary>
''' Texts read through coded names. Each returns a text made from its own name.
''' </summary>
Partial Module ExchangeConstants
    ReadOnly Property idw As String = "ExchangeConstants.idw"
    ReadOnly Property idx As String = "ExchangeConstants.idx"
    ReadOnly Property idy As String = "ExchangeConstants.idy"
    ReadOnly Property idz As String = "ExchangeConstants.idz"
    ReadOnly Property iea As String = "ExchangeConstants.iea"
    ReadOnly Property ieb As String = "ExchangeConstants.ieb"
    ReadOnly Property iec As String = "ExchangeConstants.iec"
    ReadOnly Property ied As String = "ExchangeConstants.ied"
    ReadOnly Property iee As String = "ExchangeConstants.iee"
End Module

''' <summary>
''' Coded switches, False until code sets them.
''' </summary>
Module qu
    Friend icm As Boolean
    Friend icp As Boolean
End Module

Module WmiObjectType
    ReadOnly Property D As String = "WmiObjectType.D"
End Module
End Namespace

Namespace AducPlus.[of]
Module qq
    ReadOnly Property hve As String = "of.qq.hve"
End Module
Module qw
    ReadOnly Property M As String = "of.qw.M"
End Module
Module rc
    ReadOnly Property igv As String = "of.rc.igv"
    ReadOnly Property igx As String = "of.rc.igx"
End Module
Module rz
    ReadOnly Property vdh As String = "of.rz.vdh"
End Module
Namespace qh
Module hhh
    ReadOnly Property SettingInstringDelimiter As String = "of.qh.hhh.SettingInstringDelimiter"
    ReadOnly Property SettingSearchDelimiter As String = "of.qh.hhh.SettingSearchDelimiter"
End Module
End Namespace
End Namespace
