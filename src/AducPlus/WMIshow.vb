' Builds the row of one WMI list view item and keeps it in step with the view's columns. The row
' may start with a computer column, then gets one subitem per property column in column order,
' taken from the item's added properties. For remote (RCP) service or process items, the path and
' command line columns show a decrypted path instead of the raw value. The filtered AddItem
' rejects the item before adding it when the text search or the remote sub-filter fails. The RCP
' flag and the decrypted path are worked out once for each instance and then cached.
Imports System.Globalization

Namespace AducPlus
Public Class WMIshow
    ''' <summary>
    ''' The single item this instance adds, updates or removes; it is set once in the constructor
    ''' and shared by every method.
    ''' </summary>
    Private WmiItem As myListViewItem

    ''' <summary>
    ''' Базовая процедура отображения WMI-данных в listview
    ''' </summary>
    ''' <param name="WmiItem">Сформированный myListViewItem в базовой процедуре формирования этого самого листвью айтема</param>
    ''' <remarks>Все процедуры формирования данных в приоритетном порядке встраиваются в процедуру формирования листвью айтема, в отдельные процедуры в основом попадают как в настояющем ин-виде)</remarks>
    Public Sub New(ByVal WmiItem As myListViewItem)
        Me.WmiItem = WmiItem
    End Sub

#Region "Добавление"
    Public Sub AddItem(ByVal sLview As myListView)
        ' Returns without adding anything when the instance was built with Nothing, so no later
        ' step dereferences a null item.
        If IsItemMissing() Then Exit Sub

        AddComputer(sLview)
        AddPropertiesColumns(sLview)

        sLview.Items.Add(WmiItem)
    End Sub
    Public Sub AddItem(ByVal sLview As myListView, ByVal strText As String, ByVal arrFilter As ArrayList)
        If IsItemMissing() Then Exit Sub

        ' Each check returns True to reject the item. ShowErrText acts only on RCP items and
        ' NotShowExchangeCmdlets only on other items, so at most one text check applies before the
        ' remote sub-filter runs.
        If ShowErrText(strText) Then Exit Sub
        If NotShowExchangeCmdlets(strText) Then Exit Sub
        If ApplyFilterRemote(arrFilter) Then Exit Sub

        WmiItem.Strip()

        ' The computer subitem is appended before the property subitems so subitem positions
        ' follow the column order.
        AddComputer(sLview)
        AddPropertiesColumns(sLview)

        sLview.Items.Add(WmiItem)
    End Sub

#End Region

    Public Sub RemoveItem(ByVal sLview As myListView)
        sLview.Items.Remove(WmiItem)
    End Sub

#Region "Обновления"
    Public Sub UpdateItem(ByVal sLview As myListView)
        Try
            If IsItemMissing() Then Exit Sub

            ' BeginUpdate is paired with EndUpdate in Finally, so the view is redrawn even when an
            ' exception is caught and reported.
            sLview.BeginUpdate()
            WmiItem.Strip()

            AddComputer(sLview)
            AddPropertiesColumns(sLview)

        Catch ex As Exception
            Dim er2 As New ErrControl(ex)
            er2.FormErCon()
        Finally
            sLview.EndUpdate()
        End Try
    End Sub

#End Region

#Region "Дефолтные колонки"
    ' Сначала идет код колонок по умолчанию, т.к. они всегда сначала следуют, а только потом уже проперти. И код тоже идет по-порядку
    Private Sub AddComputer(ByVal sLview As myListView)
        ' The computer subitem is added only on the scan-WMI form and the multiple-RCP-services
        ' form.
        If Not (sLview.Form.FormType.IsScanWmi = True Or sLview.Form.FormType.IsMultipleRCPServices = True) Then Exit Sub

        ' Добавление колонки объектов сервиса (компьютер)
        WmiItem.SubItems.Add(New mySubItem(WmiItem.Computer))
    End Sub

#End Region

#Region "Проперти-колонки"
    Private Sub AddPropertiesColumns(ByVal sLview As myListView)
        ' Добавление остальных колонок
        For intColumn = sLview.PropsRetrievalStart To sLview.Columns.Count - 1
            AddCustomProperty(CType(sLview.Columns(intColumn), myListViewColumnHeader).PropData)
        Next
    End Sub
    Private Sub AddCustomProperty(ByVal pData As AddProp)
        Try
            ' Linear search by Identifier where the first match wins. When no item property
            ' matches, no subitem is added for that column.
            For Each pDataItem As AddProp In WmiItem.Data.arrAddPropAttrs
                If pData.Identifier = pDataItem.Identifier Then
                    '' Добавление колонки свойства
                    AddString(pData, pDataItem)
                    Exit For
                End If
            Next
        Catch ex As Exception
            Dim er2 As New ErrControl(ex)
            er2.FormErCon()
        End Try
    End Sub
    Private Sub AddString(ByVal pData As AddProp, ByVal pDataItem As AddProp)
        ' DecryptField acts only for RCP items and RegularField only for other items, so each
        ' matched column gets exactly one subitem.
        Try
            '' Добавление колонки расшифрованных свойство (см.о шифровании в RCP)
            DecryptField(pData, pDataItem)
            '' Добавление колонки свойства
            RegularField(pData, pDataItem)
        Catch ex As Exception
            Dim er2 As New ErrControl(ex)
            er2.FormErCon()
        End Try
    End Sub

    Private Sub DecryptField(ByVal pData As AddProp, ByVal pDataItem As AddProp)
        ' For RCP items, the path and command line columns get the decrypted PathToExe, and every
        ' other column falls through to InformationField.
        If Not IsRCPclient Then Exit Sub

        DecryptedField(pData, pDataItem)
        InnencryptedField(pData, pDataItem)
    End Sub
    Private Sub DecryptedField(ByVal pData As AddProp, ByVal pDataItem As AddProp)
        If Not Me.IsIdentifierToDecrypt(pData) Then Exit Sub
        WmiItem.SubItems.Add(New mySubItem(PathToExe))
    End Sub
    Private Sub InnencryptedField(ByVal pData As AddProp, ByVal pDataItem As AddProp)
        If Me.IsIdentifierToDecrypt(pData) Then Exit Sub
        InformationField(pData, pDataItem)
    End Sub
    Private Sub RegularField(ByVal pData As AddProp, ByVal pDataItem As AddProp)
        If IsRCPclient Then Exit Sub
        InformationField(pData, pDataItem)
    End Sub
    Private Sub InformationField(ByVal pData As AddProp, ByVal pDataItem As AddProp)
        ' The subitem keeps both the item's value and the column's AddProp.
        WmiItem.SubItems.Add(New mySubItem(pDataItem.NewValue, pData))
    End Sub

    ''' <summary>
    ''' Флаг - редактирование объекта удаленное, а это значит, что нужно расшифровывать некоторые значения через RCP
    ''' </summary>
    Private _IsRCPclient As Boolean
    Private ReadOnly Property IsRCPclient() As Boolean
        Get
            ' RCParam records that the flag has already been computed. The flag is True when the
            ' service name equals izp or the process name equals izr, compared in lower case under
            ' the current culture.
            If Not RCParam Then
                RCParam = True

                _IsRCPclient = WmiItem.Data.GetPropValue(Localization.WmiLabels.strFrServiceName).ToLower(CultureInfo.CurrentCulture) = Localization.ProcessNames.izp.ToLower(CultureInfo.CurrentCulture) _
                    Or WmiItem.Data.GetPropValue(Localization.WmiLabels.strFrProcessName).ToLower(CultureInfo.CurrentCulture) = Localization.ProcessNames.izr.ToLower(CultureInfo.CurrentCulture)
            End If

            Return _IsRCPclient
        End Get
    End Property
    Private RCParam As Boolean
    ''' <summary>
    ''' Брать ли данное свойство в расшифрованном виде
    ''' </summary>
    Private ReadOnly Property IsIdentifierToDecrypt(ByVal pData As AddProp) As Boolean
        Get
            ' Both identifiers map to the same PathToExe value.
            Return pData.Identifier = Localization.WmiLabels.strFrServicePathtoexecutable Or pData.Identifier = Localization.WmiLabels.strFrCommandLine
        End Get
    End Property

    Private _PathToExe As String
    Private ReadOnly Property PathToExe() As String
        Get
            ' A value of Nothing means not yet computed; after the first read the cached string is
            ' returned.
            If _PathToExe Is Nothing Then
                If WmiItem.IsWin32_Service Then
                    ' The value is split on Separators.I. Part 0 is kept as it is, and part 1 is
                    ' decrypted through RCPenc and appended. Services use Data.PathToExe and
                    ' processes use Data.CommandLine.
                    _PathToExe = Split(WmiItem.Data.PathToExe, Localization.Separators.I)(0) + Localization.Helpers.MustHaveHelper.RCPenc.Decrypt(Split(WmiItem.Data.PathToExe, Localization.Separators.I)(1))
                Else ' Process
                    _PathToExe = Split(WmiItem.Data.CommandLine, Localization.Separators.I)(0) + Localization.Helpers.MustHaveHelper.RCPenc.Decrypt(Split(WmiItem.Data.CommandLine, Localization.Separators.I)(1))
                End If
            End If

            Return _PathToExe
        End Get
    End Property
#End Region

#Region "Проверки фильтров"
    Private Function IsItemMissing() As Boolean
        ' Otherwise the function falls through and returns the default False.
        If WmiItem Is Nothing Then Return True
    End Function
    Private Function ShowErrText(ByVal strText As String) As Boolean
        ' Text equal to Labels.M turns this filter off; Exit Function returns False, which keeps
        ' the item.
        If strText = Localization.Labels.M Then Exit Function
        If Not IsRCPclient Then Exit Function

        ' The search text is split into terms. The item is kept if any term occurs in its text or
        ' in its decrypted path, ignoring case. For example, with terms a and b, finding only b is
        ' enough; finding neither returns True.
        Dim strFiltText() As String = Split(strText, Localization.Helpers.Delimiters.SettingSearchDelimiter)
        For intF = 0 To strFiltText.Length - 1
            If WmiItem.Text.ToLower(CultureInfo.CurrentCulture).Contains(strFiltText(intF).ToLower(CultureInfo.CurrentCulture)) Or _
                PathToExe.ToLower(CultureInfo.CurrentCulture).Contains(strFiltText(intF).ToLower(CultureInfo.CurrentCulture)) Then
                Exit Function
            End If
        Next

        Return True
    End Function
    Private Function NotShowExchangeCmdlets(ByVal strText As String) As Boolean
        If strText = Localization.Labels.M Then Exit Function
        ' Uses the same term matching as ShowErrText, but for non-RCP items and against the raw
        ' Data.PathToExe.
        If IsRCPclient Then Exit Function

        Dim strFiltText() As String = Split(strText, Localization.Helpers.Delimiters.SettingSearchDelimiter)
        For intF = 0 To strFiltText.Length - 1
            If WmiItem.Text.ToLower(CultureInfo.CurrentCulture).Contains(strFiltText(intF).ToLower(CultureInfo.CurrentCulture)) Or _
                WmiItem.Data.PathToExe.ToLower(CultureInfo.CurrentCulture).Contains(strFiltText(intF).ToLower(CultureInfo.CurrentCulture)) Then
                Exit Function
            End If
        Next

        Return True
    End Function
    Private Function ApplyFilterRemote(ByVal arrFilter As ArrayList) As Boolean
        ' SubFilterRemote reports its verdict through IsDontShow. When that is set the item is
        ' rejected; otherwise the function returns the default False.
        Dim cf As New SubFilterRemote(WmiItem, arrFilter)
        cf.Filter()
        If WmiItem.IsDontShow Then Return True
    End Function

#End Region
End Class
End Namespace
