' Resolves a UNC path, optionally tied to an account name and an ADs path, into facts about where
' it lives: the server, the share it sits under, the share's local path on that server, share
' comments, limits and rights, the other shares on the same local folder, and the folder's size.
' GetUNCprops computes everything lazily and caches it in its private fields, each public Ret*
' method first checking UNCpathIsValid. Data flows from the normalised UNCpath through the DFS
' test to ComputerString and ComputerName, then to a ConnChecker whose Shares list is matched by
' RootShareName to give RootShare and LocalPath. A single pass, CheckForSharedServers, then sorts
' every share on that server into the matching, other and same-name results. GetFolderSize sums
' file lengths under a DirectoryInfo recursively and formats the total.
Imports System.IO
Imports System.DirectoryServices

Namespace AducPlus
   ''' <summary>
   ''' One instance serves one input path. A cached field that ends up Nothing, or False for the
   ''' flag-guarded Booleans, is treated as not yet computed, so its work is redone on the next
   ''' read.
   ''' </summary>
   Public Class GetUNCprops
      'parametri input
      Private pUNCpath As String
      ''' <summary>
      ''' Used both to replace UserNameVariable in the path and as a name to compare with the share
      ''' name.
      ''' </summary>
      Private pSamAccountname As String
      ''' <summary>
      ''' When set, it is added to the AdsPaths of every share that serves the same local path.
      ''' </summary>
      Private pAdsPath As String

      'Diversi
      Private pIsDFS As Boolean
      Private pComputerString As String
      ''' <summary>
      ''' Holds the normalised path, while pUNCpath keeps the input as given.
      ''' </summary>
      Private pUNCpATH1 As String
      Private pComputername As String
      Private pFoldername As String
      Private pRootsharename As String
      Private pRootshareUNCPath As String
      Private pDFSshareName As String
      Private pDFSroot As AddDfs
      Private pLocalPath As String
      Private pPathRestant As String
      Private pShareProps As AddShareProps
      Private pRootShare As AddShareProps
      Private pAllShares As String
      Private pOtherShares As String
      Private pAllFolderShares As New System.Collections.Generic.List(Of AddShareProps)
      ''' <summary>
      ''' Set before the share pass starts, so each instance classifies the server's shares at most
      ''' once.
      ''' </summary>
      Private pCheckedSharedServers As Boolean
      Private pSharedServersProp As List(Of AddShareProps)
      ''' <summary>
      ''' These two hold the result of the latest comparison. Callers test LocalPath and FolderName
      ''' first, so a fresh comparison runs for each share.
      ''' </summary>
      Private pSameLocalPaths As Boolean
      Private pSameShareNames As Boolean
      Private pOtherFolderShares As New System.Collections.Generic.List(Of AddShareProps)
      Private pHomeDirectoryNameisShareName As Boolean
      Private pShareRights As String
      Private pShareName As String
      Private pShareComment As String
      Private pShareAllowMax As String
      Private pShareMaxAllow As String
      Private pServer As String
      ''' <summary>
      ''' Marks that the share lookup has run. The answer is kept in pIsSharedAsDirectoryName.
      ''' </summary>
      Private pIsShare As Boolean
      Private pIsSharedAsDirectoryName As Boolean
      Private pIsSharedasUsername As Boolean
      Private pComputerItem As myListViewItem
      Private pChecker As ConnChecker
      Private pFolderSize As String
      Private pDirInfo As DirectoryInfo
      Private pHomeDirectoryLocalPath As String

      Private pSamAccountNameIsShareName As Boolean
      Private pDfsIsDfs As Boolean

      ''' <summary>
      ''' Nothing is resolved here. Each value is computed on the first read of the property that
      ''' needs it.
      ''' </summary>
      Public Sub New(ByVal sInputUNCpath As String)
         pUNCpath = sInputUNCpath
      End Sub
      Public Sub New(ByVal sInputUNCpath As String, ByVal sSamAccountname As String, ByVal sAdsPath As String)
         pUNCpath = sInputUNCpath
         pSamAccountname = sSamAccountname
         pAdsPath = sAdsPath
      End Sub
      ''' <summary>
      ''' Each Ret* method follows this pattern. When the path fails UNCpathIsValid, or an exception
      ''' is handed to ErrControl, the function returns its default value: Nothing for objects and
      ''' strings, False for Booleans.
      ''' </summary>
      Public Function RetShareName() As String
         Try
            If UNCpathIsValid Then
               RetShareName = ShareName
            End If
         Catch ex As Exception
            Dim ec As New ErrControl(ex)
            ec.FormErCon()
         End Try
      End Function
      Public Function RetComment() As String
         Try
            If UNCpathIsValid Then
               RetComment = ShareComment
            End If
         Catch ex As Exception
            Dim ec As New ErrControl(ex)
            ec.FormErCon()
         End Try
      End Function

      Public Function RetAllowMaximum() As String
         Try
            If UNCpathIsValid Then
               RetAllowMaximum = ShareAllowMaximum
            End If
         Catch ex As Exception
            Dim ec As New ErrControl(ex)
            ec.FormErCon()
         End Try
      End Function
      Public Function RetMaximumAllowed() As String
         Try
            If UNCpathIsValid Then
               RetMaximumAllowed = ShareMaximumAllowed
            End If
         Catch ex As Exception
            Dim ec As New ErrControl(ex)
            ec.FormErCon()
         End Try
      End Function
      Public Function RetLocalPath() As String
         Try
            If UNCpathIsValid Then
               RetLocalPath = LocalPath
            End If
         Catch ex As Exception
            Dim ec As New ErrControl(ex)
            ec.FormErCon()
         End Try
      End Function
      Public Function RetServer() As String
         Try
            If UNCpathIsValid Then
               RetServer = Server
            End If
         Catch ex As Exception
            Dim ec As New ErrControl(ex)
            ec.FormErCon()
         End Try
      End Function
      ''' <summary>
      ''' Reading this walks the whole directory tree on first use, so it can take time on large
      ''' folders.
      ''' </summary>
      Public Function RetFolderSize() As String
         Try
            If UNCpathIsValid Then
               RetFolderSize = FolderSize
            End If
         Catch ex As Exception
            Dim ec As New ErrControl(ex)
            ec.FormErCon()
         End Try
      End Function
      Public Function RetShareRights() As String
         Try
            If UNCpathIsValid Then
               RetShareRights = ShareRights
            End If
         Catch ex As Exception
            Dim ec As New ErrControl(ex)
            ec.FormErCon()
         End Try
      End Function
      Public Function RetFolderName() As String
         Try
            If UNCpathIsValid Then
               RetFolderName = FolderName
            End If
         Catch ex As Exception
            Dim ec As New ErrControl(ex)
            ec.FormErCon()
         End Try
      End Function
      Public Function RetComputerItem() As myListViewItem
         Try
            If UNCpathIsValid Then
               RetComputerItem = ComputerItem
            End If
         Catch ex As Exception
            Dim ec As New ErrControl(ex)
            ec.FormErCon()
         End Try
      End Function
      Public Function RetDirInfo() As DirectoryInfo
         Try
            If UNCpathIsValid Then
               RetDirInfo = DirecInfo
            End If
         Catch ex As Exception
            Dim ec As New ErrControl(ex)
            ec.FormErCon()
         End Try
      End Function
      Public Function RetAllShares() As String
         Try
            If UNCpathIsValid Then
               RetAllShares = AllShares
            End If
         Catch ex As Exception
            Dim ec As New ErrControl(ex)
            ec.FormErCon()
         End Try
      End Function
      Public Function RetOtherShares() As String
         Try
            If UNCpathIsValid Then
               RetOtherShares = OtherShares
            End If
         Catch ex As Exception
            Dim ec As New ErrControl(ex)
            ec.FormErCon()
         End Try
      End Function
      ''' <summary>
      ''' If the folder is not itself shared under its own name, but some share on the server is
      ''' named like the folder, the result is "True" followed by ValueSeparator and that share's
      ''' local path wrapped in PathOpen and PathClose. Otherwise it is just the Boolean's text.
      ''' </summary>
      Public Function RetHomeDirectoryNameexistsasShare() As String
         Try
            If UNCpathIsValid Then
               If Not RetIsSharedAsDirectoryName() Then
                  If HomeDirectoryNameexistsasShare Then
                     RetHomeDirectoryNameexistsasShare = HomeDirectoryNameexistsasShare.ToString + AppGlobals.Separators.ValueSeparator + AppGlobals.Separators.PathOpen + HomeDirectoryLocalPath + AppGlobals.Separators.PathClose
                     Exit Function
                  End If
               End If
               RetHomeDirectoryNameexistsasShare = HomeDirectoryNameexistsasShare.ToString
            End If
         Catch ex As Exception
            Dim ec As New ErrControl(ex)
            ec.FormErCon()
         End Try
      End Function
      ''' <summary>
      ''' IsShare is True only when the share pass found a share whose local path equals LocalPath
      ''' and whose name matches FolderName.
      ''' </summary>
      Public Function RetIsSharedAsDirectoryName() As Boolean
         Try
            If UNCpathIsValid Then
               RetIsSharedAsDirectoryName = IsShare
            End If
         Catch ex As Exception
            Dim ec As New ErrControl(ex)
            ec.FormErCon()
         End Try
      End Function
      Public Function RetIsSharedasUsername() As Boolean
         Try
            If UNCpathIsValid Then
               RetIsSharedasUsername = IsSharedasUsername
            End If
         Catch ex As Exception
            Dim ec As New ErrControl(ex)
            ec.FormErCon()
         End Try
      End Function

