Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

Namespace AducPlus
''' <summary>
''' Puts the serialized SendData into the bytes to send, in front of the header that AddType adds
''' after it; the receiving side deserializes the bytes before the header.
''' </summary>
Public Class AddSendData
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
    Using oStream As New MemoryStream()
      Dim oFormatter As New BinaryFormatter()
      oFormatter.Serialize(oStream, Me.InstanceOverTCP.SendData)
      Me.InstanceOverTCP.AddBytes(oStream.ToArray())
    End Using
  End Sub
#End Region

End Class
End Namespace
