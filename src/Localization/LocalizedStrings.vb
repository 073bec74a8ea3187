' Supplies the text labels the directory tool uses, choosing for each one between a Dutch and an
' English StringTable entry according to Helpers.AppHelper.IsDutchAD. Each property is a read-only
' getter that tests the flag once and returns on the first true branch. Most getters therefore
' give one of two fixed results; the two identifier properties also append caller text. Nine Dutch
' home-drive labels are built by calling strFrHomeDirectory from inside another getter, which is
' the only place one property here depends on another. No property must be read before any other,
' and no setup is needed beyond whatever sets the flag.
Namespace Localization
''' <summary>
''' Label lookup for the directory tool. Each property reads Helpers.AppHelper.IsDutchAD on every
''' get and returns the Dutch entry when it is true, otherwise the English one. Nothing is cached
''' here, so the language follows the flag at the moment of the call. Text already copied onto a
''' control or into a report keeps the language it was read in. VB Module members are shared and can
''' be used without the module name. Every branch returns a StringTable member or a concatenation of
''' them, and no property here takes input except the two identifier properties near the end.
''' </summary>
Module LocalizedStrings
    ''' <summary>
    ''' The Dutch form is the plain member ngs, while the English form comes from a slice accessor.
    ''' The two texts therefore live in different kinds of StringTable member, and changing one
    ''' cannot alter the other. With IsDutchAD true the getter returns before the English accessor
    ''' is evaluated, so that accessor runs only for an English directory.
    ''' </summary>
    Public ReadOnly Property strFrSamName() As String
        Get
            ' This single-line If returns at once when the flag is true, so the Return below is
            ' reached only when IsDutchAD is false. Every two-entry getter in this module relies
            ' on the same early return instead of an Else branch. Reordering the two lines would
            ' make every label English regardless of the flag.
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ngs
            Return StringTable.GetSlice2616Len8
        End Get
    End Property

    ''' <summary>
    ''' The AD and SAM account-disabled labels are separate properties with separate pairs, uwp/uwq
    ''' here and uwn/uwo below. They can therefore be worded independently. Editing one pair leaves
    ''' the other label unchanged even where the two headers mean the same thing to a reader.
    ''' </summary>
    Public ReadOnly Property strFrAdAccountisdisabled() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uwp
            Return StringTable.uwq
        End Get
    End Property

    Public ReadOnly Property strFrSamAccountisdisabled() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uwn
            Return StringTable.uwo
        End Get
    End Property

    ''' <summary>
    ''' As in strFrSamName, the English text comes from a slice accessor rather than from the member
    ''' that follows uwm. uwn, the next name, is already the English entry of
    ''' strFrSamAccountisdisabled. A maintainer changing the English description wording must edit
    ''' the slice accessor, not a u-named member.
    ''' </summary>
    Public ReadOnly Property strFrDescription() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uwm
            Return StringTable.GetSlice28554Len22
        End Get
    End Property

    ''' <summary>
    ''' strFrEvent further down returns one shared entry for both languages, while this description
    ''' label has a Dutch and an English entry. When IsDutchAD is true, two columns headed by these
    ''' properties can show one fixed header and one localised header side by side.
    ''' </summary>
    Public ReadOnly Property strFrEventDescription() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uwk
            Return StringTable.uwl
        End Get
    End Property

    Public ReadOnly Property strFrInstallDate() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uwi
            Return StringTable.uwj
        End Get
    End Property

    ''' <summary>
    ''' The members and member-of labels are five separate properties: AD and SAM variants, with
    ''' plural and singular forms kept apart. Each has its own pair, uwg/uwh here down to uvy/uvz
    ''' for strFrSamMemberOf. Rewording one never renames the others, even where the words overlap.
    ''' </summary>
    Public ReadOnly Property strFrAdMembers() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uwg
            Return StringTable.uwh
        End Get
    End Property

    Public ReadOnly Property strFrAdMemberOfs() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uwe
            Return StringTable.uwf
        End Get
    End Property

    Public ReadOnly Property strFrSamMembers() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uwc
            Return StringTable.uwd
        End Get
    End Property

    Public ReadOnly Property strFrAdMemberOf() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uwa
            Return StringTable.uwb
        End Get
    End Property

    Public ReadOnly Property strFrSamMemberOf() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uvy
            Return StringTable.uvz
        End Get
    End Property

    ''' <summary>
    ''' The AD and SAM must-change-password labels use two different pairs, uvw/uvx and uvu/uvv. A
    ''' change to the wording has to be made in both pairs if the two headers are meant to stay
    ''' alike.
    ''' </summary>
    Public ReadOnly Property strFrAdUserMustchangepasswordatnextlogon() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uvw
            Return StringTable.uvx
        End Get
    End Property

    Public ReadOnly Property strFrSamUserMustchangepasswordatnextlogon() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uvu
            Return StringTable.uvv
        End Get
    End Property

    Public ReadOnly Property strFrAdName() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uvs
            Return StringTable.uvt
        End Get
    End Property

    Public ReadOnly Property strFrEvent() As String
        Get
            ' Both branches return txl, so this label is the same for Dutch and English
            ' directories. A separate Dutch form would need a different member in the first
            ' Return.
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.txl
            Return StringTable.txl
        End Get
    End Property

    Public ReadOnly Property strFrType() As String
        Get
            ' Both languages read the same slice, so the label does not change with the directory
            ' language.
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.GetSlice4506Len8
            Return StringTable.GetSlice4506Len8
        End Get
    End Property

    ''' <summary>
    ''' strFrType just above returns the same slice for both languages, but the group-type label is
    ''' localised. With IsDutchAD true, a view that shows both columns therefore mixes one fixed
    ''' header with one Dutch header.
    ''' </summary>
    Public ReadOnly Property strFrGroupType() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uvq
            Return StringTable.uvr
        End Get
    End Property

    Public ReadOnly Property strFrSavedUser() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uvo
            Return StringTable.uvp
        End Get
    End Property

    ''' <summary>
    ''' The pair nht and nhu sits outside the run of u-named members used by most labels here. The
    ''' Dutch member still comes directly before the English one in name order, which is how a
    ''' mismatched pair can be spotted when comparing getters.
    ''' </summary>
    Public ReadOnly Property strFrIPAddress() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.nht
            Return StringTable.nhu
        End Get
    End Property

    Public ReadOnly Property strFrSamAccountName() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uvm
            Return StringTable.uvn
        End Get
    End Property

    ''' <summary>
    ''' The logon-name, logon-name-suffix, principal-name and SAM-account-name labels are four
    ''' independent pairs. No property here joins a name label to its suffix label, so each header
    ''' is returned whole from its own entry.
    ''' </summary>
    Public ReadOnly Property strFrUserLogonName() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uvk
            Return StringTable.uvl
        End Get
    End Property

    Public ReadOnly Property strFrUserLogonNameSuffix() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uvi
            Return StringTable.uvj
        End Get
    End Property

    ''' <summary>
    ''' uvg for Dutch and uvh for English follow the usual order, with the Dutch name one step
    ''' before the English name. The distinguished-name pair, uve/uvf, is the next pair down the
    ''' sequence.
    ''' </summary>
    Public ReadOnly Property strFrUserPrincipalName() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uvg
            Return StringTable.uvh
        End Get
    End Property

    Public ReadOnly Property strFrDistinguishedName() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uve
            Return StringTable.uvf
        End Get
    End Property

    ''' <summary>
    ''' strFrADLocation uses uvc/uvd, and strFrLocation further down uses the separate pair tue/tuf.
    ''' The two location headers are therefore worded independently and need not match.
    ''' </summary>
    Public ReadOnly Property strFrADLocation() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uvc
            Return StringTable.uvd
        End Get
    End Property

    Public ReadOnly Property strFrCommonName() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uva
            Return StringTable.uvb
        End Get
    End Property

    ''' <summary>
    ''' The common, canonical, display and policy display name labels each return their own pair,
    ''' from uva/uvb down to uuu/uuv. None is built from another, so renaming the display-name
    ''' header leaves the policy display name unchanged.
    ''' </summary>
    Public ReadOnly Property strFrCanonicalName() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uuy
            Return StringTable.uuz
        End Get
    End Property

    Public ReadOnly Property strFrDisplayName() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uuw
            Return StringTable.uux
        End Get
    End Property

    ''' <summary>
    ''' Although its name extends strFrDisplayName, this label does not reuse that property's text.
    ''' It returns uuu or uuv directly, so a shared word in the two headers has to be edited in both
    ''' pairs.
    ''' </summary>
    Public ReadOnly Property strFrPolicyDisplayName() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uuu
            Return StringTable.uuv
        End Get
    End Property

    Public ReadOnly Property strFrDomainName() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uus
            Return StringTable.uut
        End Get
    End Property

    ''' <summary>
    ''' The domain and forest labels come in name/state pairs: uus/uut, uuq/uur, uuo/uup and
    ''' uum/uun. All four are localised, each through its own two entries, so no label derives from
    ''' another.
    ''' </summary>
    Public ReadOnly Property strFrDomainState() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uuq
            Return StringTable.uur
        End Get
    End Property

    Public ReadOnly Property strFrForestName() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uuo
            Return StringTable.uup
        End Get
    End Property

    Public ReadOnly Property strFrForestState() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uum
            Return StringTable.uun
        End Get
    End Property

    Public ReadOnly Property strFrManager() As String
        Get
            ' The same entry is used for both languages. strFrManagedBy just below has separate
            ' Dutch and English entries.
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ttz
            Return StringTable.ttz
        End Get
    End Property

    ''' <summary>
    ''' uuk and uul are this label's own pair. strFrManagedObjects further down uses uoa/uob, so the
    ''' managed-by and managed-objects headers can be reworded separately.
    ''' </summary>
    Public ReadOnly Property strFrManagedBy() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uuk
            Return StringTable.uul
        End Get
    End Property

    Public ReadOnly Property strFrObjectSID() As String
        Get
            ' Identical in both languages. strFrSIDHistory further down has separate entries, so
            ' the two SID labels are not handled alike.
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.tug
            Return StringTable.tug
        End Get
    End Property

    Public ReadOnly Property strFrSid() As String
        Get
            ' Both branches return uuj, so the text never depends on IsDutchAD.
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uuj
            Return StringTable.uuj
        End Get
    End Property

    Public ReadOnly Property strFrObjectGUID() As String
        Get
            ' Identical in both languages, as are strFrObjectSID, strFrSid and strFrSchemaGUID.
            ' strFrRightsGUID below is the exception and has two entries.
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uui
            Return StringTable.uui
        End Get
    End Property

    Public ReadOnly Property strFrSchemaGUID() As String
        Get
            ' Both branches return uuh.
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uuh
            Return StringTable.uuh
        End Get
    End Property

    Public ReadOnly Property strFrRightsGUID() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uuf
            Return StringTable.uug
        End Get
    End Property

    ''' <summary>
    ''' The SID-history label is localised through uud and uue. The SID-history token labels near
    ''' the end of the module use other members, including two ReadText accessors, so none of them
    ''' reuses this text.
    ''' </summary>
    Public ReadOnly Property strFrSIDHistory() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uud
            Return StringTable.uue
        End Get
    End Property

    ''' <summary>
    ''' The Dutch entry uuc lies in the u-run, but the English entry is ttt from a different part of
    ''' the table. uud, the name after uuc, belongs to strFrSIDHistory, so the usual
    ''' neighbouring-name pairing does not hold for this label.
    ''' </summary>
    Public ReadOnly Property strFrOffice() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uuc
            Return StringTable.ttt
        End Get
    End Property

    Public ReadOnly Property strFrEmail() As String
        Get
            ' The same entry serves both languages. strFrEmailAddresses has separate Dutch and
            ' English entries, so the single and plural mail labels can differ in how they are
            ' localised.
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uub
            Return StringTable.uub
        End Get
    End Property

    ''' <summary>
    ''' The pair crosses a letter boundary, from utz to uua. The English member is still the one
    ''' that follows the Dutch member in name order, so this pair does fit the usual pattern.
    ''' </summary>
    Public ReadOnly Property strFrAdState() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.utz
            Return StringTable.uua
        End Get
    End Property

    ''' <summary>
    ''' strFrWebPage (utx/uty) and strFrHomePage further down (ufp/ufq) are separate pairs. Changing
    ''' one page label does not affect the other.
    ''' </summary>
    Public ReadOnly Property strFrWebPage() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.utx
            Return StringTable.uty
        End Get
    End Property

    Public ReadOnly Property strFrFirstName() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.utv
            Return StringTable.utw
        End Get
    End Property

    Public ReadOnly Property strFrInitials() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.utt
            Return StringTable.utu
        End Get
    End Property

    ''' <summary>
    ''' The first name, initials and last name labels each return a whole entry. No full-name text
    ''' is assembled from them here: strFrFullName has its own pair, uml/umm.
    ''' </summary>
    Public ReadOnly Property strFrLastname() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.utr
            Return StringTable.uts
        End Get
    End Property

    ''' <summary>
    ''' The telephone label uses utp/utq, and the home, IP, mobile and pager phone labels near the
    ''' end each have their own pairs. The fax label is the one phone label that stays the same in
    ''' both languages.
    ''' </summary>
    Public ReadOnly Property strFrTelephoneNumber() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.utp
            Return StringTable.utq
        End Get
    End Property

    Public ReadOnly Property strFrStreetAddress() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.utn
            Return StringTable.uto
        End Get
    End Property

    ''' <summary>
    ''' strFrStreetAddress (utn/uto) and strFrStreet (utl/utm) are distinct labels with distinct
    ''' entries. A change to one leaves the other header as it was.
    ''' </summary>
    Public ReadOnly Property strFrStreet() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.utl
            Return StringTable.utm
        End Get
    End Property

    Public ReadOnly Property strFrPOBox() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.utj
            Return StringTable.utk
        End Get
    End Property

    Public ReadOnly Property strFrCity() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uth
            Return StringTable.uti
        End Get
    End Property

    Public ReadOnly Property strFrZippostalCode() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.utf
            Return StringTable.utg
        End Get
    End Property

    ''' <summary>
    ''' strFrZippostalCode (utf/utg) and strFrPostalCode (utd/ute) are separate pairs. A view
    ''' showing both headers can word them differently.
    ''' </summary>
    Public ReadOnly Property strFrPostalCode() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.utd
            Return StringTable.ute
        End Get
    End Property

    Public ReadOnly Property strFrStateprovince() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.utb
            Return StringTable.utc
        End Get
    End Property

    Public ReadOnly Property strFrCountry() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.usz
            Return StringTable.uta
        End Get
    End Property

    ''' <summary>
    ''' The profile path label uses usx/usy, and the logon-script label below it shares a single
    ''' entry across both languages. Both are returned whole, with no prefix property involved.
    ''' </summary>
    Public ReadOnly Property strFrProfilepath() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.usx
            Return StringTable.usy
        End Get
    End Property

    Public ReadOnly Property strFrLogonscript() As String
        Get
            ' The logon-script label is shared by both languages, while the neighbouring profile
            ' and home-drive labels each have two entries.
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.usw
            Return StringTable.usw
        End Get
    End Property

    Public ReadOnly Property strFrHomeDrive() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.usu
            Return StringTable.usv
        End Get
    End Property

    ''' <summary>
    ''' The profile size, server, local path, share name and share rights labels each use one whole
    ''' entry per language. Unlike the home-drive size, server, local path and share name labels
    ''' further down, none of them carries a strFrHomeDirectory prefix.
    ''' </summary>
    Public ReadOnly Property strFrProfileSize() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uss
            Return StringTable.ust
        End Get
    End Property

    Public ReadOnly Property strFrProfileServer() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.usq
            Return StringTable.usr
        End Get
    End Property

    Public ReadOnly Property strFrProfileLocalPath() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uso
            Return StringTable.usp
        End Get
    End Property

    Public ReadOnly Property strFrProfileShareName() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.usm
            Return StringTable.usn
        End Get
    End Property

    Public ReadOnly Property strFrProfileShareRights() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.usk
            Return StringTable.usl
        End Get
    End Property

    ''' <summary>
    ''' With IsDutchAD true throughout, strFrHomeDirectory returns uqt, so this getter gives uqt
    ''' immediately followed by usi. With the flag false it gives usj and never calls
    ''' strFrHomeDirectory.
    ''' </summary>
    Public ReadOnly Property strFrHomeDriveSize() As String
        Get
            ' The Dutch label is built as strFrHomeDirectory followed by this entry, while the
            ' English label is one whole entry. Editing the Dutch text of strFrHomeDirectory
            ' therefore changes this label and every other home-drive label that uses the same
            ' prefix. The two parts are joined with nothing in between, so any space belongs in
            ' one of the two entries. strFrHomeDirectory reads IsDutchAD again, so the prefix is
            ' Dutch only if the flag is still true on that second read.
            If Helpers.AppHelper.IsDutchAD Then Return strFrHomeDirectory & StringTable.usi
            Return StringTable.usj
        End Get
    End Property

    Public ReadOnly Property strFrHomeDriveServer() As String
        Get
            ' Built the same way as strFrHomeDriveSize: strFrHomeDirectory followed by a suffix
            ' entry for Dutch, one entry for English. The suffix has to read correctly when placed
            ' straight after that prefix, because nothing is inserted between them.
            If Helpers.AppHelper.IsDutchAD Then Return strFrHomeDirectory & StringTable.usg
            Return StringTable.ush
        End Get
    End Property

    Public ReadOnly Property strFrHomeDriveLocalPath() As String
        Get
            ' Dutch is prefix plus suffix and English is a single entry. Changing either Dutch
            ' half shows up directly in the joined text, and also in the other labels that share
            ' the prefix.
            If Helpers.AppHelper.IsDutchAD Then Return strFrHomeDirectory & StringTable.use
            Return StringTable.usf
        End Get
    End Property

    Public ReadOnly Property strFrHomeDriveShareName() As String
        Get
            ' The Dutch form uses the strFrHomeDirectory prefix like the labels above it.
            If Helpers.AppHelper.IsDutchAD Then Return strFrHomeDirectory & StringTable.usd
            ' tzs is also the English entry for strFrHomeDirShareName, so editing tzs renames both
            ' labels at once.
            Return StringTable.tzs
        End Get
    End Property

    Public ReadOnly Property strFrHomeDriveIsSharedasUsername() As String
        Get
            ' The Dutch text is the strFrHomeDirectory prefix plus this entry. The profile
            ' counterpart, strFrProfileIsSharedasUsername, builds its Dutch text differently.
            If Helpers.AppHelper.IsDutchAD Then Return strFrHomeDirectory & StringTable.usb
            Return StringTable.usc
        End Get
    End Property

    Public ReadOnly Property strFrHomeDriveIsSharedasDirectoryName() As String
        Get
            ' The Dutch text is the prefix plus a suffix entry, in the same shape as the
            ' shared-as-username label above.
            If Helpers.AppHelper.IsDutchAD Then Return strFrHomeDirectory & StringTable.urz
            Return StringTable.usa
        End Get
    End Property

    ''' <summary>
    ''' Unlike strFrHomeDriveIsSharedasUsername, the Dutch form here is a single entry with no
    ''' strFrHomeDirectory prefix. The other profile share labels that follow are built the same
    ''' way.
    ''' </summary>
    Public ReadOnly Property strFrProfileIsSharedasUsername() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.urx
            Return StringTable.ury
        End Get
    End Property

    Public ReadOnly Property strFrProfileIsSharedasDirectoryName() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.urv
            Return StringTable.urw
        End Get
    End Property

    Public ReadOnly Property strFrHomeDirectoryOtherShares() As String
        Get
            ' The Dutch text is the strFrHomeDirectory prefix plus this entry.
            ' strFrProfileOtherShares uses a single entry with no prefix, so the two labels are
            ' not built symmetrically.
            If Helpers.AppHelper.IsDutchAD Then Return strFrHomeDirectory & StringTable.urt
            Return StringTable.uru
        End Get
    End Property

    Public ReadOnly Property strFrHomeDirectoryAllShares() As String
        Get
            ' The Dutch text is the prefix plus this entry, and strFrProfileAllShares again uses a
            ' single entry. Changing one does not carry over to the other.
            If Helpers.AppHelper.IsDutchAD Then Return strFrHomeDirectory & StringTable.urr
            Return StringTable.urs
        End Get
    End Property

    Public ReadOnly Property strFrProfileAllShares() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.urp
            Return StringTable.urq
        End Get
    End Property

    Public ReadOnly Property strFrHomeDirectoryNameexistsasShare() As String
        Get
            ' This is the last of the nine home-drive labels whose Dutch text begins with
            ' strFrHomeDirectory. Its profile twin, strFrProfileNameexistsasShare, uses a single
            ' entry.
            If Helpers.AppHelper.IsDutchAD Then Return strFrHomeDirectory & StringTable.urn
            Return StringTable.uro
        End Get
    End Property

    ''' <summary>
    ''' The profile other-shares and name-exists-as-share labels are single entries in both
    ''' languages: url/urm and urj/urk. Their home-drive twins above add the strFrHomeDirectory
    ''' prefix in Dutch.
    ''' </summary>
    Public ReadOnly Property strFrProfileOtherShares() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.url
            Return StringTable.urm
        End Get
    End Property

    Public ReadOnly Property strFrProfileNameexistsasShare() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.urj
            Return StringTable.urk
        End Get
    End Property

    ''' <summary>
    ''' The home-drive share comment, allow-maximum, maximum-allowed and rights labels use single
    ''' entries in both languages. None of them carries the strFrHomeDirectory prefix used by the
    ''' home-drive labels above.
    ''' </summary>
    Public ReadOnly Property strFrHomeDriveShareComment() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.urh
            Return StringTable.uri
        End Get
    End Property

    Public ReadOnly Property strFrHomeDriveShareAllowMaximum() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.urf
            Return StringTable.urg
        End Get
    End Property

    Public ReadOnly Property strFrHomeDriveShareMaximumAllowed() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.urd
            Return StringTable.ure
        End Get
    End Property

    ''' <summary>
    ''' The three profile share labels here (comment, allow-maximum and maximum-allowed) mirror the
    ''' home-drive ones above. Each uses a whole entry per language, with no prefix and no shared
    ''' members.
    ''' </summary>
    Public ReadOnly Property strFrProfileShareComment() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.urb
            Return StringTable.urc
        End Get
    End Property

    Public ReadOnly Property strFrProfileShareAllowMaximum() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uqz
            Return StringTable.ura
        End Get
    End Property

    Public ReadOnly Property strFrProfileShareMaximumAllowed() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uqx
            Return StringTable.uqy
        End Get
    End Property

    Public ReadOnly Property strFrHomeDriveShareRights() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uqv
            Return StringTable.uqw
        End Get
    End Property

    ''' <summary>
    ''' The Dutch text of this property is also the leading part of nine other Dutch labels in this
    ''' module. Those are size, server, local path, share name, the two shared-as labels, other
    ''' shares, all shares and name-exists-as-share. A change here changes all of them. Declaration
    ''' order does not matter in VB, which is why the earlier properties can call this one.
    ''' </summary>
    Public ReadOnly Property strFrHomeDirectory() As String
        Get
            ' This Dutch branch feeds every composed Dutch home-drive label. For example,
            ' strFrHomeDriveServer then yields uqt followed directly by usg. Because the English
            ' branch returns uqu, and no English label calls this property, changing uqu affects
            ' only this label.
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uqt
            Return StringTable.uqu
        End Get
    End Property

    Public ReadOnly Property strFrTitle() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uqr
            Return StringTable.uqs
        End Get
    End Property

    Public ReadOnly Property strFrDepartment() As String
        Get
            ' Both branches read the same slice, so the department label stays fixed. strFrCompany
            ' below uses a Dutch entry and a different English slice.
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.GetSlice61532Len20
            Return StringTable.GetSlice61532Len20
        End Get
    End Property

    ''' <summary>
    ''' The Dutch text is uqq, but the English text comes from a slice accessor. uqr, the name after
    ''' uqq, is the Dutch entry of strFrTitle, so the English company wording is edited in the slice
    ''' accessor.
    ''' </summary>
    Public ReadOnly Property strFrCompany() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uqq
            Return StringTable.GetSlice60684Len14
        End Get
    End Property

    Public ReadOnly Property strFrDNSHostName() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uqo
            Return StringTable.uqp
        End Get
    End Property

    ''' <summary>
    ''' The UPN suffixes label (uqm/uqn) is separate from strFrUserLogonNameSuffix (uvi/uvj). The
    ''' two suffix headers therefore do not share wording.
    ''' </summary>
    Public ReadOnly Property strFrUPNSuffixes() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uqm
            Return StringTable.uqn
        End Get
    End Property

    ''' <summary>
    ''' The operating-system pair nel/nem comes from outside the u-run but keeps the
    ''' Dutch-then-English name order. It is unrelated to the OS version and service-pack labels,
    ''' which use other members.
    ''' </summary>
    Public ReadOnly Property strFrOperatingSystem() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.nel
            Return StringTable.nem
        End Get
    End Property

    ''' <summary>
    ''' uql is the Dutch entry, but the English text is niu, not the neighbouring member. uqk is the
    ''' English service-pack entry in strFrOSServicepack, so editing uqk would rename the
    ''' service-pack label, not this one.
    ''' </summary>
    Public ReadOnly Property strFrOSVersion() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uql
            Return StringTable.niu
        End Get
    End Property

    Public ReadOnly Property strFrOSServicepack() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uqj
            Return StringTable.uqk
        End Get
    End Property

    Public ReadOnly Property strFrLocation() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.tue
            Return StringTable.tuf
        End Get
    End Property

    ''' <summary>
    ''' The printer name uses uqh/uqi, but strFrPrintServer shares one member across both languages.
    ''' The print-share name label further down has yet another pair, ufj/ufk.
    ''' </summary>
    Public ReadOnly Property strFrPrinterName() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uqh
            Return StringTable.uqi
        End Get
    End Property

    Public ReadOnly Property strFrPrintServer() As String
        Get
            ' The same entry serves both languages. strFrPrinterName above has separate Dutch and
            ' English entries.
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uqg
            Return StringTable.uqg
        End Get
    End Property

    Public ReadOnly Property strFrPrinterUNCpad() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uqe
            Return StringTable.uqf
        End Get
    End Property

    Public ReadOnly Property strFrLastKnownParent() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uqc
            Return StringTable.uqd
        End Get
    End Property

    ''' <summary>
    ''' The port name and print language labels follow the usual pattern. strFrPrintCollate,
    ''' strFrKeepPrintedJobs and strFrDuplexSupported further down belong to the same printer group
    ''' but sit much later in the module.
    ''' </summary>
    Public ReadOnly Property strFrPortName() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uqa
            Return StringTable.uqb
        End Get
    End Property

    Public ReadOnly Property strFrPrintLanguage() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.upy
            Return StringTable.upz
        End Get
    End Property