#Region "PropertiesPropertieswithControl"


      ''' <summary>
      ''' These share properties read from ShareProps only when IsShare holds. For a folder that is
      ''' not a share they stay Nothing and are rechecked on each call.
      ''' </summary>
      Private ReadOnly Property ShareName() As String
         Get
            If pShareName Is Nothing Then
               If IsShare Then
                  pShareName = ShareProps.ShareName
               End If
            End If
            Return pShareName
         End Get
      End Property
      Private ReadOnly Property ShareComment() As String
         Get
            If pShareComment Is Nothing Then
               If IsShare Then
                  pShareComment = ShareProps.Comment
               End If
            End If
            Return pShareComment
         End Get
      End Property
      Private ReadOnly Property ShareAllowMaximum() As String
         Get
            If pShareAllowMax Is Nothing Then
               If IsShare Then
                  pShareAllowMax = ShareProps.AllowMaximum.ToString
               End If
            End If
            Return pShareAllowMax
         End Get
      End Property
      Private ReadOnly Property ShareMaximumAllowed() As String
         Get
            If pShareMaxAllow Is Nothing Then
               If IsShare Then
                  pShareMaxAllow = ShareProps.MaximumAllowed.ToString
               End If
            End If
            Return pShareMaxAllow
         End Get
      End Property
      Private ReadOnly Property ShareRights() As String
         Get
            If pShareRights Is Nothing Then
               If IsShare Then
                  pShareRights = ShareProps.AdPermissionsString
               End If
            End If
            Return pShareRights
         End Get
      End Property
      ''' <summary>
      ''' This is the resolved host name, which may differ from the host text written in the path;
      ''' see ComputerName.
      ''' </summary>
      Private ReadOnly Property Server() As String
         Get
            If pServer Is Nothing Then
               pServer = ComputerName
            End If
            Return pServer
         End Get
      End Property
      Private ReadOnly Property FolderSize() As String
         Get
            If pFolderSize Is Nothing Then
               ' GetFolderSize returns Nothing when the directory does not exist, so in that case
               ' the size is recomputed on every read.
               pFolderSize = New GetFolderSize(DirecInfo).SizeAsString
            End If
            Return pFolderSize
         End Get
      End Property
      Private ReadOnly Property DirecInfo() As DirectoryInfo
         Get
            If pDirInfo Is Nothing Then
               ' Constructing a DirectoryInfo does not touch the disk. GetFolderSize checks Exists
               ' before it reads anything.
               pDirInfo = New DirectoryInfo(UNCpath)
            End If
            Return pDirInfo
         End Get
      End Property

      Private ReadOnly Property IsShare() As Boolean
         Get
            ' The flag is set before ShareProps is read, so the lookup happens once. If the
            ' server's share list was not available at that moment, IsShare stays False for the
            ' life of the instance.
            If pIsShare = False Then
               pIsShare = True
               If ShareProps Is Nothing = False Then
                  pIsSharedAsDirectoryName = True
               End If
            End If
            Return pIsSharedAsDirectoryName
         End Get
      End Property
      Private ReadOnly Property AllShares() As String
         Get
            If pAllShares Is Nothing Then
               ' Each name is prefixed with the delimiter, then the first occurrence is removed by
               ' Replace with start 1 and count 1. For shares "a" and "b" this gives
               ' delimiter+a+delimiter+b, which becomes a+delimiter+b.
               For Each AshareProp As AddShareProps In AllFolderShares
                  pAllShares = pAllShares + AppGlobals.Helpers.AppHelper.SettingInstringDelimiter + AshareProp.ShareName
               Next
               pAllShares = Replace(pAllShares, AppGlobals.Helpers.AppHelper.SettingInstringDelimiter, String.Empty, 1, 1)
            End If
            Return pAllShares
         End Get
      End Property

      Private ReadOnly Property OtherShares() As String
         Get
            If pOtherShares Is Nothing Then
               For Each AshareProp As AddShareProps In OtherFolderShares
                  pOtherShares = pOtherShares + AppGlobals.Helpers.AppHelper.SettingInstringDelimiter + AshareProp.ShareName
               Next
               pOtherShares = Replace(pOtherShares, AppGlobals.Helpers.AppHelper.SettingInstringDelimiter, String.Empty, 1, 1)
            End If
            Return pOtherShares
         End Get
      End Property

      ''' <summary>
      ''' This flag is only ever set to True, never back to False. SamAccountNameIsShareName is
      ''' reached only after IsShare, so ShareName is not Nothing there.
      ''' </summary>
      Private ReadOnly Property IsSharedasUsername() As Boolean
         Get
            If IsShare Then
               If SamAccountNameIsShareName Then
                  pIsSharedasUsername = True
               End If
            End If
            Return pIsSharedasUsername
         End Get
      End Property

