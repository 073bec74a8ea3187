' Reads a remote XML document at a given URL into a tutorial tree view and an update-check tree
' view, and shows an offline message when the document cannot be read. The XmlTextReader is
' created lazily from URL, and IsLoaded performs one Read to learn whether the source answers.
' Each tree-view getter hands that same forward-only reader to a helper, so the view built second
' reads from wherever the first one stopped. The IsNo properties report failure and can show the
' message.
Namespace AducPlus
Public Class XML
    Private mXmlTextReader As System.Xml.XmlTextReader
    Private mUrl As String
    Private bolIsLoaded As Boolean
    Private mTutorialTview As myTreeView
    Private mCheckUpdateTview As myTreeView
    Private mClonedToHelp As myTreeNode
    Private bolIsInitialized As Boolean
    Private bolIsLoadTried As Boolean

    Sub New(ByVal strUrl As String)
        mUrl = strUrl
    End Sub

    ''' <summary>
    ''' Shows the message only when asked; callers pass their sBoolMessage argument through.
    ''' </summary>
    Private Sub IsNoInternet(ByVal sBool As Boolean)
        If sBool = False Then Exit Sub
        Dim d = New MessageAsker(Nothing)
        d.AskMessageBox(Localization.InterfaceStrings.strFrInterfaceOurwebsiteiscurrentlyofflineSorryfortheinconvenience, Localization.InterfaceStrings2.strFrInterfaceInformation)
    End Sub

    ''' <summary>
    ''' As the default indexed property, xml(True) tests the load and shows the offline message on
    ''' failure, while xml(False) tests without a message.
    ''' </summary>
    Default Public Overloads ReadOnly Property IsNoXml(ByVal sBoolMessage As Boolean) As Boolean
        Get
            If IsLoaded = True Then
                Return False
            Else
                IsNoInternet(sBoolMessage)
                Return True
            End If
        End Get
    End Property

    Public ReadOnly Property IsNoTutorialNodes(ByVal sBoolMessage As Boolean) As Boolean
        Get
            ' When nodes exist, nothing is returned explicitly, so the getter yields Boolean's
            ' default of False.
            If TutorialTview.Nodes.Count = 0 Then
                IsNoInternet(sBoolMessage)
                Return True
            End If
        End Get
    End Property

    Public ReadOnly Property IsNoCheckUpdateNodes(ByVal sBoolMessage As Boolean) As Boolean
        Get
            If CheckUpdateTview.Nodes.Count = 0 Then
                IsNoInternet(sBoolMessage)
                Return True
            End If
        End Get
    End Property

    Public Property XmlTextReader() As System.Xml.XmlTextReader
        Get
            ' The flag is set before the reader is constructed, so construction is attempted only
            ' once; the setter replaces the reader without resetting this flag or the load
            ' attempt.
            If bolIsInitialized = False Then
                bolIsInitialized = True
                mXmlTextReader = New System.Xml.XmlTextReader(URL)
                ' DTDs in the fetched document are skipped rather than processed.
                mXmlTextReader.DtdProcessing = System.Xml.DtdProcessing.Ignore
            End If
            Return mXmlTextReader
        End Get
        Set(ByVal value As System.Xml.XmlTextReader)
            mXmlTextReader = value
        End Set
    End Property

    Public Property URL() As String
        Get
            ' When Bugged is set, the HttpPrefix text is stripped from the stored field itself, so
            ' the change persists for later reads.
            If Localization.Web.Bugged = True Then mUrl = mUrl.Replace(Localization.StringResources2.HttpPrefix, String.Empty)
            Return mUrl
        End Get
        Set(ByVal value As String)
            mUrl = value
        End Set
    End Property

    Public ReadOnly Property IsLoaded() As Boolean
        Get
            Try
                ' Only one Read is ever attempted; any exception, such as an unreachable host, is
                ' swallowed and leaves IsLoaded False. A successful Read also moves the reader
                ' past its first node before the helpers get it.
                If bolIsLoadTried = False Then
                    bolIsLoadTried = True
                    bolIsLoaded = XmlTextReader.Read()
                End If
            Catch ex As Exception
            End Try
            Return bolIsLoaded
        End Get
    End Property

    Public Property TutorialTview() As myTreeView
        Get
            If mTutorialTview Is Nothing Then
                mTutorialTview = New myTreeView
                If IsLoaded = True Then
                    Localization.Helpers.TViewDataProcessingHelper.LoadTreeViewTutorialData(mTutorialTview, XmlTextReader)
                End If
            End If
            Return mTutorialTview
        End Get
        Set(ByVal value As myTreeView)
            mTutorialTview = value
        End Set
    End Property

    Public Property CheckUpdateTview() As myTreeView
        Get
            If mCheckUpdateTview Is Nothing Then
                mCheckUpdateTview = New myTreeView
                If IsLoaded = True Then
                    Localization.Helpers.TViewDataProcessingHelper.LoadTreeViewCheckUpdateData(mCheckUpdateTview, XmlTextReader)
                End If
            End If
            Return mCheckUpdateTview
        End Get
        Set(ByVal value As myTreeView)
            mCheckUpdateTview = value
        End Set
    End Property

    Public Property ClonedToHelp() As myTreeNode
        Get
            If mClonedToHelp Is Nothing Then
                ' Needs at least one tutorial node, since Nodes(0) throws on an empty view. The
                ' clone copies the first top-level node with its subtree, and only the clone's
                ' root and its direct children get the new text, icon keys and category.
                mClonedToHelp = CType(TutorialTview.Nodes(0).Clone(), myTreeNode)
                mClonedToHelp.Text = Localization.InterfaceStrings2.strFrInterfaceVideoTutorials
                mClonedToHelp.ImageKey = Localization.SecondaryStrings.Text006
                mClonedToHelp.SelectedImageKey = Localization.SecondaryStrings.Text006
                mClonedToHelp.ObjCategory = Localization.StringTableTwo.Message71
                For Each nd As myTreeNode In mClonedToHelp.Nodes
                    nd.ImageKey = Localization.SecondaryStrings.Text006
                    nd.SelectedImageKey = Localization.SecondaryStrings.Text006
                    nd.ObjCategory = Localization.StringTableTwo.Message71
                Next
            End If
            Return mClonedToHelp
        End Get
        Set(ByVal value As myTreeNode)
            mClonedToHelp = value
        End Set
    End Property

End Class
End Namespace
