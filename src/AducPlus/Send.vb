#Region "Imports"

Imports System
#End Region

Namespace AducPlus
''' <summary>
''' Writes the bytes gathered for one message to the stream and closes the connection. The
''' receiving side reads until the bytes end with a known header, so one message goes per
''' connection.
''' </summary>
Public Class Send
#Region "Declarations"
  Private InstanceOverTCP As SendDataOverTCP
#End Region
#Region "Constructor"
  Public Sub New(ByVal sInstanceOverTCP As SendDataOverTCP)
    Me.InstanceOverTCP = sInstanceOverTCP
  End Sub
#End Region
#Region "Subs"
  Public Sub DoSend()
    Try
      Me.InstanceOverTCP.Stream.Write(Me.InstanceOverTCP.SendBytes, 0, Me.InstanceOverTCP.SendBytes.Length)
      Me.InstanceOverTCP.Stream.Flush()
    Finally
      Me.InstanceOverTCP.Stream.Close()
      Me.InstanceOverTCP.Client.Close()
    End Try
  End Sub
#End Region

End Class
End Namespace