#End Region


#Region "Properties"

#Region "ComputerString"

      Private ReadOnly Property ComputerString() As String
         Get
            If pComputerString Is Nothing Then
               SetComputerstring()
            End If
            Return pComputerString
         End Get
      End Property
      ''' <summary>
      ''' Exactly one of the two setters acts, depending on IsDfs. A DFS path whose link is unknown
      ''' leaves ComputerString Nothing, and every value that depends on the server then stays
      ''' Nothing.
      ''' </summary>
      Private Sub SetComputerstring()
         SetComputerstringforDFS()
         SetComputerstringforNonDFS()
      End Sub
      Private Sub SetComputerstringforDFS()
         If IsDfs Then
            If DfsLinkProps IsNot Nothing Then
               pComputerString = DfsLinkProps.ServerName
            End If
         End If
      End Sub
      Private Sub SetComputerstringforNonDFS()
         If IsDfs = False Then
            ' When Backslash is the single backslash character, \\srv\data\bob splits into "", "",
            ' "srv", "data", "bob", so index 2 is the host text.
            pComputerString = Split(UNCpath, AppGlobals.Separators.Backslash)(2)
         End If
      End Sub
#End Region


      ''' <summary>
      ''' Compares the path's prefix, ignoring case, with every DFS root UNCName of every domain in
      ''' ArrDomains. Empty names are skipped because StartsWith with an empty string is true for
      ''' any path.
      ''' </summary>
      Private ReadOnly Property IsDfs() As Boolean
         Get
            If pIsDFS = False Then
               pIsDFS = True
               Try
                  For Each Adomain As AddDomain In AppGlobals.Helpers.AppHelper.ArrDomains
                     For Each ADFS As AddDfs In Adomain.arrDFS
                        If ADFS.UNCName = String.Empty Then
                        ElseIf UNCpath.ToLower(System.Globalization.CultureInfo.CurrentCulture).StartsWith(ADFS.UNCName.ToLower(System.Globalization.CultureInfo.CurrentCulture)) Then
                           pDfsIsDfs = True
                           Return pDfsIsDfs
                        End If
                     Next
                  Next
               Catch ex As Exception
                  Dim ec As New ErrControl(ex)
                  ec.FormErCon()
               End Try
            End If
            Return pDfsIsDfs
         End Get
      End Property

      ''' <summary>
      ''' Runs the same search as IsDfs but keeps the first root that matches, so the order of
      ''' ArrDomains and arrDFS decides between overlapping roots. When nothing matches, the search
      ''' is repeated on each read.
      ''' </summary>
      Private ReadOnly Property DfsRoot() As AddDfs
         Get
            If pDFSroot Is Nothing Then
               Try
                  For Each Adomain As AddDomain In AppGlobals.Helpers.AppHelper.ArrDomains
                     For Each ADFS As AddDfs In Adomain.arrDFS
                        If ADFS.UNCName = String.Empty Then
                        ElseIf UNCpath.ToLower(System.Globalization.CultureInfo.CurrentCulture).StartsWith(ADFS.UNCName.ToLower(System.Globalization.CultureInfo.CurrentCulture)) Then
                           pDFSroot = ADFS
                           Return pDFSroot
                        End If
                     Next
                  Next
               Catch ex As Exception
                  Dim ec As New ErrControl(ex)
                  ec.FormErCon()
               End Try
            End If
            Return pDFSroot
         End Get
      End Property

      Private pDfsLink As String
      Private ReadOnly Property DfsLink() As String
         Get
            If pDfsLink Is Nothing Then
               If DfsRoot Is Nothing = False Then
                  pDfsLink = DfsRoot.UNCName + AppGlobals.Separators.Backslash + DFSshareName
               End If
            End If
            Return pDfsLink
         End Get
      End Property

      Private ReadOnly Property DFSshareName() As String
         Get
            If pDFSshareName Is Nothing Then
               If DfsRoot Is Nothing = False Then
                  ' After the root text is removed, the rest starts with a separator, so element 0
                  ' is empty and element 1 is the link segment. The result is lowercase because
                  ' the path was lowercased first.
                  pDFSshareName = Split(UNCpath.ToLower(System.Globalization.CultureInfo.CurrentCulture).Replace(DfsRoot.UNCName.ToLower(System.Globalization.CultureInfo.CurrentCulture), String.Empty), AppGlobals.Separators.Backslash)(1)
               End If
            End If
            Return pDFSshareName
         End Get
      End Property

      Private pDfsLinkProps As AddLinkProps
      Private ReadOnly Property DfsLinkProps() As AddLinkProps
         Get
            If pDfsLinkProps Is Nothing Then
               If DfsLink Is Nothing = False Then
                  ' The link is looked up in the global DfsLinks table. A Nothing result leaves
                  ' the DFS-side server, share and root path unresolved.
                  pDfsLinkProps = AppGlobals.Helpers.MustHaveHelper.DfsLinks.GetLink(DfsLink)
               End If
            End If
            Return pDfsLinkProps
         End Get
      End Property
      Public ReadOnly Property UNCpath() As String
         Get
            If pUNCpATH1 Is Nothing Then
               SetUNCpath()
            End If
            Return pUNCpATH1
         End Get
      End Property
      ''' <summary>
      ''' Steps run in order: copy, substitute the account name, then drop a trailing separator.
      ''' Exiting on a Nothing input keeps the later steps from dereferencing it.
      ''' </summary>
      Private Sub SetUNCpath()
         SetUNCpathfirstSetting()
         If pUNCpATH1 Is Nothing Then Exit Sub
         SamAccountnameSpecialCustomization()
         RemovelastBackSlash()
      End Sub
      Private Sub SetUNCpathfirstSetting()
         pUNCpATH1 = pUNCpath
      End Sub
      Private Sub SamAccountnameSpecialCustomization()
         If pSamAccountname Is Nothing Then
            Exit Sub
         End If
         If pSamAccountname = String.Empty Then
            Exit Sub
         End If
         ' Whenever an account name is given, the whole path is lowercased before UserNameVariable
         ' is replaced. The account name is inserted as given.
         pUNCpATH1 = pUNCpATH1.ToLower(System.Globalization.CultureInfo.CurrentCulture).Replace(AppGlobals.PrimaryStrings2.UserNameVariable, pSamAccountname)
      End Sub
      Private Sub RemovelastBackSlash()
         ' Only one trailing separator is removed. For example, \\srv\data\ becomes \\srv\data.
         If pUNCpATH1.EndsWith(AppGlobals.Separators.Backslash) Then
            pUNCpATH1 = pUNCpATH1.Substring(0, pUNCpATH1.Length - AppGlobals.Separators.Backslash.Length)
         End If
      End Sub


      ''' <summary>
      ''' Takes the last path segment, so \\srv\data\bob gives "bob". It falls back to the segment
      ''' before it when the path still ends with a separator.
      ''' </summary>
      Private ReadOnly Property FolderName() As String
         Get
            If pFoldername Is Nothing Then
               Dim Arr() As String
               Arr = Split(UNCpath, AppGlobals.Separators.Backslash)
               pFoldername = Arr(Arr.Length - 1)
               If pFoldername = String.Empty Then
                  pFoldername = Arr(Arr.Length - 2)
               End If
            End If
            Return pFoldername
         End Get
      End Property

      ''' <summary>
      ''' Host text without HostSeparator is used as is. Text with HostSeparator is cut at the first
      ''' separator when it contains any character other than digits, '.' and '/'. Otherwise it is
      ''' treated as an address and resolved with Misc.GetHostFromIP.
      ''' </summary>
      Private ReadOnly Property ComputerName() As String
         Get
            If pComputername Is Nothing Then
               setComputerName()
            End If
            Return pComputername
         End Get
      End Property
      Private Sub setComputerName()
         If ComputerString Is Nothing Then Exit Sub
         setCNfirstSet()
         SetCNifComputerStringIsNotIP()
      End Sub
      Private Sub setCNfirstSet()
         If ComputerString.Contains(AppGlobals.Separators.HostSeparator) = False Then
            pComputername = ComputerString
         End If
      End Sub
      Private Sub SetCNifComputerStringIsNotIP()
         If ComputerString.Contains(AppGlobals.Separators.HostSeparator) Then
            SetCname()
            ResolveIP()
         End If
      End Sub
      Private Sub SetCname()
         If CoStris_IsNotNumeric() Then
            pComputername = Split(ComputerString, AppGlobals.Separators.HostSeparator)(0)
         End If
      End Sub
      Private Sub ResolveIP()
         If CoStris_IsNotNumeric() = False Then
            pComputername = Misc.GetHostFromIP(ComputerString)
         End If
      End Sub


      ''' <summary>
      ''' For DFS this is the share that backs the link on the target server. For a direct path it
      ''' is segment 3, so \\srv\data\bob gives "data".
      ''' </summary>
      Public ReadOnly Property RootShareName() As String
         Get
            If pRootsharename Is Nothing Then
               setRootShareName()
            End If
            Return pRootsharename
         End Get
      End Property
      Private Sub setRootShareName()
         setnameforDFS()
         SetNameForNonDFS()
      End Sub
      Private Sub setnameforDFS()
         If IsDfs Then
            If DfsLinkProps IsNot Nothing Then
               pRootsharename = DfsLinkProps.ShareName
            End If
         End If
      End Sub
      Private Sub SetNameForNonDFS()
         If IsDfs = False Then
            pRootsharename = Split(UNCpath, AppGlobals.Separators.Backslash)(3)
         End If
      End Sub

      ''' <summary>
      ''' The non-DFS form is built from ComputerString rather than ComputerName, so it matches the
      ''' host text exactly as written in the path. That matters when PathRestant strips it off.
      ''' </summary>
      Private ReadOnly Property RootShareUNCPath() As String
         Get
            If pRootshareUNCPath Is Nothing Then
               setRootShareUNCPath()
            End If
            Return pRootshareUNCPath
         End Get
      End Property
      Private Sub setRootShareUNCPath()
         SetUNCrootforDFS()
         SetUNCrootforNonDFS()
      End Sub
      Private Sub SetUNCrootforDFS()
         If IsDfs Then
            If DfsLinkProps IsNot Nothing Then
               pRootshareUNCPath = DfsLinkProps.LinkName
            End If
         End If
      End Sub
      Private Sub SetUNCrootforNonDFS()
         If IsDfs = False Then
            pRootshareUNCPath = AppGlobals.StringResources2.UncPrefix + ComputerString + AppGlobals.Separators.Backslash + RootShareName
         End If
      End Sub


      ''' <summary>
      ''' Finds the server share named RootShareName, ignoring case. It needs a ConnChecker for the
      ''' server, and stays Nothing if none is found.
      ''' </summary>
      Public ReadOnly Property RootShare() As AddShareProps
         Get
            If pRootShare Is Nothing Then
               If ServerShareProps Is Nothing = False Then
                  If RootShareName Is Nothing = False Then
                     For Each Aprop As AddShareProps In ServerShareProps
                        If Aprop.ShareName.ToLower(System.Globalization.CultureInfo.CurrentCulture) = RootShareName.ToLower(System.Globalization.CultureInfo.CurrentCulture) Then
                           pRootShare = Aprop
                           Exit For
                        End If
                     Next
                  End If
               End If
            End If
            Return pRootShare
         End Get
      End Property

      Private ReadOnly Property LocalPath() As String
         Get
            If pLocalPath Is Nothing Then
               If RootShare Is Nothing = False Then
                  setLocalPath()
               End If
            End If
            Return pLocalPath
         End Get
      End Property
      Private Sub setLocalPath()
         ' If UncPrefix is two Backslash separators, the Replace collapses a doubled separator
         ' where a share local path ending in one meets PathRestant. For example, D:\Data\ plus
         ' \bob gives D:\Data\bob.
         pLocalPath = (RootShare.LocalPath + PathRestant).Replace(AppGlobals.StringResources2.UncPrefix, AppGlobals.Separators.Backslash)
      End Sub

      ''' <summary>
      ''' This is the part of the path below the share or DFS link, found by removing the root text
      ''' from the lowercased path. For example, \\srv\data\bob\docs minus \\srv\data leaves
      ''' \bob\docs.
      ''' </summary>
      Private ReadOnly Property PathRestant() As String
         Get
            If pPathRestant Is Nothing Then
               SetPathRestant()
            End If
            Return pPathRestant
         End Get
      End Property
      Private Sub SetPathRestant()
         SetPathRestantForDFS()
         SetPathRestantForNonDFS()
      End Sub
      Private Sub SetPathRestantForDFS()
         If IsDfs Then
            If DfsLink Is Nothing = False Then
               pPathRestant = UNCpath.ToLower(System.Globalization.CultureInfo.CurrentCulture).Replace(DfsLink.ToLower(System.Globalization.CultureInfo.CurrentCulture), String.Empty)
            End If
         End If
      End Sub
      Private Sub SetPathRestantForNonDFS()
         If IsDfs = False Then
            pPathRestant = UNCpath.ToLower(System.Globalization.CultureInfo.CurrentCulture).Replace(RootShareUNCPath.ToLower(System.Globalization.CultureInfo.CurrentCulture), String.Empty)
         End If
      End Sub


      ''' <summary>
      ''' Each of these accessors runs the share pass first, so the fields it returns are filled
      ''' before they are read.
      ''' </summary>
      Private ReadOnly Property ShareProps() As AddShareProps
         Get
            CheckForSharedServers()
            Return pShareProps
         End Get
      End Property
      Private ReadOnly Property AllFolderShares() As System.Collections.Generic.List(Of AddShareProps)
         Get
            CheckForSharedServers()
            Return pAllFolderShares
         End Get
      End Property
      Private ReadOnly Property OtherFolderShares() As System.Collections.Generic.List(Of AddShareProps)
         Get
            CheckForSharedServers()
            Return pOtherFolderShares
         End Get
      End Property
      Private ReadOnly Property HomeDirectoryNameexistsasShare() As Boolean
         Get
            CheckForSharedServers()
            Return pHomeDirectoryNameisShareName
         End Get
      End Property
      Private ReadOnly Property HomeDirectoryLocalPath() As String
         Get
            CheckForSharedServers()
            Return pHomeDirectoryLocalPath
         End Get
      End Property
      ''' <summary>
      ''' Exiting before the flag is set means that, if the server's share list is unavailable now,
      ''' a later read tries the pass again.
      ''' </summary>
      Private Sub CheckForSharedServers()
         If ServerShareProps Is Nothing Then Exit Sub
         If pCheckedSharedServers Then Exit Sub
         pCheckedSharedServers = True
         ChecktheServerss()
      End Sub
      Private Sub ChecktheServerss()
         For Each AshareProp As AddShareProps In ServerShareProps
            ChecktheServers(AshareProp)
         Next
      End Sub
      ''' <summary>
      ''' The five checks run in this order for each share. An exception skips the remaining checks
      ''' for that share only, and the loop moves on to the next one.
      ''' </summary>
      Private Sub ChecktheServers(ByVal tShareprop As AddShareProps)
         Try
            CheckIsRoot(tShareprop)
            CheckIsADsPath(tShareprop)
            ChecktheShare(tShareprop)
            chektheOtherShares(tShareprop)
            CheckHomeDirectoryLentgs(tShareprop)
         Catch ex As Exception
            Dim ec As New ErrControl(ex)
            ec.FormErCon()
         End Try
      End Sub
      ''' <summary>
      ''' The share must serve the same local path and carry the folder's name. If several qualify,
      ''' the last one in the list wins.
      ''' </summary>
      Private Sub CheckIsRoot(ByVal tShareprop As AddShareProps)
         If LocalPath Is Nothing Then Exit Sub
         If SameLocalPaths(tShareprop) = False Then Exit Sub
         If IsEqualsTo(tShareprop) = False Then Exit Sub
         pShareProps = tShareprop
      End Sub
      ''' <summary>
      ''' Records the ADs path once per share that serves the same local folder, skipping it if a
      ''' case-insensitive match is already present.
      ''' </summary>
      Private Sub CheckIsADsPath(ByVal tShareprop As AddShareProps)
         If pAdsPath Is Nothing Then Exit Sub
         If LocalPath Is Nothing Then Exit Sub
         If SameLocalPaths(tShareprop) = False Then Exit Sub
         If AdsPathIsInShare(tShareprop) Then Exit Sub
         tShareprop.AdsPaths.Add(pAdsPath)
      End Sub
      ''' <summary>
      ''' Collects every share of the same local folder, including the one that CheckIsRoot matched.
      ''' </summary>
      Private Sub ChecktheShare(ByVal tShareprop As AddShareProps)
         If LocalPath Is Nothing Then Exit Sub
         If SameLocalPaths(tShareprop) = False Then Exit Sub
         pAllFolderShares.Add(tShareprop)
      End Sub
      ''' <summary>
      ''' Same as ChecktheShare, but it excludes the shares whose name matches the folder.
      ''' </summary>
      Private Sub chektheOtherShares(ByVal tShareprop As AddShareProps)
         If LocalPath Is Nothing Then Exit Sub
         If SameLocalPaths(tShareprop) = False Then Exit Sub
         If IsEqualsTo(tShareprop) Then Exit Sub
         pOtherFolderShares.Add(tShareprop)
      End Sub
      ''' <summary>
      ''' Unlike the other checks, this ignores the local path. Any share on the server named like
      ''' the folder sets the flag, and the last such share supplies HomeDirectoryLocalPath.
      ''' </summary>
      Private Sub CheckHomeDirectoryLentgs(ByVal tShareprop As AddShareProps)
         If IsEqualsTo(tShareprop) = False Then Exit Sub
         pHomeDirectoryNameisShareName = True
         pHomeDirectoryLocalPath = tShareprop.LocalPath
      End Sub


      ''' <summary>
      ''' Searches the global ShareServers by computer name, ignoring case. The loop does not stop
      ''' early, so the last match wins. If there is no match, it falls back to the checker of
      ''' ComputerItem.
      ''' </summary>
      Public ReadOnly Property Checker() As ConnChecker
         Get
            If pChecker Is Nothing Then
               If ComputerName Is Nothing = False Then
                  For Each AshareServer As ShareServer In AppGlobals.Helpers.MustHaveHelper.ShareServers
                     If AshareServer.ComputerName.ToLower(System.Globalization.CultureInfo.CurrentCulture) = ComputerName.ToLower(System.Globalization.CultureInfo.CurrentCulture) Then
                        pChecker = AshareServer.Checker
                     End If
                  Next
               End If
               If pChecker Is Nothing = True AndAlso ComputerItem Is Nothing = False Then
                  pChecker = ComputerItem.Checker
               End If
            End If
            Return pChecker
         End Get
      End Property
      Private ReadOnly Property ComputerItem() As myListViewItem
         Get
            If pComputerItem Is Nothing Then
               If ComputerName Is Nothing = False Then
                  ' The item is built on demand from ComputerName and is also the fallback source
                  ' of the checker.
                  pComputerItem = New Naming(ComputerName, False, False, AppGlobals.StringTableTwo.Message04).ReturnItem
               End If
            End If
            Return pComputerItem
         End Get
      End Property

      ''' <summary>
      ''' This list is cached only when a checker exists. It feeds RootShare and the share pass.
      ''' </summary>
      Private ReadOnly Property ServerShareProps() As List(Of AddShareProps)
         Get
            If pSharedServersProp Is Nothing Then
               If Checker Is Nothing = False Then
                  pSharedServersProp = Checker.Shares
               End If
            End If
            Return pSharedServersProp
         End Get
      End Property
#End Region

#Region "Booleansfunctions"
      ''' <summary>
      ''' Compares the share's local path with LocalPath, ignoring case.
      ''' </summary>
      Private ReadOnly Property SameLocalPaths(ByVal AddshareProp As AddShareProps) As Boolean
         Get
            If LocalPath Is Nothing = False Then
               pSameLocalPaths = (LocalPath.ToLower(System.Globalization.CultureInfo.CurrentCulture) = AddshareProp.LocalPath.ToLower(System.Globalization.CultureInfo.CurrentCulture))
            End If
            Return pSameLocalPaths
         End Get
      End Property

      ''' <summary>
      ''' A share matches if its name equals the folder name, or equals it once HiddenShareSuffix is
      ''' removed, so a hidden variant of "bob" counts as "bob".
      ''' </summary>
      Private ReadOnly Property IsEqualsTo(ByVal AddshareProp As AddShareProps) As Boolean
         Get
            If FolderName Is Nothing = False Then
               pSameShareNames = ((FolderName.ToLower(System.Globalization.CultureInfo.CurrentCulture) = AddshareProp.ShareName.ToLower(System.Globalization.CultureInfo.CurrentCulture)) Or
                                  (FolderName.ToLower(System.Globalization.CultureInfo.CurrentCulture) = AddshareProp.ShareName.ToLower(System.Globalization.CultureInfo.CurrentCulture).Replace(AppGlobals.Separators.HiddenShareSuffix, String.Empty)))
            End If
            Return pSameShareNames
         End Get
      End Property
      ''' <summary>
      ''' This uses the same two-way name rule as IsEqualsTo, but compares the account name with
      ''' ShareName.
      ''' </summary>
      Private ReadOnly Property SamAccountNameIsShareName() As Boolean
         Get
            If pSamAccountname Is Nothing = False Then
               pSamAccountNameIsShareName = ((pSamAccountname.ToLower(System.Globalization.CultureInfo.CurrentCulture) = ShareName.ToLower(System.Globalization.CultureInfo.CurrentCulture)) Or
                                             (pSamAccountname.ToLower(System.Globalization.CultureInfo.CurrentCulture) = ShareName.ToLower(System.Globalization.CultureInfo.CurrentCulture).Replace(AppGlobals.Separators.HiddenShareSuffix, String.Empty)))
            End If
            Return pSamAccountNameIsShareName
         End Get
      End Property
      ''' <summary>
      ''' Valid means not Nothing, not empty, and starting with UncPrefix. Every other case falls
      ''' through to False.
      ''' </summary>
      Private Function UNCpathIsValid() As Boolean
         ' The empty branches each fall through to the implicit False.
         If UNCpath Is Nothing Then
         ElseIf UNCpath = String.Empty Then
         ElseIf UNCpath.StartsWith(AppGlobals.StringResources2.UncPrefix) = False Then
         Else
            Return True
         End If
      End Function
      ''' <summary>
      ''' Returns True at the first character that is not a digit, '.' or '/'. A string made only of
      ''' those characters, or a Nothing ComputerString, returns False. Chr(Y + 48) yields the
      ''' characters '0' to '9'.
      ''' </summary>
      Private Function CoStris_IsNotNumeric() As Boolean
         Dim LetterOrNumber As Char
         Dim F As Boolean
         Dim Y As Integer

         If ComputerString Is Nothing = False Then
            For Each LetterOrNumber In ComputerString.ToCharArray
               If LetterOrNumber = "." Then
               ElseIf LetterOrNumber = "/" Then

               Else
                  F = False
                  For Y = 0 To 9
                     If LetterOrNumber = Chr(Y + 48) Then
                        F = True
                        Exit For
                     End If
                  Next
                  If F = False Then
                     Return True
                  End If
               End If
            Next
         End If
      End Function
      ''' <summary>
      ''' Compares the ADs paths ignoring case, and returns False when the list has no match.
      ''' </summary>
      Private Function AdsPathIsInShare(ByVal tShareprop As AddShareProps) As Boolean
         For Each AnAdsPath As String In tShareprop.AdsPaths
            If AnAdsPath.ToLower(System.Globalization.CultureInfo.CurrentCulture) = pAdsPath.ToLower(System.Globalization.CultureInfo.CurrentCulture) Then
               Return True
            End If
         Next
      End Function

