Imports System
Imports System.Runtime.InteropServices
Imports System.Globalization
Imports Microsoft.VisualBasic
Imports System.DirectoryServices
Imports System.DirectoryServices.ActiveDirectory
Imports System.Threading

Namespace AducPlus


    ''' <summary>
    ''' Domains of the current forest and of its trusts. Only domains that answered over LDAP are
    ''' added, each by its own AddThread. Unreachable ones are reported in the output box.
    ''' </summary>
    Public Class MustHaveDomains
        Inherits List(Of AddDomain)

        Private Delegate Sub DomainInfoHandler()
        Private Delegate Sub UiCallback()

        '5-24-12. Raised exclusively to warn the user that this may take a while. So they can take a coffee break
        Private Event DomainInfo As DomainInfoHandler
        Private objRootDomain As AddDomain
        ''' <summary>
        ''' Never reset, so the progress message is shown at most once per instance.
        ''' </summary>
        Private bFormVis As Boolean
        Private bThreadsAreDone As Boolean
        Private colDoms As DomainCollection
        Private colForestTrusts As TrustRelationshipInformationCollection
        Private lstThreads As List(Of AddThread)
        ''' <summary>
        ''' Set on the first enumeration and never cleared, so the forest is enumerated once per
        ''' instance. Later reads return the current state.
        ''' </summary>
        Private bPerformingAction As Boolean

        ''' <summary>
        ''' The root domain is added first, so the duplicate checks skip it when it reappears in the
        ''' forest or trust lists.
        ''' </summary>
        Public Sub New(ByVal sRoot As AddDomain)
            objRootDomain = sRoot
        End Sub

        '5-24-12 This just keeps showing until we are done
        Private Sub WarnInterface() Handles Me.DomainInfo
            ' Each handler creates its own Form1ProgressBar instance.
            Call ShowMustHaveInterface()
            Call HideMustHaveInterface()
        End Sub

        Private Sub ShowMustHaveInterface()
            'If our form isn't visable then show it already
            If bFormVis = True Then Exit Sub
            bFormVis = True
            Dim objInt As New Form1ProgressBar
            objInt.ProgressAndMessage(Localization.StringResources.LocalizedText06)

        End Sub

        Private Sub HideMustHaveInterface()
            If bFormVis = False Then Exit Sub
            Dim objInt As New Form1ProgressBar
            objInt.ProgressOnly()

        End Sub

        ''' <summary>
        ''' Returns this instance before the background threads finish, and AttachDomain keeps
        ''' adding to it from another thread.
        ''' </summary>
        Public ReadOnly Property ArrDomains() As List(Of AddDomain)
            Get
                'set the security groups
                Call EnumerateMustHaveSecurityGroups()

                'return it
                Return Me
            End Get
        End Property

        ''' <summary>
        ''' Also starts enumeration on first read. It becomes True only after the contact loop ends,
        ''' including when that loop fails.
        ''' </summary>
        Public ReadOnly Property ThreadsAreDone() As Boolean
            Get
                'set the security groups
                Call EnumerateMustHaveSecurityGroups()

                'return it
                Return bThreadsAreDone
            End Get
        End Property

        ''' <summary>
        ''' Read once per instance; later forest changes are not picked up.
        ''' </summary>
        Private ReadOnly Property DomCol() As DomainCollection
            Get
                If colDoms Is Nothing Then
                    colDoms = Domain.GetCurrentDomain.Forest.Domains()
                End If
                Return colDoms
            End Get
        End Property

        Private ReadOnly Property ForestTrusts() As TrustRelationshipInformationCollection
            Get
                If colForestTrusts Is Nothing Then
                    colForestTrusts = Domain.GetCurrentDomain.Forest.GetAllTrustRelationships()
                End If
                Return colForestTrusts
            End Get
        End Property

        Private ReadOnly Property ArrThreads() As List(Of AddThread)
            Get
                If lstThreads Is Nothing Then
                    lstThreads = New List(Of AddThread)
                End If
                Return lstThreads
            End Get
        End Property

        ''' <summary>
        ''' Only the root step has its own handler. A failure reading the forest or its trusts
        ''' reaches the caller, and because the flag is already set it is not tried again.
        ''' </summary>
        Private Sub EnumerateMustHaveSecurityGroups()
            'no sense calling on every refresh
            If bPerformingAction = True Then Exit Sub
            bPerformingAction = True

            'first add our root domain
            Call AssembleArrDomains()

            '********************************************************************
            'now enumerate all of the current domain forest groups
            '********************************************************************
            'then do all other domains in forest
            Call AssembleForestDomains()
            '********************************************************************
            'now enumerate all of the current domain forest groups plus the trusted forests within the current domain
            '********************************************************************
            Call AssembleDomPlusForestTrusts()
            'then do all other in forest trusts
            Call AssembleForestTrusts()

            'Now we will contact/sort everything
            Call StartContactingDomains()
            ' The contact and sort threads start together. The sort thread waits on
            ' bThreadsAreDone, which only the contact thread sets.
            Call StartSortingDomains()

        End Sub

        Private Sub AssembleArrDomains()
            Try

                'warn about long page load
                RaiseEvent DomainInfo()

                'first add our root domain
                Call CreateRootDomain()

            Catch ex As Exception
                Dim objEr As New ErrControl(ex)
                objEr.FormErCon()
            End Try
        End Sub

        Private Sub CreateRootDomain()
            'Our root domain 
            Add(objRootDomain)
        End Sub

        Private Sub AssembleForestDomains()
            Dim objDom As Domain
            For Each objDom In DomCol()
                Call AssembleDomains(objDom.Name, False)
            Next
        End Sub

        Private Sub AssembleDomPlusForestTrusts()
            Dim objDom As Domain
            For Each objDom In DomCol()
                Call AssembleFamilyForestTrusts(objDom)
            Next
        End Sub

        ''' <summary>
        ''' Covers trusts held by each domain in the forest; AssembleForestTrusts covers the
        ''' forest-level ones.
        ''' </summary>
        Private Sub AssembleFamilyForestTrusts(ByVal objDom As Domain)
            Dim objTrust As TrustRelationshipInformation
            For Each objTrust In objDom.GetAllTrustRelationships()
                Call AssembleDomains(objTrust.TargetName, False)
            Next
        End Sub

        Private Sub AssembleForestTrusts()
            Dim objTrust As TrustRelationshipInformation
            For Each objTrust In ForestTrusts()
                Call AssembleDomains(objTrust.TargetName, False)
            Next
        End Sub

        ''' <summary>
        ''' Skips names already listed, names without the separator, and names already being
        ''' contacted, all compared case-insensitively.
        ''' </summary>
        Private Sub AssembleDomains(ByVal strDnsDom As String, ByVal bIsFamily As Boolean)
            'first exit if the domain is already contained in our collection
            If IsDomainPresent(strDnsDom) = True Then Exit Sub
            'make sure that it isn't a creators group or anything like that
            If IsInvalidDomain(strDnsDom) = True Then Exit Sub
            'makes sure we aren't creating a thread for it
            If IsThreadPresent(strDnsDom) = True Then Exit Sub

            ' AddThread starts contacting in its constructor, so lookups run while enumeration
            ' continues.
            ArrThreads.Add(New AddThread(strDnsDom, bIsFamily))

        End Sub

        Private Sub StartContactingDomains()
            ' A foreground thread, so the process stays alive until polling ends.
            Dim newThread As New Threading.Thread(AddressOf MakeDomainsInvoke)
            newThread.Start()
        End Sub

        Private Sub MakeDomainsInvoke()
            Try

                Call ContactDomains()
            Catch ex As Exception
                Dim objEr As New ErrControl(ex)
                objEr.FormErCon()

            Finally
                ' Set in Finally so that the sort thread's wait ends even when contacting fails.
                bThreadsAreDone = True
            End Try

        End Sub

        Private Sub ContactDomains()

            ' Each pass adds whichever domains have finished and were reached, then reports
            ' whether every thread has finished.
            While IsDone() = False
                Thread.Sleep(Localization.NumericLimits.ValueUpperF)

            End While

        End Sub

        Private Function IsDone() As Boolean
            AttachAllDomains()
            Return ThreadsDone()
        End Function

        Private Function ThreadsDone() As Boolean

            For Each objThread As AddThread In ArrThreads
                If objThread.IsDone = False Then Return False
            Next

            Return True

        End Function

        Private Sub AttachAllDomains()
            For Each objThread As AddThread In ArrThreads
                Call AttachDomain(objThread)
            Next
        End Sub

        ''' <summary>
        ''' Only finished, reachable domains not yet in the list are added; failed ones stay only in
        ''' ArrThreads.
        ''' </summary>
        Private Sub AttachDomain(ByVal objThread As AddThread)
            If objThread.IsDone = False Then Exit Sub
            If objThread.IsContacted = False Then Exit Sub
            If IsDomainPresent(objThread.DnsDomain) = True Then Exit Sub

            Add(New AddDomain(objThread))
        End Sub

        Private Sub StartSortingDomains()
            Dim newThread As New Threading.Thread(AddressOf SortDomainsInvoke)
            newThread.IsBackground = True
            newThread.Start()
        End Sub

        Private Sub SortDomainsInvoke()
            Try

                Call SortDomains()
                ' One more pass after the wait, so messages for threads that finished since the
                ' last pass are shown.
                Call InvokeSort()
                ' The wait above only ends once SecondForm is created, so this Invoke has no
                ' Created check.
                Call DisplayDomComplete()

            Catch ex As Exception
                Dim objEr As New ErrControl(ex)
                objEr.FormErCon()
            End Try
        End Sub

        Private Sub SortDomains()

            While CheckSort() = False
                'calls the form to avoid the dumb cross threading errors
                Call InvokeSort()
                ' While waiting, each pass reports newly failed domains on the UI thread.
                Thread.Sleep(Localization.NumericLimits.ValueLowerF)
            End While

        End Sub

        ''' <summary>
        ''' Falls through to False while the form is not created or threads are still running.
        ''' </summary>
        Private Function CheckSort() As Boolean
            'wait until the form is created
            If Localization.UiControls.SecondForm.Created = False Then
            Else
                'if threads are done it's true
                If bThreadsAreDone = True Then Return True
            End If

        End Function

        Private Sub InvokeSort()
            'check if form exists
            'exit conditions if form isn't there or it isn't created yet of course
            If Localization.UiControls.SecondForm.Created = False Then Exit Sub
            ' Invoke blocks this worker until the UI thread has run SortDomainsForm, which is why
            ' the list and the UI controls are touched only there.
            Localization.UiControls.SecondForm.Invoke(New UiCallback(AddressOf SortDomainsForm))
        End Sub

        Private Sub SortDomainsForm()
            'letting the users know what domains were found and compiled/connected to
            'Form is not being added by thread. That just messes up the invoking
            ConfirmDomainContact()
            'has to be sorted and such here.
            DisplayDomains()
        End Sub

        Private Sub ConfirmDomainContact()
            For Each objThread As AddThread In ArrThreads()
                Call AddConfirm(objThread)
            Next
        End Sub

        'add a confirmation message
        Private Sub AddConfirm(ByVal objThread As AddThread)
            ' Only finished threads that could not reach their domain are reported, each once.
            ' MessageIsShown is read and set only on the UI thread.
            If objThread.IsDone = False Then Exit Sub
            If objThread.IsContacted = True Then Exit Sub
            If objThread.MessageIsShown = True Then Exit Sub

            objThread.MessageIsShown = True
            Dim objOut As New WriteOutput
            objOut.WriteToOutputBox(objThread.Message)
        End Sub

        ''' <summary>
        ''' ToolButton1 is never disabled here, so once more than one domain is present it is
        ''' enabled a single time.
        ''' </summary>
        Private Sub DisplayDomains()

            'nothing to show with only one domain
            If Me.Count <= 1 Then Exit Sub

            'if already enabled it obviously has been sorted so just get out
            If Localization.UiControls.ToolButton1.Enabled = True Then Exit Sub

            'now enable it
            Localization.UiControls.ToolButton1.Enabled = True


        End Sub

        Private Sub DisplayDomComplete()
            Localization.UiControls.SecondForm.Invoke(New UiCallback(AddressOf DisplayDomCompleteForm))
        End Sub

        Private Sub DisplayDomCompleteForm()
            Dim objOut As New WriteOutput
            objOut.WriteToOutputBox(Localization.InterfaceStrings.strFrInterfaceApplicationDataloadedsuccessfully)

        End Sub

        ''' <summary>
        ''' Falls through to False for any name containing the separator.
        ''' </summary>
        Private Function IsInvalidDomain(ByVal strDom As String) As Boolean
            'so a validdomain always contains a dot. We show that here
            'doing in enumerate since that is the shortest chain I can find
            If strDom.Contains(Localization.Separators.strDot) = True Then
            Else
                Return True
            End If
        End Function

        ''' <summary>
        ''' False when no thread matches, including when the list is empty.
        ''' </summary>
        Private Function IsThreadPresent(ByVal strDom As String) As Boolean
            'checks to see if thread is already present
            For Each objThread As AddThread In ArrThreads()
                If objThread.DnsDomain.ToLower(CultureInfo.CurrentCulture) = strDom.ToLower(CultureInfo.CurrentCulture) Then
                    Return True
                End If
            Next
        End Function

        ''' <summary>
        ''' False when the list is empty or nothing matches.
        ''' </summary>
        Private Function IsDomainPresent(ByVal strDom As String) As Boolean
            'checks to see if domain is already present
            For Each objDomain As AddDomain In Me
                If objDomain.DnsDomain.ToLower(CultureInfo.CurrentCulture) = strDom.ToLower(CultureInfo.CurrentCulture) Then
                    Return True
                End If
            Next
        End Function

    End Class

    '05-09-2011 This class is on a new thread and it contacts a domain so its a quicker load time
    Public Class AddThread

        'The confirm message that the object is ready for insertation
        Public IsDone As Boolean
        'May not have been able to contact the domain
        Public IsContacted As Boolean
        'sometimes we can't contact the same domain we display the message once for now
        Public MessageIsShown As Boolean
        'This is our message
        Public Message As String
        'this is the ldap domain created from our dns name if contacted
        Public LdapDom As String
        'this is the domains dns name
        Public DnsDomain As String
        'This tells us if we should show the domain as a family option in our menus
        Public IsFamily As Boolean

        'default thread so we disable double click while this thread is active
        Private thThread As Thread
        'all internal fields that are only created when needed
        Private strCurDcLdapDom As String 'our dcs ldap version of our variable

        ''' <summary>
        ''' DnsDomain and IsFamily are assigned before the thread starts, so CreateLdapDomain sees
        ''' them.
        ''' </summary>
        Public Sub New(ByVal sDnsDomain As String, ByVal sIsFamily As Boolean)
            'name of the ldap domain from the dns domain
            DnsDomain = sDnsDomain
            'parent domain or forest trust
            IsFamily = sIsFamily
            'start our thread
            NewThread.Start()
        End Sub

        Public ReadOnly Property NewThread() As Thread
            Get
                If thThread Is Nothing Then
                    ' Background, so an unfinished lookup does not keep the process open.
                    thThread = New Thread(AddressOf CreateLdapDomain)
                    'add the ability to kill this thread
                    thThread.IsBackground = True
                End If
                Return thThread
            End Get
        End Property

        ''' <summary>
        ''' Cached after the first call, so CreateLdapDomain does one lookup even though it reads
        ''' this twice. Nothing means no form of the name connected.
        ''' </summary>
        Private ReadOnly Property GetLdapDom() As String
            Get
                If strCurDcLdapDom Is Nothing Then
                    strCurDcLdapDom = (New MustHaveGetLdap(DnsDomain)).Ldap()
                End If
                Return strCurDcLdapDom
            End Get
        End Property

        Private Sub CreateLdapDomain()
            Try

                'now creates the correct ldap domain name for easy ip address lookups
                'curDomain may have been valid but the LdapDom may be different which is why we test it here
                If GetLdapDom() Is Nothing Then
                    Me.Message = Localization.InterfaceStrings.strFrInterfaceDomaincouldnotbecontacted(DnsDomain)
                Else
                    Me.IsContacted = True
                    'if we have the Ldapdomain we set it here
                    Me.LdapDom = GetLdapDom()
                End If

            Catch ex As Exception
                Dim objEr As New ErrControl(ex)
                objEr.FormErCon()
            Finally
                ' Set last, after Message or LdapDom, and even on an exception, so IsDone marks
                ' the end of the attempt either way.
                Me.IsDone = True
            End Try
        End Sub

    End Class

    ''' <summary>
    ''' Copy of the domain list, sorted with AddDomainDnsLengthComparer in descending order. Despite
    ''' the name, it holds AddDomain objects.
    ''' </summary>
    Public Class MustHaveDomDnsNames
        Private iDomNames As ArrayList

        Public ReadOnly Property ArrDomDnsNames() As ArrayList
            Get
                Call MakeDomNames()
                Return iDomNames
            End Get
        End Property

        Private Sub MakeDomNames()
            Try
                ' Rebuilt on every read until the domain threads have finished and a list exists;
                ' after that the same list is returned.
                If Localization.Helpers.MustHaveHelper.DomainThreadsAreFinished = True AndAlso iDomNames IsNot Nothing Then
                    Exit Sub
                End If
                'recreate
                Call CreateNewArray()
                'First set our domain names array
                Call BuildDomNames()
                'Then sort our domain names array
                Call SortDomNames()

            Catch ex As Exception
                Dim objEr As New ErrControl(ex)
                objEr.FormErCon()
            End Try
        End Sub

        Private Sub CreateNewArray()
            'Create a new array
            iDomNames = New ArrayList
        End Sub

        Private Sub BuildDomNames()
            For Each objDomain As AddDomain In Localization.Helpers.MustHaveHelper.ArrDomains
                iDomNames.Add(objDomain)
            Next
        End Sub

        Private Sub SortDomNames()
            iDomNames.Sort(New Localization.AddDomainDnsLengthComparer(SortOrder.Descending))
        End Sub

    End Class

    ''' <summary>
    ''' Finds an LDAP name for a DNS domain by trying two forms and keeping the first that connects.
    ''' The result is Nothing when neither connects.
    ''' </summary>
    Public Class MustHaveGetLdap
        Private strDnsDomain As String
        Private strGtLdapDomain As String

        Public Sub New(ByVal strDnsDomain As String)
            Me.strDnsDomain = strDnsDomain
        End Sub


        'Gets the ldap domain that is used for our ldap and all queries
        Public Function Ldap() As String
            ' Each step catches its own errors, so a failure in the first still lets the second
            ' run.
            Try
                'get GL DC object name from dns name
                Call TestLdapDomain1st()
                Call TestLdapDomain2nd()

            Catch ex As Exception
                Dim objEr As New ErrControl(ex)
                objEr.FormErCon()
            End Try
            'return our glLDAPDCObjectnameroot
            Return strGtLdapDomain
        End Function


        'First try the actual convert without any dcs
        Private Sub TestLdapDomain1st()
            Try
                If strGtLdapDomain IsNot Nothing Then Exit Sub

                'Now creates the correct ldap domain name for easy ip address lookups
                Dim strLdapDom As String = String.Concat(Localization.StringResources2.LdapDcPrefix, Replace(strDnsDomain, Localization.Separators.strDot, Localization.StringResources2.CommaDcPrefixLower, 1, -1, CompareMethod.Binary))
                ' Replace with start 1 and count -1 swaps every separator with a binary compare. A
                ' name with two separators becomes three labels joined by CommaDcPrefixLower.
                Dim objTestLdap As New MustHaveTestLdap(strLdapDom)
                'if we aren't getting it exit here
                If objTestLdap.IsConnected = False Then Exit Sub
                strGtLdapDomain = strLdapDom

            Catch ex As Exception
                Dim objEr As New ErrControl(ex)
                objEr.FormErCon()
            End Try
        End Sub

        'Then try with dc addition from dns name
        Private Sub TestLdapDomain2nd()
            Try
                If strGtLdapDomain IsNot Nothing Then Exit Sub

                ' Only tried when the first form did not connect. It puts the full DNS name before
                ' SlashDcPrefix, followed by the same converted labels.
                Dim strLdapDom As String = String.Concat(Localization.StringResources2.LdapPrefix, strDnsDomain, Localization.StringResources2.SlashDcPrefix, Replace(strDnsDomain, Localization.Separators.strDot, Localization.StringResources2.CommaDcPrefixLower, 1, -1, CompareMethod.Binary))

                Dim objTestLdap As New MustHaveTestLdap(strLdapDom)
                'if we aren't getting it exit here
                If objTestLdap.IsConnected = False Then Exit Sub
                strGtLdapDomain = strLdapDom

            Catch ex As Exception
                Dim objEr As New ErrControl(ex)
                objEr.FormErCon()
            End Try
        End Sub

    End Class

End Namespace
