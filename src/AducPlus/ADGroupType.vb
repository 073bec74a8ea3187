Option Strict On
Option Explicit On
Option Infer Off

Imports System.DirectoryServices

Namespace AducPlus
''' <summary>
''' Changes one group's type and scope in the directory. It first runs the scope rule checks, then
''' writes the new groupType, and only after a real change does it log the message and record the
''' adjustments.
''' </summary>
Public Class ADGroupType

#Region "Objects and Variables"

    '   a structure to save data
    '---------------------------------------------------------------------------
    Private Structure Data

        Public Entry As ADEntry                '   the ADEntry object
        Public Conn As DirectoryEntry          '   the Directory entry object
        Public OldGrouptype As String          '   a string with the old grouptype
        Public NewGrouptype As String          '   a string with the new grouptype
        ''' <summary>
        ''' One-based, so the grid row with index 0 is reported as row 1.
        ''' </summary>
        Public IntRow As Integer               '   the number of the processed row
        Public ArrMembers As ArrayList         '   an Arraylist with the members
        Public ArrMemberOf As ArrayList        '   an Arraylist with the groups of which the object is a member of
        Public Row As myDataGridViewRow        '   the processed row object

        ''' <summary>
        ''' Only the row constructor sets this, so the two-string constructor always gives a live
        ''' run with no Row.
        ''' </summary>
        Public IsTestRun As Boolean            '   is it a test run?
        ''' <summary>
        ''' Once any check sets this, ConvToSec, ConvToDist, DoAddMessage and DoAddAdjustment do
        ''' nothing for this instance.
        ''' </summary>
        Public IsExit As Boolean               '   an istance needs to be stopped
        ''' <summary>
        ''' Set only after the final CommitChanges succeeds. It is the gate for reading back,
        ''' logging and recording the change.
        ''' </summary>
        Public IsChanged As Boolean            '   is the grouptype changed?
        ''' <summary>
        ''' Read back from the directory after the commit, so it holds the stored groupType text
        ''' rather than the number that was assigned.
        ''' </summary>
        Public NewValue As String              '   the new value of the grouptype attribute

        '   constructors
        Public Sub New(ByVal strOldGroupType As String, _
                        ByVal strNewGroupType As String)

            OldGrouptype = strOldGroupType
            NewGrouptype = strNewGroupType
        End Sub
        ''' <summary>
        ''' Row must not be Nothing here, because Row.Index is read straight away. Every test run
        ''' therefore has a row to colour.
        ''' </summary>
        Public Sub New(ByVal strOldGroupType As String, _
                        ByVal strNewGroupType As String, _
                        ByVal sRow As myDataGridViewRow)

            OldGrouptype = strOldGroupType
            NewGrouptype = strNewGroupType
            Row = sRow
            IntRow = Row.Index + 1
            IsTestRun = True
        End Sub
    End Structure
    ''' <summary>
    ''' Data is a structure held in this field, so its members are changed in place and all state
    ''' lives on this instance.
    ''' </summary>
    Private objData As Data        '   a data object

    Private strAdsPath As String             '   AdsPath
    Private RunItem As myListViewItem        '   a listviewitem
    Private ToOutPut As Boolean              '   check whether the outputbox is used

    '  create an object of our ADGroupType Class and
    '  fill our RunItem and ToOutPut variables.
    '---------------------------------------------------------------------------
    Public Sub New(ByVal sRunItem As myListViewItem, _
                   ByVal sIsToOutPutBox As Boolean)

        RunItem = sRunItem
        ToOutPut = sIsToOutPutBox
    End Sub
#End Region

