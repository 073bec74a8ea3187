' Decides whether one list item stays visible by testing its attribute values against a list of
' filter entries. Filter walks every entry, and ChkObjAddProp treats entries with the same
' Identifier as one group that passes if any of its entries matches. ChkAddPropFIdent compares an
' entry with the item's matching attribute through four checks in turn. The item is hidden as soon
' as one group fails: with two CommandLine entries and one ServiceState entry, the item shows only
' if either CommandLine entry matches and the ServiceState entry matches. A cached IsRCPclient
' flag gates the check that decrypts part of a path or command line.
Imports Localization

Namespace AducPlus
Public Class SubFilterRemote

    ''' <summary>
    ''' Filter entries supplied by the caller; entries with an equal Identifier act as one OR group.
    ''' </summary>
    Private arrFilter As Collections.ArrayList
    Private CurrentObj As myListViewItem

    Public Sub New(ByVal sWmiItem As myListViewItem, ByVal sArrFilter As Collections.ArrayList)
        Me.arrFilter = sArrFilter
        Me.CurrentObj = sWmiItem
    End Sub

    ''' <summary>
    ''' Cached result of IsRCPclient; the Chk flag records that it was computed, so the comparison
    ''' runs at most once per instance.
    ''' </summary>
    Private IsRCPclientBol As Boolean
    Private IsRCPclientBolChk As Boolean
    Private ReadOnly Property IsRCPclient() As Boolean
        Get
            If Not Me.IsRCPclientBolChk Then
                Me.IsRCPclientBolChk = True
                ' True when the item's service name or process name equals the known value, both
                ' compared lower-cased in the current culture.
                Me.IsRCPclientBol = Me.CurrentObj.Data.GetPropValue(WmiLabels.strFrServiceName).ToLower(Globalization.CultureInfo.CurrentCulture) = ProcessNames.strWmiNameServiceAtMachine.ToLower(Globalization.CultureInfo.CurrentCulture) Or Me.CurrentObj.Data.GetPropValue(WmiLabels.strFrProcessName).ToLower(Globalization.CultureInfo.CurrentCulture) = ProcessNames.strWmiProcessRcpPars.ToLower(Globalization.CultureInfo.CurrentCulture)
            End If
            Return Me.IsRCPclientBol
        End Get
    End Property

    Private ReadOnly Property IsIdentifierToDecrypt(ByVal AddPropObj As AddProp) As Boolean
        Get
            ' Only the service executable path and the command line carry a value whose second
            ' part gets decrypted.
            Return AddPropObj.Identifier = WmiLabels.strFrServicePathtoexecutable Or AddPropObj.Identifier = WmiLabels.strFrCommandLine
        End Get
    End Property



    Public Sub Filter()
        Try
            ' Starts False, so an empty filter list leaves the item shown.
            Dim blnRes As Boolean = False
            For Each objAddProp As AddProp In Me.arrFilter
                If Not Me.ChkObjAddProp(objAddProp) Then
                    blnRes = True
                    Exit For
                End If
            Next
            ' On an exception this line is skipped and IsDontShow keeps its previous value.
            Me.CurrentObj.IsDontShow = blnRes
        Catch En As Exception
            Dim Er As New ErrControl(En)
            Er.FormErCon()
        End Try

    End Sub

    ''' <summary>
    ''' The given entry is itself in the list, so at least one comparison runs; False results when
    ''' no entry of the group matches or the item lacks the attribute.
    ''' </summary>
    Private Function ChkObjAddProp(ByVal objAddProp As AddProp) As Boolean
        For Each objAddPropF As AddProp In Me.arrFilter
            If objAddPropF.Identifier = objAddProp.Identifier Then
                If Me.ChkAddPropFIdent(objAddPropF) Then Return True
            End If
        Next
    End Function

    Private Function ChkAddPropFIdent(ByVal objAddProp As AddProp) As Boolean
        ' Returns False when no attribute has the Identifier or none of the checks match.
        For Each objAddPropD As AddProp In Me.CurrentObj.Data.arrAddPropAttrs
            If objAddPropD.Identifier = objAddProp.Identifier Then
                If Me.ChkServiceState2Value(objAddProp, objAddPropD) Then Return True
                If Me.ChkStartsWithDecrypt2Value(objAddProp, objAddPropD) Then Return True
                If Me.ChkStartsWith2Value(objAddProp, objAddPropD) Then Return True
                If Me.ChkStartsWithEqual2Value(objAddProp, objAddPropD) Then Return True
                ' Only the first attribute with this Identifier is tested; later duplicates are
                ' ignored.
                Exit For
            End If
        Next

    End Function
    Private Function ChkServiceState2Value(ByVal AddPropF As AddProp, ByVal objAddPropD As AddProp) As Boolean
        ' A stopped-state filter matches an item whose state value is empty.
        If AddPropF.Identifier <> WmiLabels.strFrServiceState Then Exit Function
        If AddPropF.NewValue <> WmiMessages.strFrWmiServiceEventViewerStateStopped Then Exit Function
        If objAddPropD.NewValue <> String.Empty Then Exit Function
        Return True
    End Function


    Private Function ChkStartsWithDecrypt2Value(ByVal AddPropF As AddProp, ByVal objAddPropD As AddProp) As Boolean
        If Not Me.IsRCPclient Then Exit Function
        If Not Me.IsIdentifierToDecrypt(objAddPropD) Then Exit Function
        ' At least two parts are needed after splitting on the separator; only parts 0 and 1 are
        ' used.
        If Split(objAddPropD.NewValue, Separators.InpStrGrusorSpace).Length < 2 Then Exit Function
        ' Joins part 0 directly to the decrypted part 1, then tests case-insensitive containment
        ' of the filter text.
        If Not String.Concat(Split(objAddPropD.NewValue, Separators.InpStrGrusorSpace)(0), Helpers.MustHaveHelper.RCPenc.Decrypt(Split(objAddPropD.NewValue, Separators.InpStrGrusorSpace)(1))).ToLower(Globalization.CultureInfo.CurrentCulture).Contains(AddPropF.NewValue.ToLower(Globalization.CultureInfo.CurrentCulture)) Then Exit Function
        Return True
    End Function

    Private Function ChkStartsWith2Value(ByVal AddPropF As AddProp, ByVal objAddPropD As AddProp) As Boolean
        ' A case-insensitive substring test, not a prefix test: filter "svc" matches "MySvcHost".
        If Not objAddPropD.NewValue.ToLower(Globalization.CultureInfo.CurrentCulture).Contains(AddPropF.NewValue.ToLower(Globalization.CultureInfo.CurrentCulture)) Then Exit Function
        Return True
    End Function

    Private Function ChkStartsWithEqual2Value(ByVal AddPropF As AddProp, ByVal objAddPropD As AddProp) As Boolean
        ' Case-insensitive equality of the whole value.
        If objAddPropD.NewValue.ToLower(Globalization.CultureInfo.CurrentCulture) <> AddPropF.NewValue.ToLower(Globalization.CultureInfo.CurrentCulture) Then Exit Function
        Return True
    End Function


End Class
End Namespace
