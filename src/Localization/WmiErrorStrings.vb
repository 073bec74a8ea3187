' Supplies the message texts shown for WMI results of service control, service creation and
' deletion, pause and resume, general status, and share or folder creation. Each property getter
' checks a language flag in Helpers.AppHelper and returns the Dutch or the English text produced
' by a StringTable call. Two of the getters also append an object-type name taken from
' PopularObjectTypes. The module holds no state of its own, so the properties can be read in any
' order and at any time. A result depends only on the flags and on those outside members at the
' moment of reading. Because this is a VB module, its properties can be used without the module
' name by any code that imports the Localization namespace.
Option Explicit On
Option Strict On

Namespace Localization
    ''' <summary>
    ''' Message texts for WMI results from service, share and folder operations. The language flag
    ''' is read on every access and no value is cached. Read the property when the message is shown
    ''' rather than keeping the result, or a language change made in between will not show.
    ''' </summary>
    Module WmiErrorStrings

#Region "WMI specific"

        ''' <summary>
        ''' Read-only with no setter, so callers cannot replace the text at run time. Changing the
        ''' wording means changing the StringTable member that the property calls.
        ''' </summary>
        Public ReadOnly Property strFrWmiNotSupported() As String
            Get
                ' English is the fallback: only IsDutchInterface being True selects the Dutch
                ' text. Every property below follows this rule except the DNS message at the end.
                If Helpers.AppHelper.IsDutchInterface = True Then
                    ' The StringTable member is called again on every read, and its result is
                    ' returned directly without being stored here.
                    Return StringTable.DecodeText237892Len32()
                Else
                    ' Reached whenever the Dutch check fails. Callers therefore always get some
                    ' text, even if the flag was never set.
                    Return StringTable.DecodeText237262Len26()
                End If
            End Get
        End Property

        'set - services
        Public ReadOnly Property strFrWmiDependentServicesRunning() As String
            Get
                If Helpers.AppHelper.IsDutchInterface = True Then
                    ' The two languages come from two separate StringTable members. Editing one
                    ' leaves the other unchanged, so both must be updated to keep the two messages
                    ' in step.
                    Return StringTable.DecodeText236674Len58()
                Else
                    Return StringTable.DecodeText235496Len52()
                End If
            End Get
        End Property
        Public ReadOnly Property strFrWmiInvalidServiceControl() As String
            Get
                If Helpers.AppHelper.IsDutchInterface = True Then
                    ' If the flag changes between two reads of the same property, the reads return
                    ' texts in different languages. Comparing a stored message with a fresh read
                    ' is therefore not a reliable way to tell which result occurred.
                    Return StringTable.DecodeText234674Len54()
                Else
                    Return StringTable.DecodeText60070Len46()
                End If
            End Get
        End Property
        Public ReadOnly Property strFrWmiServiceCannotAcceptControl() As String
            Get
                If Helpers.AppHelper.IsDutchInterface = True Then
                    ' The StringTable calls take no arguments, and nothing is substituted into the
                    ' text here. Any detail such as a service name must be added by the caller.
                    Return StringTable.DecodeText232956Len74()
                Else
                    Return StringTable.DecodeText231666Len58()
                End If
            End Get
        End Property
        Public ReadOnly Property strFrWmiServiceNotActive() As String
            Get
                If Helpers.AppHelper.IsDutchInterface = True Then
                    ' There is no exception handling in any getter. If a StringTable call or the
                    ' flag read throws, the exception reaches whoever read the property.
                    Return StringTable.DecodeText230692Len38()
                Else
                    Return StringTable.DecodeText229632Len36()
                End If
            End Get
        End Property
        Public ReadOnly Property strFrWmiServiceRequestTimeout() As String
            Get
                If Helpers.AppHelper.IsDutchInterface = True Then
                    ' Every branch ends in a Return, so the getter never falls through to End Get.
                    ' Under Option Strict that fall-through would otherwise give Nothing.
                    Return StringTable.DecodeText228982Len48()
                Else
                    Return StringTable.DecodeText228226Len46()
                End If
            End Get
        End Property
        'create/delete services
        Public ReadOnly Property strFrWmiServiceAlreadyRunning() As String
            Get
                If Helpers.AppHelper.IsDutchInterface = True Then
                    ' The section comment above only groups the properties. Each property is
                    ' independent and may be read without reading any of the others.
                    Return StringTable.DecodeText50910Len34()
                Else
                    Return StringTable.DecodeText216880Len46()
                End If
            End Get
        End Property
        Public ReadOnly Property strFrWmiServiceDatabaseLocked() As String
            Get
                If Helpers.AppHelper.IsDutchInterface = True Then
                    ' To add a message, copy this shape. Check the flag inside the getter and
                    ' return the text for each branch, so that a language switch is seen on the
                    ' next read.
                    Return StringTable.DecodeText215852Len48()
                Else
                    Return StringTable.DecodeText224880Len46()
                End If
            End Get
        End Property
        Public ReadOnly Property strFrWmiServiceDependencyDeleted() As String
            Get
                If Helpers.AppHelper.IsDutchInterface = True Then
                    Return StringTable.DecodeText224088Len68()
                Else
                    Return StringTable.DecodeText222718Len52()
                End If
            End Get
        End Property
        Public ReadOnly Property strFrWmiServiceDependencyFailure() As String
            Get
                If Helpers.AppHelper.IsDutchInterface = True Then
                    Return StringTable.DecodeText221956Len56()
                Else
                    Return StringTable.DecodeText220920Len52()
                End If
            End Get
        End Property
        Public ReadOnly Property strFrWmiServiceDisabled() As String
            Get
                If Helpers.AppHelper.IsDutchInterface = True Then
                    ' The Dutch and English StringTable members differ for each property. Swapping
                    ' the two calls would show the wrong language for this message only, and no
                    ' other property would be affected.
                    Return StringTable.DecodeText209548Len42()
                Else
                    Return StringTable.DecodeText218612Len32()
                End If
            End Get
        End Property
        Public ReadOnly Property strFrWmiServiceLogonFailure() As String
            Get
                If Helpers.AppHelper.IsDutchInterface = True Then
                    ' Only the flag is consulted here, and nothing about the result being
                    ' described, so the same text is returned whatever WMI reported.
                    Return StringTable.DecodeText41006Len36()
                Else
                    Return StringTable.DecodeText217110Len42()
                End If
            End Get
        End Property
        Public ReadOnly Property strFrWmiServiceMarkedForDeletion() As String
            Get
                If Helpers.AppHelper.IsDutchInterface = True Then
                    Return StringTable.DecodeText216278Len72()
                Else
                    Return StringTable.DecodeText214782Len54()
                End If
            End Get
        End Property
        Public ReadOnly Property strFrWmiServiceNoThread() As String
            Get
                If Helpers.AppHelper.IsDutchInterface = True Then
                    Return StringTable.DecodeText202866Len38()
                Else
                    Return StringTable.DecodeText213050Len34()
                End If
            End Get
        End Property
        Public ReadOnly Property strFrWmiStatusCircularDependency() As String
            Get
                If Helpers.AppHelper.IsDutchInterface = True Then
                    Return StringTable.DecodeText212666Len66()
                Else
                    Return StringTable.DecodeText211502Len52()
                End If
            End Get
        End Property
        Public ReadOnly Property strFrWmiStatusDuplicateName() As String
            Get
                If Helpers.AppHelper.IsDutchInterface = True Then
                    Return StringTable.DecodeText31676Len38()
                Else
                    Return StringTable.DecodeText209736Len42()
                End If
            End Get
        End Property
        Public ReadOnly Property strFrWmiStatusInvalidName() As String
            Get
                If Helpers.AppHelper.IsDutchInterface = True Then
                    Return StringTable.DecodeText207742Len42()
                Else
                    Return StringTable.DecodeText207204Len38()
                End If
            End Get
        End Property
        Public ReadOnly Property strFrWmiStatusInvalidServiceAccount() As String
            Get
                If Helpers.AppHelper.IsDutchInterface = True Then
                    Return StringTable.DecodeText206468Len64()
                Else
                    Return StringTable.DecodeText205196Len60()
                End If
            End Get
        End Property
        Public ReadOnly Property strFrWmiStatusServiceExists() As String
            Get
                If Helpers.AppHelper.IsDutchInterface = True Then
                    Return StringTable.DecodeText204200Len44()
                Else
                    Return StringTable.DecodeText203186Len42()
                End If
            End Get
        End Property
        'pause/resume services
        Public ReadOnly Property strFrWmiServiceAlreadyPaused() As String
            Get
                If Helpers.AppHelper.IsDutchInterface = True Then
                    Return StringTable.DecodeText202080Len42()
                Else
                    Return StringTable.DecodeText201162Len44()
                End If
            End Get
        End Property

        'status
        Public ReadOnly Property strFrWmiSuccess() As String
            Get
                If Helpers.AppHelper.IsDutchInterface = True Then
                    ' The two branches call StringTable members whose names differ only after the
                    ' number. Take care to keep the right member in each branch when editing.
                    Return StringTable.DecodeText3878Len12()
                Else
                    Return StringTable.DecodeText3878Len14()
                End If
            End Get
        End Property
        Public ReadOnly Property strFrWmiAccessDenied() As String
            Get
                If Helpers.AppHelper.IsDutchInterface = True Then
                    ' Nothing selects among these properties by result code within the module. The
                    ' caller decides which property matches the returned WMI value.
                    Return StringTable.DecodeText21120Len34()
                Else
                    Return StringTable.DecodeText20380Len26()
                End If
            End Get
        End Property
        Public ReadOnly Property strFrWmiUnknownFailure() As String
            Get
                If Helpers.AppHelper.IsDutchInterface = True Then
                    ' Like the others, this never returns a cached value. Reading it inside a loop
                    ' calls both AppHelper and StringTable each time.
                    Return StringTable.DecodeText199534Len26()
                Else
                    Return StringTable.DecodeText198756Len30()
                End If
            End Get
        End Property
        Public ReadOnly Property strFrWmiPathNotFound() As String
            Get
                If Helpers.AppHelper.IsDutchInterface = True Then
                    Return StringTable.DecodeText198430Len34()
                Else
                    Return StringTable.DecodeText197426Len28()
                End If
            End Get
        End Property
        Public ReadOnly Property strFrWmiInsufficientPrivilege() As String
            Get
                If Helpers.AppHelper.IsDutchInterface = True Then
                    Return StringTable.DecodeText196914Len38()
                Else
                    Return StringTable.DecodeText195972Len44()
                End If
            End Get
        End Property

        'create
        Public ReadOnly Property strFrWmiInvalidName() As String
            Get
                If Helpers.AppHelper.IsDutchInterface = True Then
                    Return StringTable.DecodeText15858Len28()
                Else
                    Return StringTable.DecodeText194606Len24()
                End If
            End Get
        End Property
        Public ReadOnly Property strFrWmiInvalidLevel() As String
            Get
                If Helpers.AppHelper.IsDutchInterface = True Then
                    Return StringTable.DecodeText194190Len26()
                Else
                    Return StringTable.DecodeText193616Len26()
                End If
            End Get
        End Property
        Public ReadOnly Property strFrWmiStatusInvalidParameter() As String
            Get
                If Helpers.AppHelper.IsDutchInterface = True Then
                    ' This is the last plain two-way property of the create group. The ones below
                    ' either append text or use a different flag.
                    Return StringTable.DecodeText193160Len52()
                Else
                    Return StringTable.DecodeText192312Len48()
                End If
            End Get
        End Property
        ''' <summary>
        ''' Both languages append the share object-type name from PopularObjectTypes, so changing
        ''' that text also changes this message.
        ''' </summary>
        Public ReadOnly Property strFrWmiDuplicateShare() As String
            Get
                If Helpers.AppHelper.IsDutchInterface = True Then
                    ' The decoded text comes first and the share type name follows it. Changing
                    ' the word order means editing this expression, not just a table entry. If the
                    ' type name is Nothing, VB's & operator treats it as an empty string, so the
                    ' prefix is still returned.
                    Return StringTable.DecodeText31690Len16() & PopularObjectTypes.strFrPopularObjTypeShare & ""
                Else
                    ' The same share type name is appended in English. The type name is read at
                    ' each access, just like the prefix.
                    Return StringTable.DecodeText190576Len20() & PopularObjectTypes.strFrPopularObjTypeShare & ""
                End If
            End Get
        End Property
        Public ReadOnly Property strFrWmiRedirectedPath() As String
            Get
                If Helpers.AppHelper.IsDutchInterface = True Then
                    ' This is a plain pair again with no appended parts, so the text depends only
                    ' on the flag and the two StringTable members.
                    Return StringTable.DecodeText10122Len32()
                Else
                    Return StringTable.DecodeText189424Len30()
                End If
            End Get
        End Property
        ''' <summary>
        ''' Only the Dutch text appends the folder object-type name from PopularObjectTypes. The
        ''' English text is a single StringTable entry, so renaming the folder type changes only the
        ''' Dutch message.
        ''' </summary>
        Public ReadOnly Property strFrWmiUnknownDeviceOrDirectory() As String
            Get
                If Helpers.AppHelper.IsDutchInterface = True Then
                    ' The folder type name follows the decoded prefix. A Nothing value there
                    ' leaves just the prefix, because & treats Nothing as an empty string.
                    Return StringTable.DecodeText188906Len42() & PopularObjectTypes.strFrPopularObjTypeFolder & ""
                Else
                    ' A single call, so nothing from PopularObjectTypes affects the English
                    ' message.
                    Return StringTable.DecodeText188174Len54()
                End If
            End Get
        End Property

        ''' <summary>
        ''' The language here follows IsDutchWMI rather than IsDutchInterface, so this message can
        ''' appear in a different language from the other texts whenever the two flags differ.
        ''' </summary>
        Public ReadOnly Property strFrWmiNotpresentinDNSdatabase() As String
            Get
                ' Any state of IsDutchWMI other than True gives the English text.
                If Helpers.AppHelper.IsDutchWMI = True Then
                    ' This branch is taken only when IsDutchWMI is True. IsDutchInterface has no
                    ' effect on this property.
                    Return StringTable.DecodeText187126Len58()
                Else
                    ' This is the English text. A maintainer who moves this property to the
                    ' interface flag changes when Dutch is shown for it.
                    Return StringTable.DecodeText185786Len54()
                End If
            End Get
        End Property
#End Region

    End Module
End Namespace
