Imports System.Timers
Imports System.ComponentModel
Imports System.Globalization
Imports System.DirectoryServices
Imports System.Threading
Imports System.DirectoryServices.ActiveDirectory

Namespace AducPlus


''' <summary>
''' Cache of share lists, one ShareServer per computer, matched case-insensitively under the current
''' culture. The whole list is dropped when tmrControl elapses while no lookup or edit is in
''' progress.
''' </summary>
Public Class ShareServers
    Inherits List(Of ShareServer)

    ''' <summary>
    ''' The timer keeps its default repeat, so a tick that finds bPerformingAction set does nothing
    ''' and the clear is tried again one interval later. Elapsed is raised on a thread-pool thread,
    ''' so the check and the clear are made under objLock.
    ''' </summary>
    Private tmrControl As New System.Timers.Timer

    Private objCurrentServer As ShareServer
    ''' <summary>
    ''' Set for the length of every public lookup or edit so that the timer does not empty the list
    ''' in the middle of one.
    ''' </summary>
    Private bPerformingAction As Boolean
    Private ReadOnly objLock As New Object

    '********************************************************************************************
    'Public Sub
    'Name:          New
    'Purpose:       Just sets our timer interval
    'Date Created:  
    '
    'Parameters
    '   None
    '
    'Modification History:
    '   5-29-07     Changed to a long timer
    '               When we have multiple shares and only one server,
    '               the ui just locks up as it has to continually go get share permissions
    '               which is a resource intensive wmi call. We will just store information
    '               once. In repair code we will just make a call to wmi code so they should
    '               be pulling up to date information.
    '********************************************************************************************
    Public Sub New()

        'handles our elapsed event
        AddHandler tmrControl.Elapsed, AddressOf HandlesShareServersTimer

        'our timer only lasts a while. Just to protect against loops keeping it in memory.
        Me.tmrControl.Interval = Localization.NumericLimits.ValueLowerE

    End Sub

    '********************************************************************************************
    'Private Sub
    'Name:          HandlesShareServersTimer
    'Purpose:       Checks if we need to resend our special requests to stop our timer
    '               and to also kill our object
    'Date Created:  
    '
    'Parameters
    '   None
    '
    'Modification History:
    '   
    '********************************************************************************************
    Private Sub HandlesShareServersTimer(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs)

        'handles elapsed event
        'Only do if we are not actually in progress of getting our data
        SyncLock objLock
            If Me.bPerformingAction = True Then

            Else
                'Clears our servers (after if)
                Me.Clear()

                'Now stops our timer
                tmrControl.Stop()

            End If
        End SyncLock

    End Sub

    Private Sub BeginAction()
        SyncLock objLock
            Me.bPerformingAction = True
        End SyncLock
    End Sub

    '********************************************************************************************
    'Public Function
    'Name:          GetShares
    'Purpose:       Checks if our shareserver object has been created, if not,
    '               then creates it grabbing all of the shares
    'Date Created:  
    '
    'Parameters
    '   sChecker - Our checker that has the server we need to grab the share information from
    '
    'Modification History:
    '   
    '********************************************************************************************
    Public Function GetShares(ByVal sChecker As ConnChecker) As List(Of AddShareProps)

        Try
            ' Must be set before the IsMember check so that a tick cannot clear the list between
            ' the check and the add.
            Call Me.BeginAction()

            ' A cached server is not queried again. Its shares come from the cached checker, and
            ' sChecker.Shares is left untouched.
            If Me.IsMember(sChecker.Computer) = True Then
            Else

                ' The shares are stored on sChecker before the ShareServer is built, so the cached
                ' server exposes them through its Checker.
                sChecker.Shares = (New WMIshares(sChecker)).Shares

                'we didn't have it create it and add the shares
                Call AddServer(New ShareServer(sChecker))

            End If

        Catch ex As Exception
            Dim objEr As ErrControl
            objEr = New ErrControl(ex)
            Call objEr.FormErCon()

        Finally
            Me.bPerformingAction = False
        End Try

        ' This lookup runs after Finally has cleared the flag and outside the Try, so an error
        ' here reaches the caller instead of ErrControl.
        Return Me.CurrentServer(sChecker.Computer).Checker.Shares

    End Function


    '********************************************************************************************
    'Public Function
    'Name:          GetShares
    'Purpose:       Checks if our shareserver object has been created if not
    '               then creates it grabbing all of the shares
    'Date Created:  
    '
    'Parameters
    '   sChecker        - Our checker that has the server we need to grab the share information from
    '   sLocalPath      - The local path that we want to add to the share permission
    '
    'Modification History:
    '  
    '********************************************************************************************
    Public Function GetShares(ByVal sChecker As ConnChecker, ByVal sLocalPath As String) As List(Of AddShareProps)

        'our list to return
        Dim lstShareProps As New List(Of AddShareProps)
        Try
            Me.bPerformingAction = True
            ' Reads sChecker.Shares directly and does not consult the cache. A failure shows the
            ' error form, and whatever matches were found before it are returned. The result is
            ' never Nothing, only possibly empty.
            For Each ShareProp As AddShareProps In sChecker.Shares
                If ShareProp.LocalPath.ToLower(CultureInfo.CurrentCulture) = sLocalPath.ToLower(CultureInfo.CurrentCulture) Then

                    lstShareProps.Add(ShareProp)

                End If

            Next

        Catch ex As Exception
            Dim objEr As New ErrControl(ex)
            objEr.FormErCon()
        Finally
            Me.bPerformingAction = False
        End Try
        'return our list
        Return lstShareProps

    End Function

    '********************************************************************************************
    'Public Function
    'Name:          GetShares
    'Purpose:       Checks if our shareserver object has been created if not
    '               then creates it grabbing all of the shares
    'Date Created:  
    '
    'Parameters
    '   sChecker        - Our checker that has the server we need to grab the share information from
    '   sLocalPath      - The local path that we want to add to the share permission
    '
    'Modification History:
    '  
    '********************************************************************************************
    Public Function GetShares(ByVal sChecker As ConnChecker, ByVal sLocalPath As String, ByVal sShareName As String) As List(Of AddShareProps)

        'our list to return
        Dim lstShareProps As New List(Of AddShareProps)

        Try
            Me.bPerformingAction = True
            ' Name and local path must both match, ignoring case. Duplicate entries are all
            ' returned.
            For Each objShareProp As AddShareProps In sChecker.Shares
                If objShareProp.ShareName.ToLower(CultureInfo.CurrentCulture) = sShareName.ToLower(CultureInfo.CurrentCulture) AndAlso _
                   objShareProp.LocalPath.ToLower(CultureInfo.CurrentCulture) = sLocalPath.ToLower(CultureInfo.CurrentCulture) Then

                    lstShareProps.Add(objShareProp)

                End If

            Next

        Catch ex As Exception
            Dim objEr As New ErrControl(ex)
            objEr.FormErCon()
        Finally
            Me.bPerformingAction = False
        End Try
        'return our list

        Return lstShareProps

    End Function

    '********************************************************************************************
    'Public Function
    'Name:          GetShare
    'Purpose:       Checks if our shareserver object has been created if not
    '               then creates it grabbing all of the shares
    'Date Created:  
    '
    'Parameters
    '   sChecker        - Our checker that has the server we need to grab the share information from
    '   sLocalPath      - The local path that we want to add to the share permission
    '
    'Modification History:
    '   
    '********************************************************************************************
    Public Function GetShare(ByVal sChecker As ConnChecker, ByVal sLocalPath As String, ByVal sShareName As String) As AddShareProps

        'our share to return
        Dim objShareProp As AddShareProps = Nothing
        Dim bWasPerforming As Boolean = Me.bPerformingAction

        Try
            Me.bPerformingAction = True
            ' Returns the first entry matching both name and path, or Nothing when there is none.
            For Each objProp As AddShareProps In sChecker.Shares
                If objProp.ShareName.ToLower(CultureInfo.CurrentCulture) = sShareName.ToLower(CultureInfo.CurrentCulture) AndAlso _
                   objProp.LocalPath.ToLower(CultureInfo.CurrentCulture) = sLocalPath.ToLower(CultureInfo.CurrentCulture) Then

                    objShareProp = objProp
                    Exit For

                End If

            Next

        Catch ex As Exception
            Dim objEr As New ErrControl(ex)
            objEr.FormErCon()
        Finally
            Me.bPerformingAction = bWasPerforming
        End Try
        'return our share

        Return objShareProp

    End Function

    '********************************************************************************************
    'Private Sub
    'Name:          AddServer
    'Purpose:       Adds a shareserver object to our collection which is actually a simple list

    'Date Created:  
    '
    'Parameters
    '   objShareServer - Our share server with the checker that has the share information
    '
    'Modification History:
    '   
    '********************************************************************************************
    Private Sub AddServer(ByVal objShareServer As ShareServer)

        'don't add if null
        If objShareServer Is Nothing Then Exit Sub

        ' The server is added before the timer check, so the first add is what starts the expiry
        ' countdown.
        Me.Add(objShareServer)

        'our list needs to clear itself
        'First check if our timer is already enabled
        'we don't want to start it up twice
        If tmrControl.Enabled Then

        Else
            ' A running timer is left alone. The whole list is therefore dropped one interval
            ' after the first server was added, not after the latest one.
            Call tmrControl.Start()
        End If

    End Sub

    '********************************************************************************************
    'Public Function
    'Name:          RemoveShare
    'Purpose:       Removes a share from our shareserver object

    'Date Created:  
    '
    'Parameters
    '
    'Modification History:
    '   
    '********************************************************************************************
    Public Sub RemoveShare(ByVal sLitem As myListViewItem, ByVal sShareName As String)

        Try
            Call Me.BeginAction()
            'Checks to see if our collection has the server, if it doesn't we could run into problems
            If Me.IsMember(sLitem.Text) = True Then

                ' Matches on share name only. The first share with that name is the one removed.
                For Each objShareProps As AddShareProps In Me.CurrentServer(sLitem.Text).Checker.Shares
                    'name correct we remove
                    If objShareProps.ShareName.ToLower(CultureInfo.CurrentCulture) = sShareName.ToLower(CultureInfo.CurrentCulture) Then

                        'this permission
                        'First add it so when we adjust it will actually look up its current permission
                        Call AddAdjustment(objShareProps, True, False)

                        'now remove it
                        Me.CurrentServer(sLitem.Text).Checker.Shares.Remove(objShareProps)

                        ' Leaving here is required, because continuing a For Each after Remove on
                        ' the same List throws InvalidOperationException. Finally still runs and
                        ' clears the flag.
                        Exit Sub

                    End If

                Next
            End If

        Catch ex As Exception
            Dim objEr As New ErrControl(ex)
            objEr.FormErCon()
        Finally
            Me.bPerformingAction = False
        End Try

    End Sub

    '********************************************************************************************
    'Public Function
    'Name:          AddShare
    'Purpose:       Adds a share

    'Date Created:  
    '
    'Parameters
    '   sLitem - The actual listview item we will use to connect and check our server
    '   sShareProps - The share we will add
    '
    'Modification History:
    '   
    '********************************************************************************************
    Public Sub AddShare(ByVal sLitem As myListViewItem, ByVal sShareProps As AddShareProps)

        Try
            ' When the server is not cached, nothing is added and no adjustment is recorded.
            Call Me.BeginAction()
            'we add it to our class
            'Checks to see if our collection has the server, if it doesn't we could run into problems
            If Me.IsMember(sLitem.Text) = True Then

                'we need to add our checker to it as well
                'this permission group doesn't have a checker the current server does
                sShareProps.Checker = CurrentServer(sLitem.Text).Checker

                'permissions correct add it
                Me.CurrentServer(sLitem.Text).Checker.Shares.Add(sShareProps)

                'Add shareprop to our adjustments
                'wont do anything until we start clicking ok or apply
                Call AddAdjustment(sShareProps, False, True)

            End If


        Catch ex As Exception
            Dim objEr As New ErrControl(ex)
            objEr.FormErCon()

        Finally
            Me.bPerformingAction = False
        End Try

    End Sub

    '********************************************************************************************
    'Public Function
    'Name:          ChangeShare
    'Purpose:       Changes a share

    'Date Created:  
    '
    'Parameters
    '   sLitem - The actual listview item we will use to connect and check our server
    '   sShareProps - The share with its new settings
    '
    'Modification History:
    '   
    '********************************************************************************************
    Public Sub ChangeShare(ByVal sLitem As myListViewItem, ByVal sShareProps As AddShareProps)

        Try
            ' If no share matches both path and name, reading objShare.AdsPaths throws. The error
            ' form is then shown before anything is removed. The replacement entry keeps the old
            ' entry's AdsPaths and Checker and is appended at the end of the list.
            Call Me.BeginAction()
            'we add it to our class
            'Checks to see if our collection has the server, if it doesn't we could run into problems
            If Me.IsMember(sLitem.Text) = True Then

                'their is currently one permission so we remove it
                Dim objShare As AddShareProps = Me.GetShare(CurrentServer(sLitem.Text).Checker, sShareProps.LocalPath, sShareProps.ShareName)

                'now add our adspath permission over that way we only affect this one 
                sShareProps.AdsPaths = objShare.AdsPaths

                'add the checker as well
                sShareProps.Checker = objShare.Checker

                'remove the old one
                Me.CurrentServer(sLitem.Text).Checker.Shares.Remove(objShare)

                'permissions correct add it
                Me.CurrentServer(sLitem.Text).Checker.Shares.Add(sShareProps)

                'Add shareprop to our adjustments
                'wont do anything until we start clicking ok or apply
                Call AddAdjustment(sShareProps, False, False)


            End If


        Catch ex As Exception
            Dim objEr As New ErrControl(ex)
            objEr.FormErCon()

        Finally
            Me.bPerformingAction = False
        End Try

    End Sub

    '********************************************************************************************
    'Private Function
    'Name:          AddAdjustment
    'Purpose:       Adds an adjustment to the addadjust class

    'Date Created:  
    '
    'Modification History:
    '   
    '********************************************************************************************
    Private Sub AddAdjustment(ByVal objShareProps As AddShareProps, ByVal bRemoveSelected As Boolean, ByVal bAddAces As Boolean)

        'creates our add adjust
        Localization.ListCaches.Cache2.Add(New AddAdjust(objShareProps, bRemoveSelected, bAddAces))

    End Sub

    '********************************************************************************************
    'Public Default Property
    'Name:          IsMember
    'Purpose:       Checks to see if the server is a member of our collection

    'Date Created:  
    '
    'Modification History:
    '   
    '********************************************************************************************
    Default Public ReadOnly Property IsMember(ByVal sComputerName As String) As Boolean
        Get
            ' False on an empty list. As the default property, indexing this list with a string
            ' returns this Boolean rather than a ShareServer.
            Dim bFound As Boolean

            For Each objSh As ShareServer In Me
                If objSh.ComputerName.ToLower(CultureInfo.CurrentCulture) = sComputerName.ToLower(CultureInfo.CurrentCulture) Then
                    bFound = True
                    Exit For
                End If

            Next
            'returns true if it is
            Return bFound
        End Get
    End Property

    '********************************************************************************************
    'Public Property
    'Name:          CurrentServer
    'Purpose:       Since this a collection it maintains a current server
    '               This finds the current share server in our collection
    'Date Created:  
    '
    'Parameters
    '   None
    '
    'Modification History:
    '   
    '********************************************************************************************
    Public ReadOnly Property CurrentServer(ByVal sComputerName As String) As ShareServer
        Get
            ' Comparison is case-insensitive under the current culture, like IsMember, so a name
            ' that passes IsMember is found here.
            objCurrentServer = Nothing
            For Each objShareServer As ShareServer In Me
                If objShareServer.ComputerName.ToLower(CultureInfo.CurrentCulture) = sComputerName.ToLower(CultureInfo.CurrentCulture) Then
                    objCurrentServer = objShareServer
                    Exit For
                End If
            Next
            Return objCurrentServer
        End Get
    End Property

