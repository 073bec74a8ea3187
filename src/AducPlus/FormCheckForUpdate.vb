' Fills a FormSecond with the result of an update check. It finds the node for this product among
' FG.CheckUpdateXml's tree nodes and compares that node's AppVersion with the running product's.
' The label then shows either an up-to-date message or a new-version message with a download link.
' LoadToForm stops early when FromClass reports no usable update data, and shows the form in every
' case, even after an error. When no node matches, m_tRoot stays Nothing and EventArguments writes
' the no-information message.
Imports System.Globalization

Namespace AducPlus
    Public Class FormCheckForUpdate
        Private FormSecond As FormSecond
        Private tProduct As ToolsGeneral

        ''' <summary>
        ''' Node matched by SetRoot. GetVersion and its helpers read it.
        ''' </summary>
        Private m_tRoot As myTreeNode

        Sub New(ByVal sForm As FormSecond)
            'Calls Class construction
            FormSecond = sForm

            'Set Variables from Defined Form
            tProduct = FG.tProdProduct
        End Sub

        Public Sub LoadToForm()
            Try
                If Not FromClass() Then Exit Sub

                SetRoot()
                GetVersion()
            Catch ex As Exception
                Dim ErrCont As New ErrControl(ex)
                ErrCont.FormErCon()
            Finally
                'Show form
                FormSecond.Show()
            End Try
        End Sub

        ''' <summary>
        ''' Names are lowercased with the current culture, so "Tool" matches "TOOL". The first match
        ''' wins.
        ''' </summary>
        Private Sub SetRoot()
            Dim ChNode As myTreeNode

            For Each ChNode In FG.CheckUpdateXml.CheckUpdateTview.Nodes
                If ChNode.Text.ToLower(CultureInfo.CurrentCulture) = tProduct.ProductName.ToLower(CultureInfo.CurrentCulture) Then
                    m_tRoot = ChNode
                    Exit Sub
                End If
            Next
        End Sub

        ''' <summary>
        ''' UpToDate and NewVersionAvailable exit on opposite conditions, so exactly one of them
        ''' writes the label. Versions are compared for equality only.
        ''' </summary>
        Private Sub GetVersion()
            If EventArguments() Then Exit Sub

            UpToDate()

            NewVersionAvailable()
        End Sub

        Private Sub UpToDate()
            If m_tRoot.AppVersion <> tProduct.AppVersion Then Exit Sub

            CType(FormSecond.myLabel1, Label).Text = Localization.InterfaceStrings2.strFrInterfaceYouarerunningthelatestversion(tProduct.AppVersion, tProduct.ProductName)
        End Sub

        Private Sub NewVersionAvailable()
            If m_tRoot.AppVersion = tProduct.AppVersion Then Exit Sub

            CType(FormSecond.myLabel1, Label).Text = Localization.InterfaceStrings2.strFrInterfaceYouarerunningavailableversion(tProduct.AppVersion, m_tRoot.AppVersion)

            ' The link label takes the product name and file name from the matched node.
            FormSecond.myLinkLabel1.IsTool = True
            FormSecond.myLinkLabel1.ProdName = m_tRoot.Text
            FormSecond.myLinkLabel1.FileName = m_tRoot.FileName
            CType(FormSecond.myLinkLabel1, LinkLabel).Text = Localization.InterfaceStrings2.strFrInterfaceDownloadNewVersion
        End Sub

        Private Function EventArguments() As Boolean
            If m_tRoot Is Nothing Then
                FormSecond.myLabel1.Text = Localization.InterfaceStrings.strFrInterfaceNoupdateinformationcouldberetrieved
                Return True
            End If
        End Function

        ''' <summary>
        ''' Returns False, the default, when either check fails. LoadToForm then skips SetRoot and
        ''' GetVersion.
        ''' </summary>
        Private Function FromClass() As Boolean
            If Not FG.CheckUpdateXml(False) Then Exit Function
            If Not FG.CheckUpdateXml.IsNoCheckUpdateNodes(False) Then Exit Function

            Return True
        End Function
    End Class
End Namespace
