Namespace AducPlus
''' <summary>
''' Wraps one Win32 ACE management object and turns it into a SharePermissionEntry. Every value is
''' read from that object only when first needed.
''' </summary>
Public Class WMIace
    Private oAce As Management.ManagementBaseObject
    Private myDomain As String
    Private myIsAllow As Boolean
    Private myRightName As String
    Private mySharePermission As SharePermissionEntry
    Public Sub New(ByVal sAce As Management.ManagementBaseObject)
        oAce = sAce
    End Sub
    Private ReadOnly Property AccessMask As UInt32
        Get
            Return DirectCast(oAce(Localization.WmiAdsiNames.AccessMaskProperty), UInt32)
        End Get
    End Property
    Private ReadOnly Property AceFlags As UInt32
        Get
            Return DirectCast(oAce(Localization.WmiAdsiNames.AceFlagsProperty), UInt32)
        End Get
    End Property
    Private ReadOnly Property AceType As UInt32
        Get
            Return DirectCast(oAce(Localization.WmiAdsiNames.AceTypeProperty), UInt32)
        End Get
    End Property
    Private ReadOnly Property Trustee As Management.ManagementBaseObject
        Get
            Return DirectCast(oAce(Localization.WmiAdsiNames.TrusteeProperty), Management.ManagementBaseObject)
        End Get
    End Property
    Private ReadOnly Property Name As String
        Get
            Return Trustee(Localization.MessageStrings.MessageText001).ToString
        End Get
    End Property
    Private ReadOnly Property Domain As String
        Get
            Dim isKnown As Boolean
            If myDomain Is Nothing Then
                ' A trustee whose SID is in the known foreign-principal list is reported under the
                ' root domain name, not the domain it carries. The result is cached after the
                ' first read.
                For Each acc As AddKnownSids In Arrs.ArrKnownForeignPrincipals()
                    If acc.SID = SIDString Then
                        myDomain = Localization.Helpers.AppHelper.Root.DomainName
                        isKnown = True
                        Exit For
                    End If
                Next
                If Not isKnown Then
                    myDomain = Trustee(Localization.MessageStrings.MessageText018).ToString
                End If
            End If
            Return myDomain
        End Get
    End Property
    Private ReadOnly Property SIDString As String
        Get
            Return Trustee(Localization.MessageStrings.MessageText360).ToString
        End Get
    End Property
    Private ReadOnly Property IsAllow() As Boolean
        Get
            ' Only AceType 0 counts as allow. Any other type leaves the flag at its default of
            ' False.
            If Me.AceType = 0 Then
                myIsAllow = True
            End If
            Return myIsAllow
        End Get
    End Property
    Private ReadOnly Property RightName() As String
        Get
            If myRightName Is Nothing Then
                ' Only these three exact masks get a name. Any other mask leaves RightName
                ' Nothing, and because the cache stays Nothing the comparison runs again on every
                ' read.
                If AccessMask = 2032127UI Then
                    myRightName = Localization.HomeRightsSets.strFullControl
                ElseIf AccessMask = 1245631UI Then
                    myRightName = Localization.HomeRightsSets.strChange
                ElseIf AccessMask = 1179817UI Then
                    myRightName = Localization.HomeRightsSets.strRead
                End If
            End If
            Return myRightName
        End Get
    End Property
    Public ReadOnly Property SharePermission As SharePermissionEntry
        Get
            ' Built once from the ACE. A trustee property that is Nothing surfaces here as an
            ' exception from ToString.
            If mySharePermission Is Nothing Then
                mySharePermission = New SharePermissionEntry(Me.SIDString, _
                                                    Me.Domain, _
                                                    Me.Name, _
                                                    Me.RightName, _
                                                    Me.IsAllow)
            End If
            Return mySharePermission
        End Get
    End Property
End Class
End Namespace
