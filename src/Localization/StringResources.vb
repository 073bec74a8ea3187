Namespace Localization
''' <summary>
''' Every field below is set by the module's shared initializer, which runs once, on first access to
''' any member. If one read throws, that access fails with a TypeInitializationException and the
''' module stays unusable for the rest of the process.
''' </summary>
Friend Module StringResources
#Region "Tabs"
    ''' <summary>
    ''' DirectCast throws InvalidCastException when a read returns a non-String object, while
    ''' Nothing passes through unchanged.
    ''' </summary>
    Friend LocalizedText01 As String = DirectCast(StringTable.ReadTextSlice21494Len24(), String)
    Friend LocalizedText02 As String = DirectCast(StringTable.ReadTextSlice36314Len20(), String)
    Friend LocalizedText03 As String = DirectCast(StringTable.ReadTextSlice227052Len84(), String)
    Friend LocalizedText04 As String = DirectCast(StringTable.ReadTextSlice100130Len58(), String)
    Friend LocalizedText05 As String = DirectCast(StringTable.ReadTextSlice98582Len90(), String)
    Friend LocalizedText06 As String = DirectCast(StringTable.ReadTextSlice143190Len84(), String)
    Friend LocalizedText07 As String = DirectCast(StringTable.ReadTextSlice95738Len64(), String)
    Friend LocalizedText08 As String = DirectCast(StringTable.ReadTextSlice94388Len224(), String)
    Friend LocalizedText09 As String = DirectCast(StringTable.ReadTextSlice89796Len240(), String)
    Friend LocalizedText10 As String = DirectCast(StringTable.ReadTextSlice84698Len194(), String)

#End Region
#Region "Search Page"
    Friend LocalizedText11 As String = DirectCast(StringTable.ReadTextSlice79482Len186(), String)
    Friend LocalizedText12 As String = DirectCast(StringTable.ReadTextSlice75168Len94(), String)
    Friend LocalizedText13 As String = DirectCast(StringTable.ReadTextSlice73246Len194(), String)
    Friend LocalizedText14 As String = DirectCast(StringTable.ReadTextSlice69566Len188(), String)
    Friend LocalizedText15 As String = DirectCast(StringTable.ReadTextSlice65926Len86(), String)
    Friend LocalizedText16 As String = DirectCast(StringTable.ReadTextSlice63632Len504(), String)
    Friend LocalizedText17 As String = DirectCast(StringTable.ReadTextSlice51228Len462(), String)
    Friend LocalizedText18 As String = DirectCast(StringTable.ReadTextSlice41214Len64(), String)
    Friend LocalizedText19 As String = DirectCast(StringTable.ReadTextSlice41202Len76(), String)
    Friend LocalizedText20 As String = DirectCast(StringTable.ReadTextSlice39526Len32(), String)
    Friend LocalizedText21 As String = DirectCast(StringTable.ReadSharedTextSlice(), String)
    Friend LocalizedText22 As String = DirectCast(StringTable.GetSlice39200Len28(), String)
    Friend LocalizedText23 As String = DirectCast(StringTable.ReadTextSlice38622Len8(), String)
    Friend LocalizedText24 As String = DirectCast(StringTable.ReadTextSlice38624Len4(), String)
    Friend LocalizedText25 As String = DirectCast(StringTable.ReadTextSlice38430Len30(), String)
    Friend LocalizedText26 As String = DirectCast(StringTable.ReadTextSlice37724Len22(), String)
    Friend LocalizedText27 As String = DirectCast(StringTable.ReadTextSlice168808Len20(), String)
    Friend LocalizedText28 As String = DirectCast(StringTable.ReadTextSlice37142Len18(), String)
    Friend LocalizedText29 As String = DirectCast(StringTable.ReadTextSlice168248Len18(), String)
#End Region
#Region "Remote Control Form"
    ''' <summary>
    ''' Builds the prefix slice, then strText, then the suffix slice, with no separator added. A
    ''' Nothing strText joins as an empty string, so both fixed parts are still returned.
    ''' </summary>
    Public Function [get_strFrRemoteControlSessionStarting](ByVal strText As String) As String
        Return DirectCast(StringTable.ReadTextSlice36316Len76(), String) & strText & DirectCast(StringTable.ReadTextSlice220798Len8(), String)
    End Function
    ''' <summary>
    ''' This has the same shape as the starting message. The table is queried on every call rather
    ''' than read from the fields above.
    ''' </summary>
    Public Function [get_strFrRemoteControlSessionActive](ByVal strText As String) As String
        Return DirectCast(StringTable.ReadTextSlice34300Len58(), String) & strText & DirectCast(StringTable.ReadTextSlice33048Len28(), String)
    End Function
#End Region

End Module
End Namespace