#Region " DoConvertGroupType"

    '    change the grouptype of the group
    '  PLEASE NOTE -TO CONVERT A SECURITY GROUP TO A DISTRIBUTION GROUP OR VICE VERSA
    '   MS RECOMMENDS TO SET THE GROUPTYPE TO THE PROPER VALUE.
    '---------------------------------------------------------------------------
    Private Sub DoConvertGroupType()

        ' The Finally block runs even after the early Returns below. The steps it calls guard
        ' themselves with IsTestRun, IsExit and IsChanged, so a stopped run logs and records
        ' nothing.
        Try
            '   don't go any further if the interface has restrictions
            If IsRestricted() Then Return

            '   If we don't have valid conditions to change the type stop the routine here.
            If Not ConditionsAreValid() Then Return

            ' The order is fixed: the entry, member lists and connection must exist before the
            ' checks read them, and the checks must set IsExit before any write.
            DoCheckAndSetData()          '   check and set the data
            PrepareChecking()            '   check the members and memberof of the group
            DoConvertType()              '   convert the group type

        Catch exc As Exception
            '   catch any error and write it out.
            Dim myEx As New ErrControl(exc)
            myEx.FormErCon()
        Finally
            '   set the new value, log the message, add the adjustments and close the connections.
            DoSetNewValue()
            ' A failure after the intermediate universal commit but before the final one leaves
            ' IsChanged False. Nothing is then logged or recorded, even though the directory
            ' already holds the universal scope.
            DoAddMessage()
            DoAddAdjustment()
            DoCloseConn()
        End Try
    End Sub

    '    check and set the data
    '---------------------------------------------------------------------------
    Private Sub DoCheckAndSetData()

        '   create a new ADEntry object, fill the members and memberof arraylists and set the connection.
        objData.Entry = New ADEntry(RunItem.AdsPath, True)
        objData.ArrMembers = objData.Entry.RetMembershipPropsToArray(Localization.LocalizedStrings.strFrAdMembers)
        objData.ArrMemberOf = objData.Entry.RetMembershipPropsToArray(Localization.LocalizedStrings.strFrAdMemberOf)
        objData.Conn = objData.Entry.RetConn()
    End Sub

    '    convert the group type
    '---------------------------------------------------------------------------
    Private Sub DoConvertType()

        '   return if this is a test run
        If objData.IsTestRun Then Return

        '   return if we have to exit
        If objData.IsExit Then Return

        '   convert to security group
        ConvToSec()

        '   convert to distribution group
        ConvToDist()
    End Sub

    '  convert to security group
    '---------------------------------------------------------------------------
    Private Sub ConvToSec()

        '   return if this is a test run
        If objData.IsTestRun Then Return

        '   return if we have to exit
        If objData.IsExit Then Return

        '   Are we changing to a security group?
        If Not (objData.NewGrouptype = Localization.GroupTypeStrings.strFrGroupTypeSecurityGroupDomainLocal Or _
                objData.NewGrouptype = Localization.GroupTypeStrings.strFrGroupTypeSecurityGroupGlobal Or _
                objData.NewGrouptype = Localization.GroupTypeStrings.strFrGroupTypeSecurityGroupUniversal) Then Return

        '   We become a domain local security group. A global group first needs the Universal Security Group Scope
        '   before we change it to a domain local security group.
        If objData.NewGrouptype = Localization.GroupTypeStrings.strFrGroupTypeSecurityGroupDomainLocal Then

            ' The directory will not move a group straight between global and domain local scope,
            ' so it passes through universal first. That step needs its own CommitChanges, because
            ' a second assignment before one commit would replace the first and only the last
            ' value would be sent. Each security value is the distribution value with bit
            ' &H80000000 set, e.g. &H80000000 + 8 = -2147483640.
            If objData.OldGrouptype = Localization.GroupTypeStrings.strFrGroupTypeSecurityGroupGlobal Or _
                objData.OldGrouptype = Localization.GroupTypeStrings.strFrGroupTypeDistributionGroupGlobal Then

                '   set the type to universal security group
                objData.Conn.Properties(New AddProp(Localization.LocalizedStrings.strFrGroupType).PropName).Value = -2147483640
                '   commit the changes
                objData.Conn.CommitChanges()
            End If

            '   domain local security group
            objData.Conn.Properties(New AddProp(Localization.LocalizedStrings.strFrGroupType).PropName).Value = -2147483644

            '   We become a global security group. A domain local group first needs the Universal Security Group Scope.
        ElseIf objData.NewGrouptype = Localization.GroupTypeStrings.strFrGroupTypeSecurityGroupGlobal Then

            '   if we have a domain local group
            If objData.OldGrouptype = Localization.GroupTypeStrings.strFrGroupTypeSecurityGroupDomainLocal Or _
                objData.OldGrouptype = Localization.GroupTypeStrings.strFrGroupTypeDistributionGroupDomainLocal Then

                '   set the type to universal security group
                objData.Conn.Properties(New AddProp(Localization.LocalizedStrings.strFrGroupType).PropName).Value = -2147483640
                '   commit the changes
                objData.Conn.CommitChanges()
            End If

            '   global security group
            objData.Conn.Properties(New AddProp(Localization.LocalizedStrings.strFrGroupType).PropName).Value = -2147483646

            '   universal security groups can be set immediately.
        ElseIf objData.NewGrouptype = Localization.GroupTypeStrings.strFrGroupTypeSecurityGroupUniversal Then

            '   Universal Security Group Scope
            objData.Conn.Properties(New AddProp(Localization.LocalizedStrings.strFrGroupType).PropName).Value = -2147483640
        End If

        '   commit the changes.
        objData.Conn.CommitChanges()

        '   set the changes to true
        objData.IsChanged = True
    End Sub

    '  convert to distribution group
    '---------------------------------------------------------------------------
    Private Sub ConvToDist()

        '   return if this is a test run
        If objData.IsTestRun Then Return

        '   return if we have to exit
        If objData.IsExit Then Return

        '   Are we changing to a distribution group?
        If Not (objData.NewGrouptype = Localization.GroupTypeStrings.strFrGroupTypeDistributionGroupDomainLocal Or _
                objData.NewGrouptype = Localization.GroupTypeStrings.strFrGroupTypeDistributionGroupGlobal Or _
                objData.NewGrouptype = Localization.GroupTypeStrings.strFrGroupTypeDistributionGroupUniversal) Then Return

        '   We become a domain local distribution group. A global group first needs to be converted to
        '   universal distribution before we change it to a domain local distribution group.
        If objData.NewGrouptype = Localization.GroupTypeStrings.strFrGroupTypeDistributionGroupDomainLocal Then

            ' Same path through universal scope as for security groups. The distribution values 2,
            ' 4 and 8 (global, domain local, universal) have no security bit, so an old security
            ' group of either scope loses it in the intermediate step.
            If objData.OldGrouptype = Localization.GroupTypeStrings.strFrGroupTypeSecurityGroupGlobal Or _
                objData.OldGrouptype = Localization.GroupTypeStrings.strFrGroupTypeDistributionGroupGlobal Then

                '   set the type to universal distribution group
                objData.Conn.Properties(New AddProp(Localization.LocalizedStrings.strFrGroupType).PropName).Value = 8
                '   commit the changes
                objData.Conn.CommitChanges()
            End If

            '   domain local distribution group
            objData.Conn.Properties(New AddProp(Localization.LocalizedStrings.strFrGroupType).PropName).Value = 4

            '   We become a global distribution group. A domain local group first needs to be converted to
            '   universal distribution before we change it to a global distribution group.
        ElseIf objData.NewGrouptype = Localization.GroupTypeStrings.strFrGroupTypeDistributionGroupGlobal Then

            ' A domain local security group also loses its security bit at the universal step,
            ' before the global value is written.
            If objData.OldGrouptype = Localization.GroupTypeStrings.strFrGroupTypeSecurityGroupDomainLocal Or _
                objData.OldGrouptype = Localization.GroupTypeStrings.strFrGroupTypeDistributionGroupDomainLocal Then

                '   set the type to universal distribution group
                objData.Conn.Properties(New AddProp(Localization.LocalizedStrings.strFrGroupType).PropName).Value = 8
                '   commit the changes
                objData.Conn.CommitChanges()
            End If

            '   global distribution group
            objData.Conn.Properties(New AddProp(Localization.LocalizedStrings.strFrGroupType).PropName).Value = 2

            '   universal distribution groups can be set immediately.
        ElseIf objData.NewGrouptype = Localization.GroupTypeStrings.strFrGroupTypeDistributionGroupUniversal Then

            '   Universal Distribution Group Scope
            objData.Conn.Properties(New AddProp(Localization.LocalizedStrings.strFrGroupType).PropName).Value = 8
        End If

        '   commit the changes.
        objData.Conn.CommitChanges()

        '   set the changes to true
        objData.IsChanged = True
    End Sub

    '    set the new value of the grouptype
    '---------------------------------------------------------------------------
    Private Sub DoSetNewValue()

        '   return if this is a test run
        If objData.IsTestRun Then Return

        '   if we haven't changed return.
        If Not objData.IsChanged Then Return

        '   set the new value
        objData.NewValue = New ADEntry(RunItem.AdsPath).RetAttrToString(Localization.LocalizedStrings.strFrGroupType)
    End Sub

    '    Add a message to the messagelog
    '---------------------------------------------------------------------------
    Private Sub DoAddMessage()

        '   return if this is a test run
        If objData.IsTestRun Then Return

        '   return if we have to exit
        If objData.IsExit Then Return

        '   if we haven't changed return.
        If Not objData.IsChanged Then Return

        '   create a property object
        Dim myAddProp As New AddProp(Localization.LocalizedStrings.strFrGroupType)

        '   log our message
        Dim myMessaging As New Messaging(myAddProp.Identifier, _
                                        RunItem.Text, _
                                        objData.OldGrouptype, _
                                        objData.NewValue, _
                                        RunItem.ObjCategory, _
                                        Localization.StringTableOne.Text01, _
                                        RunItem.AddDomain.DnsDomain)
        myMessaging.DoAddMessage()
    End Sub

    '    Add an adjustment to the array
    '---------------------------------------------------------------------------
    Private Sub DoAddAdjustment()

        '   return if this is a test run
        If objData.IsTestRun Then Return

        '   return if we have to exit
        If objData.IsExit Then Return

        '   if we haven't changed return.
        If Not objData.IsChanged Then Return

        '   Add our adjustment for group type and type
        AddGroupTypeAdjustment(Localization.LocalizedStrings.strFrGroupType)
        ' Both attributes are recorded with the same NewValue as separate entries, so each
        ' successful change adds two adjustments.
        AddGroupTypeAdjustment(Localization.LocalizedStrings.strFrType)
    End Sub

    '    Add an adjustment to the array
    '---------------------------------------------------------------------------
    Private Sub AddGroupTypeAdjustment(ByVal strPropName As String)

        '   Create an adjustment object
        Dim myAddAdj As New AddAdjust(New AddProp(strPropName), objData.NewValue)
        '   Set is adjustiment
        myAddAdj.AdsPath = CachedAdsPath
        ' CachedAdsPath is used instead of RunItem.AdsPath, so a path set through the property is
        ' the one recorded.
        myAddAdj.IsAttribute = True
        '   Put it in our arraylist
        Localization.ListCaches.Cache2.Add(myAddAdj)
    End Sub

    '  DoCloseConn       -close the connections
    '---------------------------------------------------------------------------
    Private Sub DoCloseConn()

        '   return if entry is null
        If objData.Entry Is Nothing Then Return

        '   close connections
        objData.Entry.DoCloseConn()
    End Sub