#Region "DCPROMO"

    ''' <summary>
    ''' Three domain-name labels are grouped here: the flat name, the NetBios name and the DNS name,
    ''' each with its own pair. strFrDomainName near the top is a fourth, separate pair, so none of
    ''' these headers reuses its text.
    ''' </summary>
    Public ReadOnly Property strFrFlatName() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.upw
            Return StringTable.upx
        End Get
    End Property

    Public ReadOnly Property strFrDomainNetBiosName() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.upu
            Return StringTable.upv
        End Get
    End Property

    Public ReadOnly Property strFrDomainDNSName() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ups
            Return StringTable.upt
        End Get
    End Property

#End Region

#Region "Restore Deleted AD Object"

    ''' <summary>
    ''' #Region only affects folding in the editor. These six properties are shared module members
    ''' like every other, reached without any region name, and moving them out of the region changes
    ''' nothing at run time.
    ''' </summary>
    Public ReadOnly Property strFrDeleteObject() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.upq
            Return StringTable.upr
        End Get
    End Property

    Public ReadOnly Property strFrRestoreObject() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.upo
            Return StringTable.upp
        End Get
    End Property

    Public ReadOnly Property strFrExcludeColumn() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.upm
            Return StringTable.upn
        End Get
    End Property

    ''' <summary>
    ''' The pair twz/txa crosses from z to a but keeps the Dutch-then-English order. It is separate
    ''' from strFrDeleteObject and strFrIsDeleted, so the three deletion-related headers are
    ''' reworded independently.
    ''' </summary>
    Public ReadOnly Property strFrDeletedObject() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.twz
            Return StringTable.txa
        End Get
    End Property

    Public ReadOnly Property strFrAllowedAttributes() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.upk
            Return StringTable.upl
        End Get
    End Property

    ''' <summary>
    ''' The effective-allowed label is its own pair, upi/upj. It does not append text to
    ''' strFrAllowedAttributes, so the two headers may differ in more than one word.
    ''' </summary>
    Public ReadOnly Property strFrEffectiveAllowedAttributes() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.upi
            Return StringTable.upj
        End Get
    End Property

#End Region

    Public ReadOnly Property strFrSourceAccount() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.upg
            Return StringTable.uph
        End Get
    End Property

    Public ReadOnly Property strFrSourceDomain() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.upe
            Return StringTable.upf
        End Get
    End Property

    ''' <summary>
    ''' The country short-code and country-code labels (upc/upd and upa/upb) are separate from
    ''' strFrCountry (usz/uta). Each is localised on its own.
    ''' </summary>
    Public ReadOnly Property strFrCountryShortCode() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.upc
            Return StringTable.upd
        End Get
    End Property

    Public ReadOnly Property strFrCountryCode() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.upa
            Return StringTable.upb
        End Get
    End Property

    Public ReadOnly Property strFrFromDomain() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uoy
            Return StringTable.uoz
        End Get
    End Property

    Public ReadOnly Property strFrreplPropertyMetaData() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uow
            Return StringTable.uox
        End Get
    End Property

    ''' <summary>
    ''' The GroupMemberships, SecGroupMemberships, DisGroupMemberships, GroupMembers and
    ''' GroupMembersInclude labels each have an AsNumber companion with its own pair, ten properties
    ''' in total. No AsNumber text is built from its list label, so the two must be edited
    ''' separately to keep them consistent.
    ''' </summary>
    Public ReadOnly Property strFrEffectiveGroupMemberships() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uou
            Return StringTable.uov
        End Get
    End Property

    Public ReadOnly Property strFrEffectiveGroupMembershipsAsNumber() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uos
            Return StringTable.uot
        End Get
    End Property

    Public ReadOnly Property strFrEffectiveSecGroupMemberships() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uoq
            Return StringTable.uor
        End Get
    End Property

    Public ReadOnly Property strFrEffectiveSecGroupMembershipsAsNumber() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uoo
            Return StringTable.uop
        End Get
    End Property

    Public ReadOnly Property strFrEffectiveDisGroupMemberships() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uom
            Return StringTable.uon
        End Get
    End Property

    Public ReadOnly Property strFrEffectiveDisGroupMembershipsAsNumber() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uok
            Return StringTable.uol
        End Get
    End Property

    Public ReadOnly Property strFrEffectiveGroupMembers() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uoi
            Return StringTable.uoj
        End Get
    End Property

    Public ReadOnly Property strFrEffectiveGroupMembersAsNumber() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uog
            Return StringTable.uoh
        End Get
    End Property

    Public ReadOnly Property strFrEffectiveGroupMembersInclude() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uoe
            Return StringTable.uof
        End Get
    End Property

    Public ReadOnly Property strFrEffectiveGroupMembersIncludeAsNumber() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uoc
            Return StringTable.uod
        End Get
    End Property

    Public ReadOnly Property strFrManagedObjects() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uoa
            Return StringTable.uob
        End Get
    End Property

    ''' <summary>
    ''' The currently-logged-on label (uny/unz) and strFrLoggedonlasttoServer further down (ubt/ubu)
    ''' are independent pairs. They can be reworded separately.
    ''' </summary>
    Public ReadOnly Property strFrCurrentlyLoggedon() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uny
            Return StringTable.unz
        End Get
    End Property

    Public ReadOnly Property strFrDataObtainedFrom() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.unw
            Return StringTable.unx
        End Get
    End Property

    Public ReadOnly Property strFrServicePrincipalName() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.unu
            Return StringTable.unv
        End Get
    End Property

    Public ReadOnly Property strFrObjectCategory() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uns
            Return StringTable.unt
        End Get
    End Property

    ''' <summary>
    ''' The infrastructure, RID and PDC role-owner labels are three consecutive pairs: unq/unr,
    ''' uno/unp and unm/unn. A fourth role label added here would need its own pair, because the
    ''' neighbouring names are already used.
    ''' </summary>
    Public ReadOnly Property strFrInfrastructureRoleOwner() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.unq
            Return StringTable.unr
        End Get
    End Property

    Public ReadOnly Property strFrRIDRoleOwner() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uno
            Return StringTable.unp
        End Get
    End Property

    Public ReadOnly Property strFrPDCRoleOwner() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.unm
            Return StringTable.unn
        End Get
    End Property

    Public ReadOnly Property strFrEmployeeID() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.unk
            Return StringTable.unl
        End Get
    End Property

    Public ReadOnly Property strFrIsCriticalSystemObject() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uni
            Return StringTable.unj
        End Get
    End Property

    ''' <summary>
    ''' The account-option labels from password-never-expires through locked-out each have two
    ''' entries. strFrUserAccountControl among them is its own pair, so its header does not combine
    ''' or reuse the individual option labels.
    ''' </summary>
    Public ReadOnly Property strFrPasswordneverexpires() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ung
            Return StringTable.unh
        End Get
    End Property

    Public ReadOnly Property strFrUserAccountControl() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.une
            Return StringTable.unf
        End Get
    End Property

    Public ReadOnly Property strFrSmartcardisrequiredforinteractivelogon() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.unc
            Return StringTable.und
        End Get
    End Property

    Public ReadOnly Property strFrAccountissensitiveandcannotbedelegated() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.una
            Return StringTable.unb
        End Get
    End Property

    Public ReadOnly Property strFrUseDESencryptiontypesforthisaccount() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.umy
            Return StringTable.umz
        End Get
    End Property

    Public ReadOnly Property strFrDonotrequirekerberospreauthentication() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.umw
            Return StringTable.umx
        End Get
    End Property

    Public ReadOnly Property strFrLockedout() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.umu
            Return StringTable.umv
        End Get
    End Property

    Public ReadOnly Property strFrPrintCollate() As String
        Get
            ' Both branches return umt. The keep-printed-jobs and duplex labels that follow have
            ' their own Dutch forms.
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.umt
            Return StringTable.umt
        End Get
    End Property

    Public ReadOnly Property strFrKeepPrintedJobs() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.umr
            Return StringTable.ums
        End Get
    End Property

    Public ReadOnly Property strFrDuplexSupported() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ump
            Return StringTable.umq
        End Get
    End Property

    Public ReadOnly Property strFrIsDeleted() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.umn
            Return StringTable.umo
        End Get
    End Property

    ''' <summary>
    ''' The full-name label (uml/umm) is not built from the first-name and last-name properties.
    ''' Editing those entries leaves this header unchanged.
    ''' </summary>
    Public ReadOnly Property strFrFullName() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uml
            Return StringTable.umm
        End Get
    End Property

    Public ReadOnly Property strFrPasswordRequired() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.umj
            Return StringTable.umk
        End Get
    End Property

    Public ReadOnly Property strFrLastLogon() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.umh
            Return StringTable.umi
        End Get
    End Property

    Public ReadOnly Property strFrLastLogonTimeStamp() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.umf
            Return StringTable.umg
        End Get
    End Property

    ''' <summary>
    ''' The both-logons label has its own pair, umd/ume, and is not the last-logon and
    ''' last-logon-timestamp labels joined together. A change to either of those headers does not
    ''' carry over to it.
    ''' </summary>
    Public ReadOnly Property strFrBothLogons() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.umd
            Return StringTable.ume
        End Get
    End Property

    Public ReadOnly Property strFrWhenChanged() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.umb
            Return StringTable.umc
        End Get
    End Property

    Public ReadOnly Property strFrWhenCreated() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ulz
            Return StringTable.uma
        End Get
    End Property

    Public ReadOnly Property strFrLockoutTime() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ulx
            Return StringTable.uly
        End Get
    End Property

    Public ReadOnly Property strFrAccountExpires() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ulv
            Return StringTable.ulw
        End Get
    End Property

    Public ReadOnly Property strFrPasswordLastSet() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ult
            Return StringTable.ulu
        End Get
    End Property

    ''' <summary>
    ''' The current and original update-sequence-number labels are separate pairs, ulr/uls and
    ''' ulp/ulq. They share no text, so wording common to both must be kept alike by hand.
    ''' </summary>
    Public ReadOnly Property strFrUpdateSequenceNumberCurrent() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ulr
            Return StringTable.uls
        End Get
    End Property

    Public ReadOnly Property strFrUpdateSequenceNumberOriginal() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ulp
            Return StringTable.ulq
        End Get
    End Property

    Public ReadOnly Property strFrBadPasswordTime() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uln
            Return StringTable.ulo
        End Get
    End Property

    Public ReadOnly Property strFrSamAccountType() As String
        Get
            ' The same entry is used for Dutch and English, while strFrSamAccountName has separate
            ' ones.
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ulm
            Return StringTable.ulm
        End Get
    End Property

    Public ReadOnly Property strFrBadPasswordCount() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ulk
            Return StringTable.ull
        End Get
    End Property

    ''' <summary>
    ''' The primary group and primary group token labels use uli/ulj and ulg/ulh. Neither is derived
    ''' from the other.
    ''' </summary>
    Public ReadOnly Property strFrPrimaryGroup() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uli
            Return StringTable.ulj
        End Get
    End Property

    Public ReadOnly Property strFrPrimaryGroupToken() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ulg
            Return StringTable.ulh
        End Get
    End Property

    Public ReadOnly Property strFrNTMixedDomain() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ule
            Return StringTable.ulf
        End Get
    End Property

    Public ReadOnly Property strFrWellKnownObjects() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ulc
            Return StringTable.uld
        End Get
    End Property

    ''' <summary>
    ''' The minimal password length label sits apart from the password history, lockout attempts and
    ''' lockout duration labels further down. All four have independent pairs.
    ''' </summary>
    Public ReadOnly Property strFrMinimalPasswordLength() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ula
            Return StringTable.ulb
        End Get
    End Property

    Public ReadOnly Property strFrmsNPAllowDialin() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uky
            Return StringTable.ukz
        End Get
    End Property

    Public ReadOnly Property strFrMailboxLocation() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ukw
            Return StringTable.ukx
        End Get
    End Property

    Public ReadOnly Property strFrMessageTransferAgent() As String
        Get
            ' This label and the two Exchange server labels below each return one entry for both
            ' languages.
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ukv
            Return StringTable.ukv
        End Get
    End Property

    Public ReadOnly Property strFrExchangeHomeServer() As String
        Get
            ' Both branches return uku.
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uku
            Return StringTable.uku
        End Get
    End Property

    Public ReadOnly Property strFrExchangeServer() As String
        Get
            ' Both branches return ukt.
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ukt
            Return StringTable.ukt
        End Get
    End Property

    ''' <summary>
    ''' The hide-from-address-lists label (ukr/uks) and strFrShowinAddressBook (ukm/ukn) are
    ''' separate pairs. Their wording is not linked even though they concern related settings.
    ''' </summary>
    Public ReadOnly Property strFrHideFromAddressLists() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ukr
            Return StringTable.uks
        End Get
    End Property

    Public ReadOnly Property strFrAlias() As String
        Get
            ' The alias label is the same in both languages. strFrSimpledisplayname below has two
            ' entries.
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ukq
            Return StringTable.ukq
        End Get
    End Property

    Public ReadOnly Property strFrSimpledisplayname() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uko
            Return StringTable.ukp
        End Get
    End Property

    Public ReadOnly Property strFrShowinAddressBook() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ukm
            Return StringTable.ukn
        End Get
    End Property

    ''' <summary>
    ''' The plural mail label uses tfj and tfk from outside the u-run, in the usual
    ''' Dutch-then-English order. strFrEmail, by contrast, returns uub for both languages.
    ''' </summary>
    Public ReadOnly Property strFrEmailAddresses() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.tfj
            Return StringTable.tfk
        End Get
    End Property

    Public ReadOnly Property strFrLegacyExchangeDistinguishedname() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ukk
            Return StringTable.ukl
        End Get
    End Property

    Public ReadOnly Property strFrMapiRecipient() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uki
            Return StringTable.ukj
        End Get
    End Property

    Public ReadOnly Property strFrPrimaryX400Address() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ukg
            Return StringTable.ukh
        End Get
    End Property

    Public ReadOnly Property strFrOtherX400Addresses() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uke
            Return StringTable.ukf
        End Get
    End Property

    Public ReadOnly Property strFrSendoutofofficemessagestoorginator() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ukc
            Return StringTable.ukd
        End Get
    End Property

    Public ReadOnly Property strFrReporttoowner() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uka
            Return StringTable.ukb
        End Get
    End Property

    Public ReadOnly Property strFrReporttooriginator() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ujy
            Return StringTable.ujz
        End Get
    End Property

    Public ReadOnly Property strFrExpansionservername() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ujw
            Return StringTable.ujx
        End Get
    End Property

    Public ReadOnly Property strFrTargetAddress() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uju
            Return StringTable.ujv
        End Get
    End Property

    ''' <summary>
    ''' The Dutch entry ujt is in the u-run, but the English entry is tbw elsewhere in the table.
    ''' ujs, the name before ujt, is the English entry of
    ''' strFrAcceptmessagesfromauthenticatedusersonly.
    ''' </summary>
    Public ReadOnly Property strFrSendingmessagesize() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ujt
            Return StringTable.tbw
        End Get
    End Property

    ''' <summary>
    ''' Both members, tbq and tbr, lie outside the u-run, whereas the sending-size label above takes
    ''' its Dutch text from the run. The two size labels are therefore stored asymmetrically and
    ''' edited in different places.
    ''' </summary>
    Public ReadOnly Property strFrReceivingmessagesize() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.tbq
            Return StringTable.tbr
        End Get
    End Property

    Public ReadOnly Property strFrAcceptmessagesfromauthenticatedusersonly() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ujr
            Return StringTable.ujs
        End Get
    End Property

    Public ReadOnly Property strFrAcceptmessagesonlyfrom() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ujp
            Return StringTable.ujq
        End Get
    End Property

    ''' <summary>
    ''' The three accept-messages labels are consecutive pairs, ujr/ujs down to ujn/ujo. Each is
    ''' returned whole, so shared wording between them is repeated in each entry rather than taken
    ''' from one place.
    ''' </summary>
    Public ReadOnly Property strFrAcceptmessagesfromeveryoneexcept() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ujn
            Return StringTable.ujo
        End Get
    End Property

    Public ReadOnly Property strFrSendonbehalf() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ujl
            Return StringTable.ujm
        End Get
    End Property

    Public ReadOnly Property strFrForwardingAddress() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ujj
            Return StringTable.ujk
        End Get
    End Property

    Public ReadOnly Property strFrDeliverandRedirect() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ujh
            Return StringTable.uji
        End Get
    End Property

    Public ReadOnly Property strFrRecipientLimit() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ujf
            Return StringTable.ujg
        End Get
    End Property

    Public ReadOnly Property strFrUsemailboxstoredefaults() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ujd
            Return StringTable.uje
        End Get
    End Property

    ''' <summary>
    ''' The storage-limit and deleted-item labels each return one stored entry as it stands. Any
    ''' unit or wording that appears in a header comes only from the entry text, since no getter
    ''' here appends anything.
    ''' </summary>
    Public ReadOnly Property strFrProhibitsendandreceiveatKB() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ujb
            Return StringTable.ujc
        End Get
    End Property

    Public ReadOnly Property strFrIssuewarningatKB() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uiz
            Return StringTable.uja
        End Get
    End Property

    Public ReadOnly Property strFrProhibitsendatKB() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uix
            Return StringTable.uiy
        End Get
    End Property

    Public ReadOnly Property strFrDeleteditemretention() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uiv
            Return StringTable.uiw
        End Get
    End Property

    Public ReadOnly Property strFrKeepdeleteditemsfordays() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uit
            Return StringTable.uiu
        End Get
    End Property

    ''' <summary>
    ''' The msExch labels from here down each use two entries, apart from strFrmsExchMailboxGuid,
    ''' which shares one. The responsible-MTA and BL variants are separate pairs, uik/uil and
    ''' uim/uin.
    ''' </summary>
    Public ReadOnly Property strFrmsexchVersion() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uir
            Return StringTable.uis
        End Get
    End Property

    Public ReadOnly Property strFrmsExchMailboxGuid() As String
        Get
            ' The mailbox GUID label is shared by both languages, while the other msExch labels
            ' around it have separate entries.
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uiq
            Return StringTable.uiq
        End Get
    End Property

    Public ReadOnly Property strFrmsExchOwningServer() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uio
            Return StringTable.uip
        End Get
    End Property

    Public ReadOnly Property strFrmsExchResponsibleMTAServerBL() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uim
            Return StringTable.uin
        End Get
    End Property

    Public ReadOnly Property strFrmsExchResponsibleMTAServer() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uik
            Return StringTable.uil
        End Get
    End Property

    Public ReadOnly Property strFrmsExchUserAccountControl() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uii
            Return StringTable.uij
        End Get
    End Property

    Public ReadOnly Property strFrmsExchRecipientTypeDetails() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uig
            Return StringTable.uih
        End Get
    End Property

    Public ReadOnly Property strFrmsExchPoliciesIncluded() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uie
            Return StringTable.uif
        End Get
    End Property

    ''' <summary>
    ''' The policy order (uic/uid), policies-included (uie/uif) and policy option list (uhz/uia)
    ''' labels are independent pairs. The option-list pair crosses from uhz to uia but keeps the
    ''' usual name order.
    ''' </summary>
    Public ReadOnly Property strFrmsExchPolicyOrder() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uic
            Return StringTable.uid
        End Get
    End Property

    Public ReadOnly Property strFrGatewayProxy() As String
        Get
            ' Both branches return uib.
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uib
            Return StringTable.uib
        End Get
    End Property

    Public ReadOnly Property strFrmsExchPolicyOptionList() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uhz
            Return StringTable.uia
        End Get
    End Property

    Public ReadOnly Property strFrmsExchRecipientDisplayType() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uhx
            Return StringTable.uhy
        End Get
    End Property

    Public ReadOnly Property strFrmsExchDynamicDLBaseDN() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uhv
            Return StringTable.uhw
        End Get
    End Property

    Public ReadOnly Property strFrmsExchDynamicDLFilter() As String
        Get
            ' The filter label is identical in both languages, while strFrmsExchDynamicDLBaseDN
            ' and strFrmsExchQueryFilter have separate entries.
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uhu
            Return StringTable.uhu
        End Get
    End Property

    Public ReadOnly Property strFrDynListRecipients() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uhs
            Return StringTable.uht
        End Get
    End Property

    Public ReadOnly Property strFrmsExchQueryFilter() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uhq
            Return StringTable.uhr
        End Get
    End Property

    Public ReadOnly Property strFrmsExchQueryFilterMetadata() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uho
            Return StringTable.uhp
        End Get
    End Property

    ''' <summary>
    ''' Fifteen numbered extension-attribute properties follow, each with its own Dutch and English
    ''' entry. Because the entry names run in steps of two, the number in a property name and its
    ''' pair of entries have to stay matched when a property is added or moved.
    ''' </summary>
    Public ReadOnly Property strFrextensionAttribute1() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uhm
            Return StringTable.uhn
        End Get
    End Property

    Public ReadOnly Property strFrextensionAttribute2() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uhk
            Return StringTable.uhl
        End Get
    End Property

    Public ReadOnly Property strFrextensionAttribute3() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uhi
            Return StringTable.uhj
        End Get
    End Property

    Public ReadOnly Property strFrextensionAttribute4() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uhg
            Return StringTable.uhh
        End Get
    End Property

    Public ReadOnly Property strFrextensionAttribute5() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uhe
            Return StringTable.uhf
        End Get
    End Property

    Public ReadOnly Property strFrextensionAttribute6() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uhc
            Return StringTable.uhd
        End Get
    End Property

    Public ReadOnly Property strFrextensionAttribute7() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uha
            Return StringTable.uhb
        End Get
    End Property

    ''' <summary>
    ''' Between attribute 7 (uha, uhb) and attribute 8 (ugy, ugz) the names wrap from uh- to ug-.
    ''' This is the only point in the fifteen where the step of two crosses a letter boundary.
    ''' </summary>
    Public ReadOnly Property strFrextensionAttribute8() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ugy
            Return StringTable.ugz
        End Get
    End Property

    Public ReadOnly Property strFrextensionAttribute9() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ugw
            Return StringTable.ugx
        End Get
    End Property

    Public ReadOnly Property strFrextensionAttribute10() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ugu
            Return StringTable.ugv
        End Get
    End Property

    Public ReadOnly Property strFrextensionAttribute11() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ugs
            Return StringTable.ugt
        End Get
    End Property

    Public ReadOnly Property strFrextensionAttribute12() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ugq
            Return StringTable.ugr
        End Get
    End Property

    Public ReadOnly Property strFrextensionAttribute13() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ugo
            Return StringTable.ugp
        End Get
    End Property

    Public ReadOnly Property strFrextensionAttribute14() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ugm
            Return StringTable.ugn
        End Get
    End Property

    ''' <summary>
    ''' Attribute 15 uses ugk and ugl. The next pair in the descending sequence, ugi and ugj,
    ''' already belongs to strFrAdministrativeOrganization, so the names after this block are taken.
    ''' </summary>
    Public ReadOnly Property strFrextensionAttribute15() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ugk
            Return StringTable.ugl
        End Get
    End Property

    Public ReadOnly Property strFrAdministrativeOrganization() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ugi
            Return StringTable.ugj
        End Get
    End Property

    Public ReadOnly Property strFrManagerCanUpdate() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ugg
            Return StringTable.ugh
        End Get
    End Property

    Public ReadOnly Property strFrExchangeInternetLocatorService() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uge
            Return StringTable.ugf
        End Get
    End Property

    Public ReadOnly Property strFrntSecurityDescriptor() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ugc
            Return StringTable.ugd
        End Get
    End Property

    ''' <summary>
    ''' The root domain, schema and configuration naming-context labels are three consecutive pairs,
    ''' uga/ugb down to ufw/ufx. Each header is localised on its own.
    ''' </summary>
    Public ReadOnly Property strFrRootDomainNamingContext() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uga
            Return StringTable.ugb
        End Get
    End Property

    Public ReadOnly Property strFrSchemaNamingContext() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ufy
            Return StringTable.ufz
        End Get
    End Property

    Public ReadOnly Property strFrConfigurationNamingContext() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ufw
            Return StringTable.ufx
        End Get
    End Property

    Public ReadOnly Property strFrRadia() As String
        Get
            ' Both branches return ufv, so the text does not depend on IsDutchAD.
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ufv
            Return StringTable.ufv
        End Get
    End Property

    Public ReadOnly Property strFrPassword() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uft
            Return StringTable.ufu
        End Get
    End Property

    ''' <summary>
    ''' The re-enter-password label (ufr/ufs) does not extend strFrPassword's text. The two prompts
    ''' are stored whole and edited separately.
    ''' </summary>
    Public ReadOnly Property strFrReEnterPassword() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ufr
            Return StringTable.ufs
        End Get
    End Property

    Public ReadOnly Property strFrHomePage() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ufp
            Return StringTable.ufq
        End Get
    End Property

    ''' <summary>
    ''' The UNC name label (ufn/ufo) is separate from strFrUNCFolderPath (ucj/uck) and
    ''' strFrPrinterUNCpad (uqe/uqf). Three UNC-related headers thus come from three independent
    ''' pairs.
    ''' </summary>
    Public ReadOnly Property strFrUNCName() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ufn
            Return StringTable.ufo
        End Get
    End Property

    Public ReadOnly Property strFrRemoteServername() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ufl
            Return StringTable.ufm
        End Get
    End Property

    Public ReadOnly Property strFrPrintShareName() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ufj
            Return StringTable.ufk
        End Get
    End Property

    Public ReadOnly Property strFrURL() As String
        Get
            ' The URL label is shared by both languages.
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ufi
            Return StringTable.ufi
        End Get
    End Property

    Public ReadOnly Property strFrShortServerName() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ufg
            Return StringTable.ufh
        End Get
    End Property

    Public ReadOnly Property strFrPasswordHistory() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ufe
            Return StringTable.uff
        End Get
    End Property

    Public ReadOnly Property strFrLockoutAttempts() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ufc
            Return StringTable.ufd
        End Get
    End Property

    ''' <summary>
    ''' The password history, lockout attempts and lockout duration labels are three consecutive
    ''' pairs, ufe/uff down to ufa/ufb. All are returned whole with no added text.
    ''' </summary>
    Public ReadOnly Property strFrLockoutDuration() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ufa
            Return StringTable.ufb
        End Get
    End Property

    Public ReadOnly Property strFrDriverName() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uey
            Return StringTable.uez
        End Get
    End Property

    Public ReadOnly Property strFrDriverVersion() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uew
            Return StringTable.uex
        End Get
    End Property

    Public ReadOnly Property strFrPrintMemory() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ueu
            Return StringTable.uev
        End Get
    End Property

    ''' <summary>
    ''' The current user and token parent labels follow the usual pattern, with ues/uet and ueq/uer.
    ''' They stand apart from the SIDs-in-token labels just below.
    ''' </summary>
    Public ReadOnly Property strFrCurrentUser() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ues
            Return StringTable.uet
        End Get
    End Property

    Public ReadOnly Property strFrTokenParent() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ueq
            Return StringTable.uer
        End Get
    End Property

    Public ReadOnly Property strFrSidsInToken() As String
        Get
            ' Identical in both languages, yet the as-sam-account-names and as-number variants
            ' below have their own Dutch forms. Keep this in mind when column headers are expected
            ' to match in style.
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uep
            Return StringTable.uep
        End Get
    End Property

    Public ReadOnly Property strFrSIDsInTokenAsSamAccountNames() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uen
            Return StringTable.ueo
        End Get
    End Property

    Public ReadOnly Property strFrSidsInTokenAsNumber() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uel
            Return StringTable.uem
        End Get
    End Property

    ''' <summary>
    ''' Each language reads its own accessor, so the Dutch and English forms are edited separately.
    ''' </summary>
    Public ReadOnly Property strFrSidHistorySIDsInToken() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ReadText69316Len52
            Return StringTable.ReadText70934Len50
        End Get
    End Property

    Public ReadOnly Property strFrSidHistorySIDsInTokenAsSamAccountNames() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uej
            Return StringTable.uek
        End Get
    End Property

    ''' <summary>
    ''' The SID-history AsNumber label uses plain members ueh and uei, while the base SID-history
    ''' token label above uses two ReadText accessors. The three SID-history token headers are
    ''' therefore stored in two different ways.
    ''' </summary>
    Public ReadOnly Property strFrSidHistorySIDsInTokenAsNumber() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ueh
            Return StringTable.uei
        End Get
    End Property

    Public ReadOnly Property strFrProfileData() As String
        Get
            ' ObjectStateFlags.Indent is put in front in both branches, so this label always
            ' starts with that value. Only the entry after it depends on the directory language,
            ' and its text must read correctly after that leading value.
            If Helpers.AppHelper.IsDutchAD Then Return ObjectStateFlags.Indent & StringTable.uef
            Return ObjectStateFlags.Indent & StringTable.ueg
        End Get
    End Property

    Public ReadOnly Property strFrHomePhone() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ued
            Return StringTable.uee
        End Get
    End Property

    Public ReadOnly Property strFrFax() As String
        Get
            ' Both branches read the same slice, so the fax label does not change with the
            ' language, unlike the other phone labels around it.
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ReadTextSlice97082Len6
            Return StringTable.ReadTextSlice97082Len6
        End Get
    End Property

    Public ReadOnly Property strFrIPPhone() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ueb
            Return StringTable.uec
        End Get
    End Property

    Public ReadOnly Property strFrMobile() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.udz
            Return StringTable.uea
        End Get
    End Property

    Public ReadOnly Property strFrPager() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.udx
            Return StringTable.udy
        End Get
    End Property

    Public ReadOnly Property strFrClassName() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.udv
            Return StringTable.udw
        End Get
    End Property

    ''' <summary>
    ''' The name-or-readable-name and name-or-display-name labels are separate pairs, udt/udu and
    ''' udr/uds. Neither is built from strFrAdName or strFrDisplayName.
    ''' </summary>
    Public ReadOnly Property strFrAdNameorReadableName() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.udt
            Return StringTable.udu
        End Get
    End Property

    Public ReadOnly Property strFrAdNameorDisplayName() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.udr
            Return StringTable.uds
        End Get
    End Property

    Public ReadOnly Property strFrgPCFileSysPath() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.udp
            Return StringTable.udq
        End Get
    End Property

    Public ReadOnly Property strFrLicenseCode() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.udn
            Return StringTable.udo
        End Get
    End Property

    Public ReadOnly Property strFrFolderName() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.udl
            Return StringTable.udm
        End Get
    End Property

    ''' <summary>
    ''' The Dutch text is ngo from outside the u-run, and the English text comes from a slice
    ''' accessor. The folder-size and mailbox-size labels below use ordinary u-run pairs instead, so
    ''' the three size headers are stored in different ways.
    ''' </summary>
    Public ReadOnly Property strFrFileSize() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ngo
            Return StringTable.GetSlice43914Len8
        End Get
    End Property

    Public ReadOnly Property strFrMailboxSize() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.udj
            Return StringTable.udk
        End Get
    End Property

    Public ReadOnly Property strFrShortName() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.udh
            Return StringTable.udi
        End Get
    End Property

    Public ReadOnly Property strFrCanbedeleted() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.udf
            Return StringTable.udg
        End Get
    End Property

    Public ReadOnly Property strFrFolderSize() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.udd
            Return StringTable.ude
        End Get
    End Property

    ''' <summary>
    ''' The folder-name checks (exists in domain, exists in ACL, enabled, active and not expired,
    ''' and is owner) are five consecutive pairs, udb/udc down to uct/ucu. Each check label is
    ''' returned whole.
    ''' </summary>
    Public ReadOnly Property strFrFolderNameexistsinDomain() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.udb
            Return StringTable.udc
        End Get
    End Property

    Public ReadOnly Property strFrFolderNameexistsinACL() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ucz
            Return StringTable.uda
        End Get
    End Property

    Public ReadOnly Property strFrFolderNameasusernameisenabled() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ucx
            Return StringTable.ucy
        End Get
    End Property

    Public ReadOnly Property strFrFolderNameasusernameisactivenotexpired() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ucv
            Return StringTable.ucw
        End Get
    End Property

    Public ReadOnly Property strFrFolderNameisOwner() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uct
            Return StringTable.ucu
        End Get
    End Property

    Public ReadOnly Property strFrWrittenToSince() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ucr
            Return StringTable.ucs
        End Get
    End Property

    ''' <summary>
    ''' The explicit, inherited and all rights labels are three separate pairs. The all-rights text
    ''' is not formed by joining the other two.
    ''' </summary>
    Public ReadOnly Property strFrExplicitRights() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ucp
            Return StringTable.ucq
        End Get
    End Property

    Public ReadOnly Property strFrInheritedRights() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ucn
            Return StringTable.uco
        End Get
    End Property

    Public ReadOnly Property strFrAllRights() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ucl
            Return StringTable.ucm
        End Get
    End Property

    Public ReadOnly Property strFrUNCFolderPath() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ucj
            Return StringTable.uck
        End Get
    End Property

    Public ReadOnly Property strFrLocalFolderPath() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uch
            Return StringTable.uci
        End Get
    End Property

    Public ReadOnly Property strFrFolderOwner() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ucf
            Return StringTable.ucg
        End Get
    End Property

    Public ReadOnly Property strFrDomainofFolderNameasusername() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ucd
            Return StringTable.uce
        End Get
    End Property

    Public ReadOnly Property strFrLastWriteTime() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ucb
            Return StringTable.ucc
        End Get
    End Property

    ''' <summary>
    ''' The Dutch text is nnd from the n-region, and the English text is uca from the u-run. ucb,
    ''' the name after uca, is the Dutch entry of strFrLastWriteTime, so these two date labels sit
    ''' next to each other in the table.
    ''' </summary>
    Public ReadOnly Property strFrCreationTime() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.nnd
            Return StringTable.uca
        End Get
    End Property

    Public ReadOnly Property strFrEdmPolicy() As String
        Get
            ' Both branches return ubz.
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ubz
            Return StringTable.ubz
        End Get
    End Property

    Public ReadOnly Property strFrSIDUserName() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ubx
            Return StringTable.uby
        End Get
    End Property

    Public ReadOnly Property strFrComputer() As String
        Get
            ' The same entry serves both languages. strFrComputerName below has a Dutch entry and
            ' a different English one.
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.mbw
            Return StringTable.mbw
        End Get
    End Property

    Public ReadOnly Property strFrServer() As String
        Get
            ' Both branches read the same slice.
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ReadTextSlice3014Len12
            Return StringTable.ReadTextSlice3014Len12
        End Get
    End Property

    Public ReadOnly Property strFrMailboxStore() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ubv
            Return StringTable.ubw
        End Get
    End Property

    ''' <summary>
    ''' The Dutch text comes from an accessor named with DecodeText, and the English text from the
    ''' plain member tvn. Because the two languages are reached through different kinds of member,
    ''' they are edited separately.
    ''' </summary>
    Public ReadOnly Property strFrConnection() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.DecodeText10562Len18
            Return StringTable.tvn
        End Get
    End Property

    Public ReadOnly Property strFrLoggedonlasttoServer() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ubt
            Return StringTable.ubu
        End Get
    End Property

    Public ReadOnly Property strFrMembershipOrigin() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ubr
            Return StringTable.ubs
        End Get
    End Property

    Public ReadOnly Property strFrFilteronProperty() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ubp
            Return StringTable.ubq
        End Get
    End Property

    ''' <summary>
    ''' ubo is the Dutch entry, but the English text is sir rather than a neighbour. ubp, the next
    ''' name, is the Dutch entry of strFrFilteronProperty.
    ''' </summary>
    Public ReadOnly Property strFrContaining() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ubo
            Return StringTable.sir
        End Get
    End Property

    Public ReadOnly Property strFrAddress() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ubm
            Return StringTable.ubn
        End Get
    End Property

    Public ReadOnly Property strFrPermission() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ubk
            Return StringTable.ubl
        End Get
    End Property

    Public ReadOnly Property strFrRightType() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ubi
            Return StringTable.ubj
        End Get
    End Property

    Public ReadOnly Property strFrInheritedFrom() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ubg
            Return StringTable.ubh
        End Get
    End Property

    ''' <summary>
    ''' The apply-to pair tir/tis lies outside the u-run but keeps the Dutch-then-English order.
    ''' strFrLimitToContainer just below uses the u-run pair ube/ubf.
    ''' </summary>
    Public ReadOnly Property strFrApplyTo() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.tir
            Return StringTable.tis
        End Get
    End Property

    Public ReadOnly Property strFrLimitToContainer() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ube
            Return StringTable.ubf
        End Get
    End Property

    ''' <summary>
    ''' The Dutch entry sib and the English entry loi come from unrelated parts of the table.
    ''' Neither member sits next to the other in name order.
    ''' </summary>
    Public ReadOnly Property strFrRemarks() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.sib
            Return StringTable.loi
        End Get
    End Property

    ''' <summary>
    ''' ubd is the Dutch entry, and the English text is naa from elsewhere. ubc, the name before
    ''' ubd, is the English entry of strFrSubclassOf.
    ''' </summary>
    Public ReadOnly Property strFrValue() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ubd
            Return StringTable.naa
        End Get
    End Property

    ''' <summary>
    ''' The attribute label uses sns/snt, a consecutive pair outside the u-run. The schema labels
    ''' after it (subclass-of, single-valued, tombstoned-object and global catalog) use u-run pairs.
    ''' </summary>
    Public ReadOnly Property strFrAttribute() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.sns
            Return StringTable.snt
        End Get
    End Property

    Public ReadOnly Property strFrSubclassOf() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ubb
            Return StringTable.ubc
        End Get
    End Property

    Public ReadOnly Property strFrIsSingleValued() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uaz
            Return StringTable.uba
        End Get
    End Property

    Public ReadOnly Property strFrIsOnTombstonedObject() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uax
            Return StringTable.uay
        End Get
    End Property

    Public ReadOnly Property strFrIsInGlobalCatalog() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uav
            Return StringTable.uaw
        End Get
    End Property

    ''' <summary>
    ''' strFrAllow and strFrDeny (uat/uau and uar/uas) are separate from strFrAdAllowaccess and
    ''' strFrAdDenyaccess further down (typ/tyq and tyn/tyo). Four independent pairs cover these two
    ''' ideas.
    ''' </summary>
    Public ReadOnly Property strFrAllow() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uat
            Return StringTable.uau
        End Get
    End Property

    Public ReadOnly Property strFrDeny() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uar
            Return StringTable.uas
        End Get
    End Property

    Public ReadOnly Property strFrSIDType() As String
        Get
            ' The SID type label is shared by both languages.
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uaq
            Return StringTable.uaq
        End Get
    End Property

    Public ReadOnly Property strFrDeviceID() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uao
            Return StringTable.uap
        End Get
    End Property

    ''' <summary>
    ''' The Dutch text is sor, and the English text comes from a slice accessor. The two are reached
    ''' through different kinds of StringTable member, so a change to one never reaches the other.
    ''' </summary>
    Public ReadOnly Property strFrDomain() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.sor
            Return StringTable.GetSlice3650Len12
        End Get
    End Property

    ''' <summary>
    ''' The Dutch text comes from a ReadText accessor and the English text from a slice accessor.
    ''' This is one of the few labels where neither language uses a plain member.
    ''' </summary>
    Public ReadOnly Property strFrPath() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ReadText10148Len6
            Return StringTable.GetSlice18280Len8
        End Get
    End Property

    ''' <summary>
    ''' The English form uses npn, a member outside the u-prefixed run used by most pairs here, so
    ''' it may also serve labels outside this module.
    ''' </summary>
    Public ReadOnly Property strFrDisabled() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uan
            Return StringTable.npn
        End Get
    End Property

    Public ReadOnly Property strFrCurrentDirectory() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.ual
            Return StringTable.uam
        End Get
    End Property

    Public ReadOnly Property strFrProcessStartupInformation() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uaj
            Return StringTable.uak
        End Get
    End Property

    ''' <summary>
    ''' The show-window pair sjt/sju sits outside the u-run, while the process labels around it
    ''' (current directory, startup information, reason and return value) use u-run pairs.
    ''' </summary>
    Public ReadOnly Property strFrShowWindow() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.sjt
            Return StringTable.sju
        End Get
    End Property

    Public ReadOnly Property strFrReason() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uah
            Return StringTable.uai
        End Get
    End Property

    Public ReadOnly Property strFrReturnValue() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uaf
            Return StringTable.uag
        End Get
    End Property

    Public ReadOnly Property strFrGlobalCatalogs() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uad
            Return StringTable.uae
        End Get
    End Property

    Public ReadOnly Property strFrCreateHomeDir() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.uab
            Return StringTable.uac
        End Get
    End Property

    ''' <summary>
    ''' The pair crosses from tzz to uaa and keeps the Dutch-then-English order. The home-dir
    ''' inheritance, rights, share-create and share-name labels below continue downward through the
    ''' tz- names.
    ''' </summary>
    Public ReadOnly Property strFrHomeDirMakeOwner() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.tzz
            Return StringTable.uaa
        End Get
    End Property

    Public ReadOnly Property strFrHomeDirInheritance() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.tzx
            Return StringTable.tzy
        End Get
    End Property

    Public ReadOnly Property strFrHomeDirRights() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.tzv
            Return StringTable.tzw
        End Get
    End Property

    Public ReadOnly Property strFrHomeShareCreate() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.tzt
            Return StringTable.tzu
        End Get
    End Property

    ''' <summary>
    ''' The English entry tzs is the same one strFrHomeDriveShareName returns for English, so the
    ''' two English labels always match. The Dutch forms differ, because that property builds its
    ''' Dutch text from strFrHomeDirectory plus a suffix.
    ''' </summary>
    Public ReadOnly Property strFrHomeDirShareName() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.tzr
            Return StringTable.tzs
        End Get
    End Property

    ''' <summary>
    ''' The profile-dir create, make-owner, inheritance, rights, share-create and share-name labels
    ''' mirror the home-dir ones above them. Each profile label has its own pair, so neither set
    ''' reuses text from the other.
    ''' </summary>
    Public ReadOnly Property strFrCreateProfileDir() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.tzp
            Return StringTable.tzq
        End Get
    End Property

    Public ReadOnly Property strFrProfileDirMakeOwner() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.tzn
            Return StringTable.tzo
        End Get
    End Property

    Public ReadOnly Property strFrProfileDirInheritance() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.tzl
            Return StringTable.tzm
        End Get
    End Property

    Public ReadOnly Property strFrProfileDirRights() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.tzj
            Return StringTable.tzk
        End Get
    End Property

    Public ReadOnly Property strFrProfileShareCreate() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.tzh
            Return StringTable.tzi
        End Get
    End Property

    Public ReadOnly Property strFrProfileDirShareName() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.tzf
            Return StringTable.tzg
        End Get
    End Property

    Public ReadOnly Property strFrCopyHomeFolder() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.tzd
            Return StringTable.tze
        End Get
    End Property

    Public ReadOnly Property strFrCopyProfileFolder() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.tzb
            Return StringTable.tzc
        End Get
    End Property

    ''' <summary>
    ''' tza is the Dutch entry, but the English text is lgo from elsewhere in the table. tzb, the
    ''' next name, is the Dutch entry of strFrCopyProfileFolder.
    ''' </summary>
    Public ReadOnly Property strFrComputerName() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.tza
            Return StringTable.lgo
        End Get
    End Property

    Public ReadOnly Property strFrAdminName() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.tyy
            Return StringTable.tyz
        End Get
    End Property

    Public ReadOnly Property strFrOutput() As String
        Get
            ' Both branches return tyx, while the old-name and new-name labels below have separate
            ' entries.
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.tyx
            Return StringTable.tyx
        End Get
    End Property

    Public ReadOnly Property strFrOldName() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.tyv
            Return StringTable.tyw
        End Get
    End Property

    Public ReadOnly Property strFrNewName() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.tyt
            Return StringTable.tyu
        End Get
    End Property

    ''' <summary>
    ''' The remote-access policy, allow-access and deny-access labels are three consecutive pairs,
    ''' tyr/tys down to tyn/tyo. Each header is stored whole.
    ''' </summary>
    Public ReadOnly Property strFrAdControlaccessthroughRemoteAccessPolicy() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.tyr
            Return StringTable.tys
        End Get
    End Property

    Public ReadOnly Property strFrAdAllowaccess() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.typ
            Return StringTable.tyq
        End Get
    End Property

    Public ReadOnly Property strFrAdDenyaccess() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.tyn
            Return StringTable.tyo
        End Get
    End Property

    Public ReadOnly Property strFrAdForeachADName() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.tyl
            Return StringTable.tym
        End Get
    End Property

    Public ReadOnly Property strFrAdStatus() As String
        Get
            ' Both branches return tyk, so the status label is the same whichever language is
            ' active.
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.tyk
            Return StringTable.tyk
        End Get
    End Property

    ''' <summary>
    ''' The Dutch form returns siq and the English form returns sip, so the member named later
    ''' serves Dutch here. Check which member belongs to which language before editing either one.
    ''' </summary>
    Public ReadOnly Property strFrAdwith() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.siq
            Return StringTable.sip
        End Get
    End Property

    ''' <summary>
    ''' This is a read-only property that takes a parameter, so callers write
    ''' strFrAdwithIdentifier(text). The argument is appended straight after the language entry with
    ''' no separator. For example, passing "name" gives the entry immediately followed by "name",
    ''' and any space has to be part of the entry or the argument. Under VB's &amp; operator a
    ''' Nothing argument adds nothing, which leaves only the entry.
    ''' </summary>
    Public ReadOnly Property strFrAdwithIdentifier(ByVal strText1 As String) As String
        Get
            ' With IsDutchAD true and strText1 set to "x", the result is tyi followed at once by
            ' "x". Only one branch runs, so the argument is joined once to whichever entry the
            ' flag selects.
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.tyi & strText1
            Return StringTable.tyj & strText1
        End Get
    End Property

    ''' <summary>
    ''' Works the same way as strFrAdwithIdentifier: the chosen entry is followed directly by
    ''' strText1. Nothing is trimmed or inserted, and a Nothing argument contributes nothing to the
    ''' result.
    ''' </summary>
    Public ReadOnly Property strFrAdreplaceIdentifier(ByVal strText1 As String) As String
        Get
            ' An empty string and Nothing give the same result here: the bare entry for the active
            ' language. This follows from VB's & operator, which treats Nothing as an empty
            ' string.
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.tyg & strText1
            Return StringTable.tyh & strText1
        End Get
    End Property

    Public ReadOnly Property strFrAdministratorDisplayName() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.tye
            Return StringTable.tyf
        End Get
    End Property

    Public ReadOnly Property strFrADCConnectionAgreement() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.tyc
            Return StringTable.tyd
        End Get
    End Property

    Public ReadOnly Property strFrNumberOfAllows() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.tya
            Return StringTable.tyb
        End Get
    End Property

    ''' <summary>
    ''' The plural label uses txy/txz, and strFrOpp below uses tgv/tgw from another part of the
    ''' table. The plural text is not formed by adding to the singular, so the two are edited
    ''' separately.
    ''' </summary>
    Public ReadOnly Property strFrOpps() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.txy
            Return StringTable.txz
        End Get
    End Property

    Public ReadOnly Property strFrOpp() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.tgv
            Return StringTable.tgw
        End Get
    End Property

    Public ReadOnly Property strFrRoundtripTime() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.txw
            Return StringTable.txx
        End Get
    End Property

    ''' <summary>
    ''' The not-supported pair txu/txv follows the usual order. txw/txx, the names after it, belong
    ''' to strFrRoundtripTime just above.
    ''' </summary>
    Public ReadOnly Property strFrNotSupported() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then Return StringTable.txu
            Return StringTable.txv
        End Get
    End Property

End Module
End Namespace
