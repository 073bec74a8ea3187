#Region "Imports"

Imports System
Imports System.Text
#End Region

Namespace AducPlus
''' <summary>
''' Adds the pointer position as two fields of five ASCII characters, X then Y. With the header
''' behind them, BytesReceived reads them 18 and 13 bytes from the end.
''' </summary>
Public Class AddPointer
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
    Dim bytPointer As Byte() = Encoding.ASCII.GetBytes( _
      Me.InstanceOverTCP.SendData.PointerX.ToString.PadLeft(5) & _
      Me.InstanceOverTCP.SendData.PointerY.ToString.PadLeft(5))
    Me.InstanceOverTCP.AddBytes(bytPointer)
  End Sub
#End Region

End Class
End Namespace