#End Region

#Region " PrepareChecking"
    '  Prepare checking
    '---------------------------------------------------------------------------
    Private Sub PrepareChecking()

        '   check the members and memberof for each scope change
        PrepareGlobalToDomainLocal()
        ' Each Prepare routine returns unless both the old and the new scope match its pair, so at
        ' most one acts per call. A change of type alone, e.g. global security to global
        ' distribution, runs none of the checks.
        PrepareGlobalToUniversal()
        PrepareUniversalToGlobal()
        PrepareUniversalToDomainLocal()
        PrepareDomainLocalToUniversal()
        PrepareDomainLocalToGlobal()
    End Sub

    '  domain local group to global group
    '---------------------------------------------------------------------------
    Private Sub PrepareDomainLocalToGlobal()

        ' A global group may not contain domain local or universal groups or foreign security
        ' principals, so those members block this change.
        If Not (objData.OldGrouptype = Localization.GroupTypeStrings.strFrGroupTypeSecurityGroupDomainLocal Or _
                objData.OldGrouptype = Localization.GroupTypeStrings.strFrGroupTypeDistributionGroupDomainLocal) Then Return

        If Not (objData.NewGrouptype = Localization.GroupTypeStrings.strFrGroupTypeSecurityGroupGlobal Or _
                objData.NewGrouptype = Localization.GroupTypeStrings.strFrGroupTypeDistributionGroupGlobal) Then Return

        ' These checks do not stop one another. Each one that finds a problem writes its own
        ' message, so one run can show up to three messages.
        CheckMemberDomainGroup()
        CheckMemberUniversalGroup()
        CheckMemberForeignGroupPrincipal()
    End Sub

    '  domain local group to universal group
    '---------------------------------------------------------------------------
    Private Sub PrepareDomainLocalToUniversal()

        ' A universal group may not contain domain local groups or foreign security principals.
        ' Universal members are allowed here.
        If Not (objData.OldGrouptype = Localization.GroupTypeStrings.strFrGroupTypeSecurityGroupDomainLocal Or _
                objData.OldGrouptype = Localization.GroupTypeStrings.strFrGroupTypeDistributionGroupDomainLocal) Then Return

        If Not (objData.NewGrouptype = Localization.GroupTypeStrings.strFrGroupTypeSecurityGroupUniversal Or _
                objData.NewGrouptype = Localization.GroupTypeStrings.strFrGroupTypeDistributionGroupUniversal) Then Return

        CheckMemberDomainGroup()
        CheckMemberForeignGroupPrincipal()
    End Sub

    '  global group to domain local group
    '---------------------------------------------------------------------------
    Private Sub PrepareGlobalToDomainLocal()

        ' A domain local group may not be a member of a global or universal group, or of a group
        ' from another domain.
        If Not (objData.OldGrouptype = Localization.GroupTypeStrings.strFrGroupTypeSecurityGroupGlobal Or _
                objData.OldGrouptype = Localization.GroupTypeStrings.strFrGroupTypeDistributionGroupGlobal) Then Return

        If Not (objData.NewGrouptype = Localization.GroupTypeStrings.strFrGroupTypeSecurityGroupDomainLocal Or _
                objData.NewGrouptype = Localization.GroupTypeStrings.strFrGroupTypeDistributionGroupDomainLocal) Then Return

        CheckMemberOfGlobalGroup()
        CheckMemberOfUniversalGroup()
        CheckMemberOfSameDomain()
    End Sub

    '  global group to universal group
    '---------------------------------------------------------------------------
    Private Sub PrepareGlobalToUniversal()

        ' A group that is itself a member of a global group cannot become universal.
        If Not (objData.OldGrouptype = Localization.GroupTypeStrings.strFrGroupTypeSecurityGroupGlobal Or _
                objData.OldGrouptype = Localization.GroupTypeStrings.strFrGroupTypeDistributionGroupGlobal) Then Return

        If Not (objData.NewGrouptype = Localization.GroupTypeStrings.strFrGroupTypeSecurityGroupUniversal Or _
                objData.NewGrouptype = Localization.GroupTypeStrings.strFrGroupTypeDistributionGroupUniversal) Then Return

        CheckMemberOfGlobalGroup()
    End Sub

    '  universal group to domain local group
    '---------------------------------------------------------------------------
    Private Sub PrepareUniversalToDomainLocal()

        ' Same membership rules as the global to domain local path, except for global groups.
        If Not (objData.OldGrouptype = Localization.GroupTypeStrings.strFrGroupTypeSecurityGroupUniversal Or _
                objData.OldGrouptype = Localization.GroupTypeStrings.strFrGroupTypeDistributionGroupUniversal) Then Return

        If Not (objData.NewGrouptype = Localization.GroupTypeStrings.strFrGroupTypeSecurityGroupDomainLocal Or _
                objData.NewGrouptype = Localization.GroupTypeStrings.strFrGroupTypeDistributionGroupDomainLocal) Then Return

        CheckMemberOfUniversalGroup()
        CheckMemberOfSameDomain()
    End Sub

    '  universal group to global group
    '---------------------------------------------------------------------------
    Private Sub PrepareUniversalToGlobal()

        ' A global group may not contain universal groups.
        If Not (objData.OldGrouptype = Localization.GroupTypeStrings.strFrGroupTypeSecurityGroupUniversal Or _
                objData.OldGrouptype = Localization.GroupTypeStrings.strFrGroupTypeDistributionGroupUniversal) Then Return

        If Not (objData.NewGrouptype = Localization.GroupTypeStrings.strFrGroupTypeSecurityGroupGlobal Or _
                objData.NewGrouptype = Localization.GroupTypeStrings.strFrGroupTypeDistributionGroupGlobal) Then Return

        CheckMemberUniversalGroup()
    End Sub
