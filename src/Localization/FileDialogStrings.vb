' Supplies the caption texts for file save and open dialogs, choosing a StringTable entry
' according to whether the Dutch interface is active. Each read-only property reads
' Helpers.AppHelper.IsDutchInterface on every access and returns the result of a single
' StringTable call. Nothing is cached, so a change of that flag shows up on the next read.
Option Explicit On
Option Strict On

Namespace Localization
    ''' <summary>
    ''' As a module, its properties are shared and are read without creating an instance.
    ''' </summary>
    Module FileDialogStrings

#Region "File Write And Save"
        ''' <summary>
        ''' Each save caption has its own entry per language. The Dutch entry is used only when
        ''' IsDutchInterface is True; otherwise the other entry is returned.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceSaveBitmap() As String
            Get
                If Helpers.AppHelper.IsDutchInterface = True Then
                    Return StringTable.DecodeText147686Len36()
                Else
                    Return StringTable.DecodeText146736Len28()
                End If
            End Get
        End Property
        Public ReadOnly Property strFrInterfaceSaveFile() As String
            Get
                If Helpers.AppHelper.IsDutchInterface = True Then
                    Return StringTable.DecodeText244718Len22()
                Else
                    Return StringTable.DecodeText244342Len18()
                End If
            End Get
        End Property
        Public ReadOnly Property strFrInterfaceSaveToTXT() As String
            Get
                If Helpers.AppHelper.IsDutchInterface = True Then
                    Return StringTable.DecodeText71248Len40()
                Else
                    Return StringTable.DecodeText243120Len32()
                End If
            End Get
        End Property
        Public ReadOnly Property strFrInterfaceSaveToXLS() As String
            Get
                If Helpers.AppHelper.IsDutchInterface = True Then
                    Return StringTable.DecodeText242282Len40()
                Else
                    Return StringTable.DecodeText241366Len32()
                End If
            End Get
        End Property
        Public ReadOnly Property strFrInterfaceSaveToXML() As String
            Get
                If Helpers.AppHelper.IsDutchInterface = True Then
                    Return StringTable.DecodeText240632Len40()
                Else
                    Return StringTable.DecodeText239792Len32()
                End If
            End Get
        End Property

        ''' <summary>
        ''' Unlike the save captions, both branches call the same StringTable method, so this
        ''' caption is identical in either interface language.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceOpenXML() As String
            Get
                If Helpers.AppHelper.IsDutchInterface = True Then
                    Return StringTable.DecodeText239460Len26()
                Else
                    Return StringTable.DecodeText239460Len26()
                End If
            End Get
        End Property
        ''' <summary>
        ''' Both branches return the same entry here too, so the language setting has no effect on
        ''' this caption.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceOpenTXT() As String
            Get
                If Helpers.AppHelper.IsDutchInterface = True Then
                    Return StringTable.DecodeText238812Len26()
                Else
                    Return StringTable.DecodeText238812Len26()
                End If
            End Get
        End Property
#End Region

    End Module
End Namespace
