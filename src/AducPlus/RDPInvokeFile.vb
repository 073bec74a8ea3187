#Region "Imports"

Imports System
Imports Localization
#End Region

Namespace AducPlus
Public Class RDPInvokeFile
#Region "Declarations (Private)"

  Private Control As Sender
  Private od_FileParts As HandleFileParts

#End Region
#Region "Objects"
  Public Sub New(ByVal sSender As Sender)
    Me.Control = sSender
  End Sub
#End Region
#Region "Subs (AddPart)"
  Public Sub AddPart(ByVal sSendPart As AddSendPart)
    Try
      Me.Control.SendFileConfirm(sSendPart) 'confirmation-message

      Me.IsDir(sSendPart)
      Me.IsFile(sSendPart)
    Catch oException As Exception
      Dim oErrControl As New ErrControl(oException)
      With oErrControl
        .FormErCon()
      End With
    End Try
  End Sub
  Private Sub IsDir(ByVal a As AddSendPart)
    If Not a.IsFile Then Helpers.FilesHelper.DirCreate(a.TargetLocation.Path)
  End Sub
  Private Sub IsFile(ByVal a As AddSendPart)
    If a.IsFile Then
      Me.AddPartToArr(a)
      Me.RemoveFullyHandledPart()
    End If
  End Sub
  Private Sub AddPartToArr(ByVal a As AddSendPart)
    Me.FileParts.AddPart(a)
  End Sub
  Private Sub RemoveFullyHandledPart()
    For i As Integer = Me.FileParts.ArrHandleFileParts.Count - 1 To 0 Step -1
      Me.IsHandled(CType(Me.FileParts.ArrHandleFileParts.Item(i), HandleFilePart))
    Next
  End Sub
  Private Sub IsHandled(ByVal a As HandleFilePart)
    If a.IsHandled Then
      Me.FileParts.ArrHandleFileParts.Remove(a)
      a = Nothing
    End If
  End Sub
#End Region
#Region "Properties"
  Private ReadOnly Property FileParts() As HandleFileParts
    Get
      If Me.od_FileParts Is Nothing Then
        Me.od_FileParts = New HandleFileParts(Me.Control)
      End If
      Return Me.od_FileParts
    End Get
  End Property
#End Region

End Class
End Namespace