#End Region

#Region " Checking Groups"
    
    '  check whether we need to convert the group type
    '---------------------------------------------------------------------------
    Private Function ConditionsAreValid() As Boolean

        '   If we don't have a group return false.
        If Not RunItem.IsGroup Then Return False

        '   if we don't have a valid object return false.
        If RunItem.AdsPath = String.Empty Then Return False

        '   if the old grouptype is empty return false
        If objData.OldGrouptype = String.Empty Then Return False

        '   if the old grouptype equals the new grouptype return false
        If objData.OldGrouptype.ToLower(System.Globalization.CultureInfo.CurrentCulture) = objData.NewGrouptype.ToLower(System.Globalization.CultureInfo.CurrentCulture) Then Return False

        '   check whether the new grouptype is not recognized as a valid group type for the domain.
        If NewGroupTypeInvalid() Then Return False

        '   if we get this far return true.
        Return True
    End Function

    '   check whether the NewGroupType could not be recognized as a valid group type for the domain.
    '--------------------------------------------------------------------------
    Private Function NewGroupTypeInvalid() As Boolean

        ' Returns True for "invalid" and sets IsExit, so ConditionsAreValid stops here. The
        ' comparison is an exact, case-sensitive Contains on the new type string.
        Dim arr As ArrayList
        '   create a secure and distribution group type array
        arr = Arrs.ArrGroupTypes(RunItem.AddDomain)

        '   does our GroupTypes contain the new grouptype 
        If arr.Contains(objData.NewGrouptype) Then Return False

        '   we don't have a valid new grouptype.
        '   set that we want to exit.
        objData.IsExit = True

        '   Write our message to the MessageBox or outputBox
        DoWriteMessage(Localization.InterfaceStrings.strFrInterfaceisnotrecognizedasavalidGroupType)

        '   return true, for invalid
        Return True
    End Function