#End Region

   End Class



   ''' <summary>
   ''' Sums the lengths of all files under a directory, including its subdirectories, and caches a
   ''' formatted total.
   ''' </summary>
   Public Class GetFolderSize
      Private pDirinfo As DirectoryInfo
      ''' <summary>
      ''' One counter accumulates across the whole recursion.
      ''' </summary>
      Private pTotalFIlesSizeBytes As Long
      Private pSize As String
      Public Sub New(ByVal sDirInfo As DirectoryInfo)
         pDirinfo = sDirInfo
      End Sub
      Public ReadOnly Property SizeAsString() As String
         Get
            If pSize Is Nothing Then
               SetSizeAsString()
            End If
            Return pSize
         End Get
      End Property
      Private Sub SetSizeAsString()
         ' For a missing directory, pSize stays Nothing and the check runs again on the next read.
         If pDirinfo.Exists = False Then Exit Sub
         SetFolderSize(pDirinfo)
         SetStringSize()
      End Sub
      Private Sub SetFolderSize(ByVal tDirectory As DirectoryInfo)
         ' A failure while listing one directory is passed to ErrControl and skips the rest of
         ' that subtree. Bytes already counted are kept.
         Try
            SetFileSize(tDirectory)
            SecurSetSubfoldersSize(tDirectory)
         Catch ex As Exception
            Dim ec As New ErrControl(ex)
            ec.FormErCon()
         End Try
      End Sub
      Private Sub SetFileSize(ByVal tDirectory As DirectoryInfo)
         Dim file As FileInfo
         For Each file In tDirectory.GetFiles
            SecuresetFileSzie(file)
         Next
      End Sub
      Private Sub SecuresetFileSzie(ByVal tFile As FileInfo)
         ' A file whose length cannot be read is left out of the total without being reported.
         Try
            pTotalFIlesSizeBytes = pTotalFIlesSizeBytes + tFile.Length
         Catch ex As Exception

         End Try
      End Sub
      Private Sub SecurSetSubfoldersSize(ByVal tDirectory As DirectoryInfo)
         Dim Direct As DirectoryInfo
         ' Each subdirectory re-enters SetFolderSize, so the recursion goes as deep as the tree.
         For Each Direct In tDirectory.GetDirectories
            SetFolderSize(Direct)
         Next
      End Sub
      Private Sub SetStringSize()
         ' The total is divided by 1048576 and rounded to two places before the suffix is
         ' appended. For example, 1500000 bytes gives 1.43, and 5242880 gives 5.
         pSize = Math.Round(pTotalFIlesSizeBytes / 1048576, 2).ToString + AppGlobals.QuaternaryStrings.QuaternaryLowerI
      End Sub

   End Class
End Namespace
