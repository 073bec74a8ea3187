' Holds user-facing text as module-level strings grouped by screen, each filled once by a
' StringTable call when the module is first used. Two functions build remote-control session
' messages by placing caller text between two more StringTable strings, which are read again on
' every call rather than cached in fields.
Namespace Localization
Friend Module StringResources
#Region "Tabs"
    ''' <summary>
    ''' Fields are assigned in declaration order during module initialization, so an exception from
    ''' any StringTable call here surfaces as a type initialization error on the first access to any
    ''' member of this module.
    ''' </summary>
    Friend LocalizedText01 As String = StringTable.ReadTextSlice21494Len24()
    Friend LocalizedText02 As String = StringTable.ReadTextSlice36314Len20()
    Friend LocalizedText03 As String = StringTable.ReadTextSlice227052Len84()
    Friend LocalizedText04 As String = StringTable.ReadTextSlice100130Len58()
    Friend LocalizedText05 As String = StringTable.ReadTextSlice98582Len90()
    Friend LocalizedText06 As String = StringTable.ReadTextSlice143190Len84()
    Friend LocalizedText07 As String = StringTable.ReadTextSlice95738Len64()
    Friend LocalizedText08 As String = StringTable.ReadTextSlice94388Len224()
    Friend LocalizedText09 As String = StringTable.ReadTextSlice89796Len240()
    Friend LocalizedText10 As String = StringTable.ReadTextSlice84698Len194()

#End Region
#Region "Search Page"
    Friend LocalizedText11 As String = StringTable.ReadTextSlice79482Len186()
    Friend LocalizedText12 As String = StringTable.ReadTextSlice75168Len94()
    Friend LocalizedText13 As String = StringTable.ReadTextSlice73246Len194()
    Friend LocalizedText14 As String = StringTable.ReadTextSlice69566Len188()
    Friend LocalizedText15 As String = StringTable.ReadTextSlice65926Len86()
    Friend LocalizedText16 As String = StringTable.ReadTextSlice63632Len504()
    Friend LocalizedText17 As String = StringTable.ReadTextSlice51228Len462()
    Friend LocalizedText18 As String = StringTable.ReadTextSlice41214Len64()
    Friend LocalizedText19 As String = StringTable.ReadTextSlice41202Len76()
    Friend LocalizedText20 As String = StringTable.ReadTextSlice39526Len32()
    Friend LocalizedText21 As String = StringTable.ReadSharedTextSlice()
    Friend LocalizedText22 As String = StringTable.GetSlice39200Len28()
    Friend LocalizedText23 As String = StringTable.ReadTextSlice38622Len8()
    Friend LocalizedText24 As String = StringTable.ReadTextSlice38624Len4()
    Friend LocalizedText25 As String = StringTable.ReadTextSlice38430Len30()
    Friend LocalizedText26 As String = StringTable.ReadTextSlice37724Len22()
    Friend LocalizedText27 As String = StringTable.ReadTextSlice168808Len20()
    Friend LocalizedText28 As String = StringTable.ReadTextSlice37142Len18()
    Friend LocalizedText29 As String = StringTable.ReadTextSlice168248Len18()
#End Region
#Region "Remote Control Form"
    ''' <summary>
    ''' Builds the result as fixed prefix, then strText, then fixed suffix; a Nothing argument
    ''' concatenates as an empty string, so the result is then just the two fixed parts joined.
    ''' </summary>
    Public Function [get_strFrRemoteControlSessionStarting](ByVal strText As String) As String
        Return StringTable.ReadTextSlice36316Len76() & strText & StringTable.ReadTextSlice220798Len8()
    End Function
    ''' <summary>
    ''' Same shape as the starting message: for strText "X" the result is the first StringTable
    ''' string, then X, then the second.
    ''' </summary>
    Public Function [get_strFrRemoteControlSessionActive](ByVal strText As String) As String
        Return StringTable.ReadTextSlice34300Len58() & strText & StringTable.ReadTextSlice33048Len28()
    End Function
#End Region

End Module
End Namespace