#End Region

#Region " Checking Members"
    '
    '````````````Check the members of the group``````````````````
    '
    '   check if we have a member which is a domain local group,
    '   if so set that we want to exit.
    '---------------------------------------------------------------------------
    Private Sub CheckMemberDomainGroup()

        ' Opens one directory entry per member, so the time grows with group size. The loop stops
        ' at the first domain local member, and only one message is written per check.
        Dim mProp As AddMembershipProps

        '   get a member out of the arraylist.
        For Each mProp In objData.ArrMembers

            '   create an ADEntry object for each member
            Dim myEntry As New ADEntry(mProp.AdsPath)

            '   if it is a group
            If myEntry.RetObjCategory = ADObjCategory.strAdGroup Then
                '   create an ADEntry object for each member
                Dim myADEntry As New ADEntry(mProp.AdsPath)

                '   get the groupType
                Dim strGroupType As String = myADEntry.RetAttrToString(Localization.LocalizedStrings.strFrGroupType)

                '   if the grouptype is a domain local
                If strGroupType = Localization.GroupTypeStrings.strFrGroupTypeSecurityGroupDomainLocal Or _
                    strGroupType = Localization.GroupTypeStrings.strFrGroupTypeDistributionGroupDomainLocal Then

                    '   set that we want to exit.
                    objData.IsExit = True
                    '   Write our message to the MessageBox or outputBox
                    DoWriteMessage(Localization.InterfaceStrings.strFrInterfacehasaDomainLocalgroupasmember)

                    Return
                End If

            End If

        Next

    End Sub

    '   check if we have a member which is a universal group,
    '   if so set that we want to exit.
    '---------------------------------------------------------------------------
    Private Sub CheckMemberUniversalGroup()

        Dim mProp As AddMembershipProps

        '   get a member out of the arraylist.
        For Each mProp In objData.ArrMembers

            '   create an ADEntry object for each member
            Dim myEntry As New ADEntry(mProp.AdsPath)

            '   if it is a group
            If myEntry.RetObjCategory = ADObjCategory.strAdGroup Then
                '   create an ADEntry object for each member
                Dim myADEntry As New ADEntry(mProp.AdsPath)

                '   get the grouptype
                Dim strGroupType As String = myADEntry.RetAttrToString(Localization.LocalizedStrings.strFrGroupType)

                '   if grouptype is universal group then exit.
                If strGroupType = Localization.GroupTypeStrings.strFrGroupTypeSecurityGroupUniversal Or _
                    strGroupType = Localization.GroupTypeStrings.strFrGroupTypeDistributionGroupUniversal Then

                    '   set that we want to exit.
                    objData.IsExit = True
                    '   Write our message to the MessageBox or outputBox
                    DoWriteMessage(Localization.InterfaceStrings.strFrInterfacehasaUniversalgroupasmember)
                    Return
                End If

            End If

        Next

    End Sub

    '   check if we have a member which is a foreign security principal,
    '   if so set that we want to exit.
    '---------------------------------------------------------------------------
    Private Sub CheckMemberForeignGroupPrincipal()

        ' Any foreign security principal blocks the change, whatever it stands for.
        Dim mProp As AddMembershipProps

        '   get a member out of the arraylist.
        For Each mProp In objData.ArrMembers

            '   create an ADEntry object for each member
            Dim myEntry As New ADEntry(mProp.AdsPath)

            '   if it is a foreign security principal
            If myEntry.RetObjCategory = ADObjCategory.strAdFsp Then

                '   set that we want to exit.
                objData.IsExit = True
                '   Write our message to the MessageBox or outputBox
                DoWriteMessage(Localization.InterfaceStrings.strFrInterfacehasaForeignSecurityPrincipalasmember)
                Return
            End If

        Next

    End Sub

