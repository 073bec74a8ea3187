' Serializable request bundling a list of source objects, one target, an overwrite flag and a
' queue number, each stored as passed.
Namespace AducPlus
<Serializable()> Public Class AddRequestFiles

    Public ArrSourceFileObjects As ArrayList
    Public TargetFileObject As AddFilSysObj
    Public IsOverwrite As Boolean
    Public QueueNumber As Int32

    Public Sub New(ByVal sArrSourceFileObjects As ArrayList, ByVal sTargetFileObject As AddFilSysObj, ByVal sIsOverwrite As Boolean, ByVal sQueueNumber As Int32)
        ' The ArrayList is kept by reference, not copied, so later changes to the caller's list
        ' show up here.
        Me.ArrSourceFileObjects = sArrSourceFileObjects
        Me.TargetFileObject = sTargetFileObject
        Me.IsOverwrite = sIsOverwrite
        Me.QueueNumber = sQueueNumber
    End Sub

End Class
End Namespace
