' Holds one group list item together with the name of one of its multi-valued attributes, and
' works out which distinguished names remain in that attribute once a chosen set is taken out.
' AddToArray collects the names to subtract from items whose GroupFrom path equals this group's
' AdsPath. ArrOldDisnames reads the current values from the directory once, and ArrNewDisnames
' keeps every one of them that is not in the subtract list. AddToArray must run before
' ArrNewDisnames is first read, because that result is built only once.
Imports System.Globalization

Namespace AducPlus
 Public Class AddGroupDivide
     Public Litem As myListViewItem
     Public Identifier As String
     Public arrSubtractDisnames As New ArrayList

     Public Sub New(ByVal sLitem As myListViewItem, ByVal strIdentifier As String)
         Identifier = strIdentifier
         Litem = sLitem
     End Sub

     Public Sub AddToArray(ByVal sArrItems As ArrayList)
         For Each myItem As myListViewItem In sArrItems
             ' Items that came from any other group are skipped, so one shared list of items can
             ' be passed to several instances.
             If myItem.GroupFrom.AdsPath = Litem.AdsPath Then
                 arrSubtractDisnames.Add(myItem.DistinguishedName)
             End If
         Next
     End Sub

     Private m_OldValue As String
     Public Property OldValue() As String
         Get
             ' The directory is read only on first access; a value assigned through the setter
             ' replaces the cache and skips the read.
             If m_OldValue Is Nothing Then m_OldValue = New ADEntry(Litem.AdsPath).RetAttrToString(Identifier)
             Return m_OldValue
         End Get
         Set(ByVal value As String)
             m_OldValue = value
         End Set
     End Property

     Private m_ArrOldDisnames As ArrayList
     Public Property ArrOldDisnames() As ArrayList
         Get
             If m_ArrOldDisnames Is Nothing Then m_ArrOldDisnames = New ADEntry(Litem.AdsPath).RetAttrToArray(Identifier, True)
             Return m_ArrOldDisnames
         End Get
         Set(ByVal value As ArrayList)
             m_ArrOldDisnames = value
         End Set
     End Property

     Private m_ArrNewDisnames As ArrayList
     Public Property ArrNewDisnames() As ArrayList
         Get
             ' Built on first read only; assigning Nothing through the setter makes the next read
             ' rebuild it against the current subtract list.
             If m_ArrNewDisnames Is Nothing Then
                 m_ArrNewDisnames = New ArrayList
                 SetArrayNewDisnames()
             End If
             Return m_ArrNewDisnames
         End Get
         Set(ByVal value As ArrayList)
             m_ArrNewDisnames = value
         End Set
     End Property

     Private Sub SetArrayNewDisnames()
         For Each strMember As String In ArrOldDisnames
             If Not DisnameIn(strMember) Then m_ArrNewDisnames.Add(strMember)
         Next
     End Sub

     ''' <summary>
     ''' Compares lower-cased with the current culture, so 'CN=A' in the subtract list matches
     ''' 'cn=a' from the directory; with an empty list or no match it falls through to the Boolean
     ''' default, False.
     ''' </summary>
     Private Function DisnameIn(ByVal strDisname As String) As Boolean
         For Each strMember As String In arrSubtractDisnames
             If strMember.ToLower(CultureInfo.CurrentCulture) = strDisname.ToLower(CultureInfo.CurrentCulture) Then Return True
         Next
     End Function

End Class
End Namespace