End Class

'********************************************************************************************
'Name:          ShareServer
'Purpose:       Just a class that has the computer name and the actual Checker
'Date Created:  
'********************************************************************************************
Public Class ShareServer
    'public so all have access
    Public Checker As ConnChecker
    ''' <summary>
    ''' Filled from Checker.Computer on first read and kept. Later changes to Checker or to its
    ''' Computer do not change the name this server is matched by.
    ''' </summary>
    Private strComputerName As String

    Public Sub New(ByVal sChecker As ConnChecker)

        'our checker
        Me.Checker = sChecker

    End Sub

    Public ReadOnly Property ComputerName() As String
        Get
            If strComputerName Is Nothing Then
                strComputerName = Me.Checker.Computer
            End If
            Return strComputerName
        End Get
    End Property

End Class

''' <summary>
''' Cache of DFS link properties with the same timed clear as ShareServers, using its own interval
''' constant.
''' </summary>
Public Class DfsLinkProps
    Inherits List(Of AddLinkProps)

    Private tmrControl As New System.Timers.Timer
    Private bPerformingAction As Boolean
    Private ReadOnly objLock As New Object

    Public Sub New()
        'handles our elapsed event
        AddHandler tmrControl.Elapsed, AddressOf HandlesLinkTimer
        'our timer only lasts a while. Just to protect against loops keeping it in memory.
        Me.tmrControl.Interval = Localization.NumericLimits.ValueUpperE
    End Sub

    ''' <summary>
    ''' Skips the clear while GetLink is running; the repeating timer tries again at the next
    ''' interval.
    ''' </summary>
    Private Sub HandlesLinkTimer(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs)
        'handles elapsed event
        'Only do if we are not actually in progress of getting our data
        SyncLock objLock
            If Me.bPerformingAction = True Then

            Else
                'Clears our links (after if)
                Me.Clear()

                'Now stops our timer
                tmrControl.Stop()

            End If
        End SyncLock
    End Sub

    ''' <summary>
    ''' Returns the cached entry when LinkName matches sDfsLink ignoring case; otherwise it queries
    ''' through ApiDfs. Returns Nothing if the query fails.
    ''' </summary>
    Public Function GetLink(ByVal sDfsLink As String) As AddLinkProps

        'first set it to nothing
        Dim LinkProperty As AddLinkProps = Nothing

        Try

            ' Exit Try below still runs Finally, so the flag is cleared on the cached path too.
            SyncLock objLock
                Me.bPerformingAction = True
            End SyncLock

            'first attempts to find them in our collection
            LinkProperty = FindLink(sDfsLink)

            'if nothing try to find them
            'otherwise return it
            If LinkProperty IsNot Nothing Then Exit Try

            'we didn't have it create it and add the link
            'So we got it so add it to our collection
            Dim DfsController As New ApiDfs(sDfsLink)

            ' A Nothing result is not cached (AddLink ignores it), so a failed link is queried
            ' again on the next call.
            LinkProperty = DfsController.GetData

            'Only do the below if we don't have it. 
            Call AddLink(LinkProperty)


        Catch ex As Exception
            Dim objEr As New ErrControl(ex)
            objEr.FormErCon()

        Finally
            Me.bPerformingAction = False
        End Try

        'return either way
        Return LinkProperty

    End Function

    Private Sub AddLink(ByVal objLinkProperty As AddLinkProps)

        'don't add if null
        If objLinkProperty Is Nothing Then Exit Sub

        'our list needs to clear itself
        'First check if our timer is already enabled
        'we don't want to start it up twice
        Me.Add(objLinkProperty)

        'Check if our timer is enabled
        If tmrControl.Enabled Then

        Else
            ' Started only when not already running, so the whole list expires one interval after
            ' the first link was cached.
            Call tmrControl.Start()
        End If

    End Sub

    ''' <summary>
    ''' Returns Nothing when no cached link matches.
    ''' </summary>
    Private Function FindLink(ByVal strLink As String) As AddLinkProps

        Dim LinkProperty As AddLinkProps = Nothing

        For Each LinkProp As AddLinkProps In Me
            If LinkProp.LinkName.ToLower(CultureInfo.CurrentCulture) = strLink.ToLower(CultureInfo.CurrentCulture) Then
                LinkProperty = LinkProp
                Exit For
            End If
        Next
        Return LinkProperty

    End Function

End Class

End Namespace
