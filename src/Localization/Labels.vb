Namespace Localization
Partial Module Labels
    Friend Const Critical As String = "Critical"
    Friend Const CurrentUser As String = "CurrentUser"
    Friend Const Digits As String = "0123456789"
    Friend Const Disable As String = "Disable"
    Friend Const EmptyGuidDisplay As String = "<none>"
    Friend Const EmptyGuidString As String = "00000000-0000-0000-0000-000000000000"
    Friend Const EmptyNodeText As String = "..."
    Friend Const EmptyValueText As String = "<empty>"
    Friend Const Enable As String = "Enable"
    Friend Const EventLogName As String = "ADManage"
    Friend Const Exchange2007VersionPrefix As String = "4535486012416"
    Friend Const Exchange2010VersionPrefix As String = "44220983382016"
    Friend Const ExchVersionPrefixOne As String = "4535486012416"
    Friend Const ExchVersionPrefixTwo As String = "44220983382016"
    Friend Const ExchVersionTextDefault As String = "Exchange 2003"
    Friend Const ExchVersionTextOne As String = "Exchange 2007"
    Friend Const ExchVersionTextTwo As String = "Exchange 2010"
    Friend Const FieldSeparator As String = ";"
    Friend Const FilterContainsAnd As String = "="
    Friend Const Label024 As String = "ADManageSymmetricKeyForSettings1"
    Friend Const Label025 As String = "ADManageSettngIV"
    Friend Const LegacyExchangeDnDefault As String = "/o=First Organization"
    Friend Const LicenseSeparator As String = ","
    Friend Const ListSeparator As String = ","
    Friend Const LowerLetters As String = "abcdefghijklmnopqrstuvwxyz"
    Friend ReadOnly Property MainThreadName As String = thrnameexclude
    Friend Const MessageSeparator As String = "|"
    Friend Const NoneText As String = "<not set>"
    Friend Const NotInheritedText As String = "<not inherited>"
    Friend Const NotSetText As String = "<not set>"
    Friend Const NoValue As String = "<no value>"
    Friend Const OneString As String = "ADManageKeyOne16"
    Friend Const OpenMenuFromTreeView As String = "MenuHeading"
    Friend Const PlaceholderNode As String = "..."
    Friend Const ProductLabel As String = "ADManage"
    Friend Const ProfileKeyValueSeparator As String = "="
    Friend ReadOnly Property PropertySeparator As String
        Get
            Return Helpers.AppHelper.SettingInstringDelimiter
        End Get
    End Property
    Friend Const PropSeparator As String = "="
    Friend Const Quote As String = """"
    Friend Const Separator As String = ", "
    Friend Const SpecialChars As String = "!#$%&*+-=?@_"
    Friend Const strADSIPropsProfile As String = "MenuHeading"
    Friend Const strAoExternal As String = "External"
    Friend ReadOnly Property StrBackgroundThread As String
        Get
            Return thrnameexclude
        End Get
    End Property
    Friend Const StrDomUser As String = "MenuHeading"
    Friend Const strFrNone As String = "<none>"
    Friend ReadOnly Property strMainThreadName As String = thrnameexclude
    Friend Const strNewPing As String = "abcdefghijklmnopqrstuvwabcdefghi"
    Friend Const strNone As String = "<none>"
    Friend Const strR As String = ";"
    Friend Const thrnameexclude As String = "Main"
    Friend Const ToggleEnableDisable As String = "Toggle"
    Friend Const TwoFour As String = "ADMgIV08"
    Friend Const TwoString As String = "ADManageKeyTwo16"
    Friend Const UnauthorizedAccess As String = "UnauthorizedAccess"
    Friend Const UpperLetters As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZ"
    Friend Const ValueSeparator As String = "="
End Module

End Namespace