#End Region

#Region " Checking MemberOf"
    '
    '````````````Check the groups of which the group is a member``````````````
    '
    '  check if we're a member of a universal group
    '---------------------------------------------------------------------------
    Private Sub CheckMemberOfUniversalGroup()

        ' Every memberOf entry is taken to be a group, so its groupType is read without checking
        ' the category first.
        Dim mProp As AddMembershipProps
        Dim strGroupType As String

        '   get a member out of the arraylist.
        For Each mProp In objData.ArrMemberOf

            '   create an ADEntry object for each member
            Dim myEntry As New ADEntry(mProp.AdsPath)
            '   get the groupType
            strGroupType = myEntry.RetAttrToString(Localization.LocalizedStrings.strFrGroupType)

            '   if we're a member of a universal group then exit
            If strGroupType = Localization.GroupTypeStrings.strFrGroupTypeSecurityGroupUniversal Or _
                strGroupType = Localization.GroupTypeStrings.strFrGroupTypeDistributionGroupUniversal Then

                '   set that we want to exit.
                objData.IsExit = True
                '   Write our message to the MessageBox or outputBox
                DoWriteMessage(Localization.InterfaceStrings.strFrInterfaceismemberofaUniversalgroup)
                Return
            End If

        Next
    End Sub

    '  check if we're a member of a global group
    '---------------------------------------------------------------------------
    Private Sub CheckMemberOfGlobalGroup()

        Dim mProp As AddMembershipProps
        Dim strGroupType As String

        '   get a member out of the arraylist.
        For Each mProp In objData.ArrMemberOf

            '   create an ADEntry object for each member
            Dim myEntry As New ADEntry(mProp.AdsPath)
            '   get the groupType
            strGroupType = myEntry.RetAttrToString(Localization.LocalizedStrings.strFrGroupType)

            '   if we're a member of a global group then exit
            If strGroupType = Localization.GroupTypeStrings.strFrGroupTypeSecurityGroupGlobal Or _
                strGroupType = Localization.GroupTypeStrings.strFrGroupTypeDistributionGroupGlobal Then

                '   set that we want to exit.
                objData.IsExit = True
                '   Write our message to the MessageBox or outputBox
                DoWriteMessage(Localization.InterfaceStrings.strFrInterfaceismemberofaGlobalgroup)
                Return
            End If

        Next
    End Sub

    '   check the domain of the groups we're a member of! If it has no domain or a different domain
    '   than the domain of the group then set that we want to exit.
    '---------------------------------------------------------------------------
    Private Sub CheckMemberOfSameDomain()

        Dim mProp As AddMembershipProps

        '   get a member out of the arraylist.
        For Each mProp In objData.ArrMemberOf

            ' A membership whose domain could not be found counts as another domain. The names are
            ' compared without regard to case.
            If mProp.AddDomain Is Nothing OrElse Not mProp.AddDomain.DnsDomain.ToLower(System.Globalization.CultureInfo.CurrentCulture) = RunItem.AddDomain.DnsDomain.ToLower(System.Globalization.CultureInfo.CurrentCulture) Then
                '   set that we want to exit.
                objData.IsExit = True
                '   Write our message to the MessageBox or outputBox
                DoWriteMessage(Localization.InterfaceStrings.strFrInterfaceismemberofagroupfromanotherdomain)
                Return
            End If
        Next
    End Sub

