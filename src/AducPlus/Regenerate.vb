Option Explicit On
Namespace AducPlus
    ''' <summary>
    ''' Regenerates list view items through exactly one path. RegenerateNormal is used without timed
    ''' properties, RegenerateThread with them.
    ''' </summary>
    Public Class Regenerate
        Private myListView1 As myListView

        Sub New(ByVal sListView As myListView)
            myListView1 = sListView
        End Sub

        Public Sub DoAll()
            'Load only "No-Expandable" Children from ThreadRoot
            LoadEntriesStatic()

            'Load only "Expandable"Children from ThreadRoot
            LoadEntriesThread()
        End Sub

        Private Sub LoadEntriesStatic()
            If IsThreadProp Then Exit Sub

            'Add Entries on NO-System timed ADColumns
            Dim FillStatic As New RegenerateNormal(myListView1)
            FillStatic.DoAll()
        End Sub

        Private Sub LoadEntriesThread()
            If Not IsThreadProp Then Exit Sub

            ' Add items on System timed ADColumns
            Dim Thread As New RegenerateThread(myListView1)
            Thread.DoAll()
        End Sub

        ''' <summary>
        ''' Read once by each loader. Both read the same flag, so one runs and the other exits.
        ''' </summary>
        Private ReadOnly Property IsThreadProp() As Boolean
            Get
                Return myListView1.HasTimelyProp
            End Get
        End Property

    End Class
End Namespace
