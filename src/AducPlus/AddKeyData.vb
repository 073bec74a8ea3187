Namespace AducPlus
''' <summary>
''' Serializable, so a drag payload can carry the modifier key states captured with it.
''' </summary>
<Serializable()> Public Class AddKeyData
    ''' <summary>
    ''' The array reference is stored as passed, not copied.
    ''' </summary>
    Public ByteArray As Byte() 'this is the ByteArray to the stream
    'for the keyvalues downisspressed yes or no
    Public ControlIsDown As Boolean
    Public ShiftIsDown As Boolean
    Public AltIsDown As Boolean
    Public WinIsDown As Boolean

    Public Sub New(ByVal sByteArray As Byte(), ByVal sControlIsDown As Boolean, ByVal sShiftIsDown As Boolean, ByVal sAltIsDown As Boolean, ByVal sWinIsDown As Boolean)
        '*** ini the values
        Me.ByteArray = sByteArray
        Me.ControlIsDown = sControlIsDown
        Me.ShiftIsDown = sShiftIsDown
        Me.AltIsDown = sAltIsDown
        Me.WinIsDown = sWinIsDown
    End Sub
End Class
End Namespace