#End Region

#Region "General Functions"

    '  check if App is restricted from accessing functionalities.
    '---------------------------------------------------------------------------
    Private Function IsRestricted() As Boolean

        '   create a new restricted object
        Dim myRestrict As New AppIsRestricted(RunItem.AdsPath)
        '   Is the app restricted by rules?
        If Not myRestrict.GetIsRestricted Then Return False

        '   write out that it is restricted
        DoWriteMessage(Localization.InterfaceStrings.strFrInterfaceisprohibitedbyaccessrestrictionswhichhavebeensetbyprofile)
        ' Stops the routine without setting IsExit. This check runs before any data is read, so
        ' the Finally steps find no entry to close and no change to record.
        Return True
    End Function

    '  show the messagebox
    '---------------------------------------------------------------------------
    Private Sub DoWriteMessage(ByVal sMessage As String)

        '   assign the message
        sMessage = New AddProp(Localization.LocalizedStrings.strFrGroupType).Identifier & _
                   Localization.InterfaceStrings.strFrInterfaceofcannotbeconvertedtobecauseit(RunItem.Text, objData.NewGrouptype, sMessage)

        '   if this is a test run then color the cell as well
        If objData.IsTestRun Then
            ' Safe because in a test run Row was set by the row constructor.
            objData.Row.SetCellColor(Localization.LocalizedStrings.strFrGroupType)
            ' Uses the one-based row number, e.g. grid index 4 is reported as row 5.
            sMessage = Localization.InterfaceStrings.strFrInterfaceOnrowTwoTexts(objData.IntRow.ToString, sMessage)
        End If

        '   write the error message out in the outputbox or messagebox
        If ToOutPut Then
            '   create an output object.
            Dim myRefresh As New WriteOutput
            '   write our message to the outputbox.
            myRefresh.WriteToOutputBox(sMessage)
        Else
            '   create an ask object
            Dim myAsk As New MessageAsker(Nothing)
            '   write our error message.
            myAsk.AskMessageBox(sMessage, Localization.InterfaceStrings2.strFrInterfaceInformation)
        End If
    End Sub

