' Writes the summary label of a filter window from the processed count and the object category.
' The category is first turned into display text, then the count picks one of the localized
' messages.
Namespace AducPlus
Public Class GetFilterAdLabel
    Private Form As FormSecond
    Private CountedThreadItems As Integer
    Private ObjCategory As String
    Public Sub New(ByVal sForm As FormSecond)
        Form = sForm
    End Sub
    Public Sub SetLabel(ByVal sintCountedThreadItems As Integer, ByVal sObjCategory As String)
        CountedThreadItems = sintCountedThreadItems
        ObjCategory = sObjCategory
        SetObjectType()
        SetLabelText()
    End Sub
    Private Sub SetObjectType()
        ' Nothing becomes the generic object text; only the Message08 category is swapped for the
        ' dynamic distribution list name, and other categories are shown as given.
        If ObjCategory Is Nothing Then
            ObjCategory = Localization.ObjectTypeStrings.strFrPopularObjTypeObject
        Else
            If ObjCategory = Localization.StringTableTwo.Message08 Then ObjCategory = Localization.PopularObjectTypes.strFrPopularObjTypeDynamicDistributionList
        End If
    End Sub
    Private Sub SetLabelText()
        ' The outer case decides the message. Count 0 gives strFrInterfaceNosfound, count 1 gives
        ' strFrInterfaceInvestigated with "1", and a count of 5 gives strFrInterfaceInvestigateds
        ' with "5". A negative count matches no case and leaves the label unchanged.
        Select Case CountedThreadItems
            Case 0
                If CountedThreadItems = 0 Then
                    Form.myLabel1.Text = Localization.InterfaceStrings2.strFrInterfaceNosfound(ObjCategory)
                ElseIf CountedThreadItems = 1 Then
                    Form.myLabel1.Text = Localization.InterfaceStrings2.strFrInterfaceInvestigatedbutitdoesntmeetthecriteria(CountedThreadItems.ToString, ObjCategory)
                Else
                    Form.myLabel1.Text = Localization.InterfaceStrings2.strFrInterfaceInvestigatedsbutnoobjectsmeetthecriteria(CountedThreadItems.ToString, ObjCategory)
                End If
            Case 1
                If CountedThreadItems = 0 Then
                    Form.myLabel1.Text = Localization.InterfaceStrings2.strFrInterfaceNosfound(ObjCategory)
                ElseIf CountedThreadItems = 1 Then
                    Form.myLabel1.Text = Localization.InterfaceStrings2.strFrInterfaceInvestigated(CountedThreadItems.ToString, ObjCategory)
                Else
                    Form.myLabel1.Text = Localization.InterfaceStrings2.strFrInterfaceInvestigateds(CountedThreadItems.ToString, ObjCategory)
                End If
            Case Is > 1
                If CountedThreadItems = 0 Then
                    Form.myLabel1.Text = Localization.InterfaceStrings2.strFrInterfaceNosfound(ObjCategory)
                ElseIf CountedThreadItems = 1 Then
                    Form.myLabel1.Text = Localization.InterfaceStrings2.strFrInterfaceInvestigated(CountedThreadItems.ToString, ObjCategory)
                Else
                    Form.myLabel1.Text = Localization.InterfaceStrings2.strFrInterfaceInvestigateds(CountedThreadItems.ToString, ObjCategory)
                End If
        End Select
    End Sub
End Class
End Namespace
