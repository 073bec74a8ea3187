#Region "Imports"

Imports System
Imports Localization
#End Region

Namespace AducPlus
''' <summary>
''' Ends the bytes to send with the header of the data's kind. BytesReceived reads until the last
''' bytes match one of these headers and then tells the kind by them.
''' </summary>
Public Class AddType
#Region "Declarations"
  Private InstanceOverTCP As SendDataOverTCP
#End Region
#Region "Constructor"
  Public Sub New(ByVal sInstanceOverTCP As SendDataOverTCP)
    Me.InstanceOverTCP = sInstanceOverTCP
  End Sub
#End Region
#Region "Subs"
  Public Sub DoAdd()
    Me.InstanceOverTCP.AddBytes(Me.Header)
  End Sub
#End Region
#Region "Properties"
  ''' <summary>
  ''' Checked in the same order as SendDataOverTCP picks its sender.
  ''' </summary>
  Private ReadOnly Property Header() As Byte()
    Get
      Dim oData As SendData = Me.InstanceOverTCP.SendData
      If oData.IsMouseMove Then Return ProcessNames.HeaderMouseMove
      If oData.IsImage Then Return ProcessNames.HeaderImage
      If oData.IsPublicKey Then Return ProcessNames.HeaderPublicKey
      If oData.IsEncryption Then Return ProcessNames.HeaderEncryption
      If oData.IsMouse Then Return ProcessNames.HeaderMouse
      If oData.IsKey Then Return ProcessNames.HeaderKey
      If oData.IsString Then Return ProcessNames.HeaderString
      If oData.IsType Then Return ProcessNames.HeaderType
      Return ProcessNames.HeaderFileSystem
    End Get
  End Property
#End Region

End Class
End Namespace