#End Region

    '   property CachedAdsPath()
    '---------------------------------------------------------------------------
    Public Property CachedAdsPath() As String

        Get
            '   if it's not filled fill it.
            If strAdsPath Is Nothing Then
                ' Filled from RunItem only on the first read. After that the stored path wins
                ' until it is set again. Setting Nothing makes the next read fetch RunItem.AdsPath
                ' once more.
                strAdsPath = RunItem.AdsPath
            End If
            Return strAdsPath
        End Get

        Set(ByVal Value As String)
            strAdsPath = Value
        End Set
    End Property

    '  CompareAndChange  -change the grouptype when the new one differs from the old one
    '  and return whether the directory was changed.
    '---------------------------------------------------------------------------
    Public Function CompareAndChange(ByVal strOldGroupType As String, _
                                     ByVal strNewGroupType As String) As Boolean

        objData = New Data(strOldGroupType, strNewGroupType)
        DoConvertGroupType()
        Return objData.IsChanged
    End Function

    '  the same, with the adjustments recorded under strCachedAdsPath.
    '---------------------------------------------------------------------------
    Public Function CompareAndChange(ByVal strCachedAdsPath As String, _
                                     ByVal strOldGroupType As String, _
                                     ByVal strNewGroupType As String) As Boolean

        CachedAdsPath = strCachedAdsPath
        Return CompareAndChange(strOldGroupType, strNewGroupType)
    End Function

#Region " Testrun "
    '  Test run
    '---------------------------------------------------------------------------
    Private Sub TestConvertGroupType()

        ' The test run skips IsRestricted and never writes, logs or records. It only validates,
        ' runs the checks and closes the connections.
        Try
            If Not ConditionsAreValid() Then Return

            DoCheckAndSetData()
            PrepareChecking()

        Catch exc As Exception
            '   catch any error and write it out.
            Dim myEx As New ErrControl(exc)
            myEx.FormErCon()
        Finally
            '   close the connections.
            DoCloseConn()
        End Try
    End Sub

    '  TestRun   -report for row sRow what converting the grouptype would meet, writing nothing.
    '---------------------------------------------------------------------------
    Public Sub TestRun(ByVal strOldGroupType As String, _
                       ByVal strNewGroupType As String, _
                       ByVal sRow As myDataGridViewRow)

        objData = New Data(strOldGroupType, strNewGroupType, sRow)
        TestConvertGroupType()
    End Sub
#End Region

End Class

End Namespace
