' Collects numeric Windows and directory-service values by area: tree-view messages, priority
' classes, ADS group and account flags, access and token rights, creation and logon flags, virtual
' keys, recipient-type bits, and hook messages. As Module members they can be used without a
' qualifier. Several values appear twice under different names or types, so callers can pick the
' type that fits their declaration.
Namespace Localization
Module NativeConstants

    ''' <summary>
    ''' TVM_ messages are offsets from TV_FIRST (0x1100): 4361 is TV_FIRST + 9, 4364 is + 12, 4365
    ''' is + 13 and 4369 is + 17.
    ''' </summary>
    Public Const TV_FIRST As Integer = 4352
    Public Const TVM_SETIMAGELIST As Integer = 4361
    Public Const TVM_GETITEM As Integer = 4364
    Public Const TVM_SETITEM As Integer = 4365
    Public Const TVM_HITTEST As Integer = 4369
    Public Const TVSIL_STATE As Integer = 2
    Public Const TVIF_STATE As Integer = 8
    Public Const TVIF_HANDLE As Integer = 16
    ''' <summary>
    ''' 61440 is 0xF000, covering bits 12 to 15 of an item's state, where the state image index is
    ''' kept.
    ''' </summary>
    Public Const TVIS_STATEIMAGEMASK As Integer = 61440
    Public Const TVHT_ONITEMSTATEICON As Integer = 64

    ''' <summary>
    ''' These hold the same values as the *_PRIORITY_CLASS Long constants below, typed as Integer.
    ''' </summary>
    Public Const Normal As Integer = 32
    Public Const Low As Integer = 64
    Public Const High As Integer = 128
    Public Const Realtime As Integer = 256
    Public Const BelowNormal As Integer = 16384
    Public Const AboveNormal As Integer = 32768

    Public Const SE_DACL_PRESENT As Integer = 4
    Public Const ADS_GROUP_TYPE_GLOBAL_GROUP As Integer = 2
    Public Const ADS_GROUP_TYPE_LOCAL_GROUP As Integer = 4
    Public Const ADS_GROUP_TYPE_UNIVERSAL_GROUP As Integer = 8
    ''' <summary>
    ''' As an Integer literal, &amp;H80000000 is -2147483648, the sign bit. It combines with a scope
    ''' flag by Or: a global security group is 2 Or &amp;H80000000 = -2147483646.
    ''' </summary>
    Public Const ADS_GROUP_TYPE_SECURITY_ENABLED As Integer = &H80000000
    Public Const ADS_UF_PASSWD_NOTREQD As Integer = 32
    Public Const ADS_UF_NORMAL_ACCOUNT As Integer = 512
    Public Const ADS_PROPERTY_DELETE As Integer = 4
    Public Const ADS_PROPERTY_APPEND As Integer = 3

    Public Const READ_CONTROL As Integer = 131072
    Public Const STANDARD_RIGHTS_REQUIRED As Integer = 983040
    Public Const STANDARD_RIGHTS_READ As Integer = 131072
    Public Const STANDARD_RIGHTS_WRITE As Integer = 131072
    Public Const STANDARD_RIGHTS_EXECUTE As Integer = 131072
    ''' <summary>
    ''' 2031616 is 0x1F0000, which is STANDARD_RIGHTS_REQUIRED (983040, 0xF0000) plus the 0x100000
    ''' bit.
    ''' </summary>
    Public Const STANDARD_RIGHTS_ALL As Integer = 2031616
    Public Const SPECIFIC_RIGHTS_ALL As Integer = 65535

    Public Const TOKEN_ASSIGN_PRIMARY As Integer = 1
    Public Const TOKEN_DUPLICATE As Integer = 2
    Public Const TOKEN_IMPERSONATE As Integer = 4
    Public Const TOKEN_QUERY As Integer = 8
    Public Const TOKEN_QUERY_SOURCE As Integer = 16
    Public Const TOKEN_ADJUST_PRIVILEGES As Integer = 32
    Public Const TOKEN_ADJUST_GROUPS As Integer = 64
    Public Const TOKEN_ADJUST_DEFAULT As Integer = 128
    Public Const TOKEN_ADJUST_SESSIONID As Integer = 256
    ''' <summary>
    ''' 983551 is STANDARD_RIGHTS_REQUIRED (983040) plus 511, the sum of the nine TOKEN_ flags from
    ''' 1 through 256.
    ''' </summary>
    Public Const TOKEN_ALL_ACCESS As Integer = 983551
    Public Const SE_PRIVILEGE_ENABLED As Integer = 2

    ''' <summary>
    ''' This is also a negative Integer (-2147483645) because its high bit is set.
    ''' </summary>
    Public Const HKEY_USERS As Integer = &H80000003
    Public Const ERROR_CONTROL As Integer = 0
    Public Const OWN_PROCESS As Integer = 16
    Public Const INTERACTIVE_PROCESS As Integer = 256
    Public Const ANYSIZE_ARRAY As Integer = 1
    Public Const MAXIMUM_ALLOWED As Integer = 33554432

    Public Const STYPE_DISKTREE As UInteger = 0UI
    Public Const SECURITY_DESCRIPTOR_REVISION As UInteger = 1UI
    Public Const NO_INHERITANCE As UInteger = 0UI
    Public Const ERROR_NONE_MAPPED As UInteger = 1332UI

    Public Const LOGON_WITH_PROFILE As Long = 1L
    Public Const LOGON_NETCREDENTIALS_ONLY As Long = 2L
    Public Const CREATE_DEFAULT_ERROR_MODE As Long = 67108864L
    Public Const CREATE_NEW_CONSOLE As Long = 16L
    Public Const CREATE_NEW_PROCESS_GROUP As Long = 512L
    Public Const CREATE_SEPARATE_WOW_VDM As Long = 2048L
    Public Const CREATE_SUSPENDED As Long = 4L
    Public Const CREATE_UNICODE_ENVIRONMENT As Long = 1024L
    Public Const ABOVE_NORMAL_PRIORITY_CLASS As Long = 32768L
    Public Const BELOW_NORMAL_PRIORITY_CLASS As Long = 16384L
    Public Const HIGH_PRIORITY_CLASS As Long = 128L
    Public Const IDLE_PRIORITY_CLASS As Long = 64L
    Public Const NORMAL_PRIORITY_CLASS As Long = 32L
    Public Const REALTIME_PRIORITY_CLASS As Long = 256L
    Public Const SLEEP_DELAY As Long = 100L
    ''' <summary>
    ''' STATUS_PENDING and STILL_ACTIVE share 259, so a comparison against either one gives the same
    ''' result.
    ''' </summary>
    Public Const STATUS_PENDING As Long = 259L
    Public Const STILL_ACTIVE As Long = 259L
    ''' <summary>
    ''' API_FALSE, API_NULL and API_FAILURE are all 0, so they are interchangeable in comparisons.
    ''' </summary>
    Public Const API_TRUE As Long = 1L
    Public Const API_FALSE As Long = 0L
    Public Const API_NULL As Long = 0L
    Public Const API_FAILURE As Long = 0L
    Public Const STARTF_USESHOWWINDOW As Long = 1L
    Public Const SW_HIDE As Long = 0L
    Public Const SW_SHOW As Long = 5L

    Public Const KEYEVENTF_EXTENDEDKEY As Integer = 1
    Public Const KEYEVENTF_KEYUP As Integer = 2
    Public Const VK_CONTROL As Byte = 17
    Public Const VK_LWIN As Byte = 91
    Public Const VK_SHIFT As Byte = 16
    Public Const VK_ALT As Byte = 18
    Public Const VK_NUMLOCK As Byte = 144
    Public Const vk_Scroll As Byte = 145
    Public Const vk_Capital As Byte = 20
    Public Const vk_Ins As Byte = 45
    Public Const INPUT_KEYBOARD As Byte = 1

    ''' <summary>
    ''' -1 has every bit set, so And with any of the single-bit values below (1, 2, 4, 8, 16) is
    ''' nonzero.
    ''' </summary>
    Public Const MetaAllRecipientTypes As Integer = -1
    Public Const MetaMailbox As Integer = 1
    Public Const MetaUser As Integer = 16
    Public Const MetaResource As Integer = 2
    Public Const MetaContact As Integer = 4
    Public Const MetaGroup As Integer = 8

    Public Const MOUSEEVENTF_MOVE As Integer = 1
    Public Const MOUSEEVENTF_LEFTDOWN As Integer = 2
    Public Const MOUSEEVENTF_LEFTUP As Integer = 4
    Public Const MOUSEEVENTF_RIGHTDOWN As Integer = 8
    Public Const MOUSEEVENTF_RIGHTUP As Integer = 16
    Public Const MOUSEEVENTF_ABSOLUTE As Integer = 32768
    Public Const MOUSEEVENTF_WHEEL As Integer = 2048
    Public Const HC_ACTION As Integer = 0
    Public Const WH_MOUSE_LL As Integer = 14
    ''' <summary>
    ''' Mouse messages run consecutively from 512 (WM_MOUSEMOVE) to 522 (WM_MOUSEWHEEL); the
    ''' keyboard ones are 256, 257, 260 and 261.
    ''' </summary>
    Public Const WM_MOUSEMOVE As Integer = 512
    Public Const WM_LBUTTONDOWN As Integer = 513
    Public Const WM_LBUTTONUP As Integer = 514
    Public Const WM_LBUTTONDBLCLK As Integer = 515
    Public Const WM_RBUTTONDOWN As Integer = 516
    Public Const WM_RBUTTONUP As Integer = 517
    Public Const WM_RBUTTONDBLCLK As Integer = 518
    Public Const WM_MBUTTONDOWN As Integer = 519
    Public Const WM_MBUTTONUP As Integer = 520
    Public Const WM_MBUTTONDBLCLK As Integer = 521
    Public Const WM_MOUSEWHEEL As Integer = 522
    Public Const WH_KEYBOARD_LL As Integer = 13
    Public Const WM_KEYDOWN As Integer = 256
    Public Const WM_KEYUP As Integer = 257
    Public Const WM_SYSKEYDOWN As Integer = 260
    Public Const WM_SYSKEYUP As Integer = 261
    ''' <summary>
    ''' Middle-button flags 32 and 64 are separate bits from the other MOUSEEVENTF_ values, so any
    ''' of them can be combined with Or.
    ''' </summary>
    Public Const MOUSEEVENTF_MIDDLEDOWN As Integer = 32
    Public Const MOUSEEVENTF_MIDDLEUP As Integer = 64

End Module
End Namespace
