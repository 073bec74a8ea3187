' Talks to a remote web service over HTTP. It checks once whether the service answers True, and
' then can send it an email value or a cancel request. Each address is built on first use from a
' shared global base string and fixed URL parts, then cached for the life of the object. Both send
' paths quietly skip their request when the connection check did not return True.
Imports System.Net
Imports System.IO
Imports Localization
Namespace AducPlus
Public Class MustHavePost

    Private myStReader As StreamReader
    Private myIsConnected As Boolean
    Private myIsConnectedTested As Boolean

    Private myConnectAddress As Uri
    Private myPostAddress As Uri
    Private myCancelAddress As Uri

    Public ReadOnly Property IsConnected As Boolean
        Get

            ' The test runs only on the first read, and later reads return the stored result even
            ' if the service has changed.
            If myIsConnectedTested = False Then
                myIsConnectedTested = True
                TestConnect()
            End If

            Return myIsConnected
        End Get
    End Property


    Private Sub TestConnect()
        Try
            ' The response body must be text that CBool can read. A WebException leaves
            ' myIsConnected False, while any other exception leaves this method once the Finally
            ' block has disposed the reader.
            myStReader = New StreamReader(ConnectRequest.GetResponse.GetResponseStream)
            myIsConnected = CBool(myStReader.ReadToEnd)
        Catch myEx As WebException
            'do nothing
        Finally
            DisposeReader()
        End Try
    End Sub


    Private ReadOnly Property ConnectRequest As HttpWebRequest
        Get
            Return CType(WebRequest.Create(ConnectAddress), HttpWebRequest)
        End Get
    End Property

    Private ReadOnly Property ConnectAddress As Uri
        Get
            If myConnectAddress Is Nothing Then
                ' When only one share is configured, Value075 is removed from the global base
                ' string itself. Every other user of GV.myShPhone therefore sees the changed
                ' value.
                If ShareSettings.SHonlyOneShare Then
                    GV.myShPhone = GV.myShPhone.Replace(StringResources2.Value075, String.Empty)
                End If
                myConnectAddress = New Uri(GV.myShPhone)
            End If
            Return myConnectAddress
        End Get
    End Property


    Public Sub PostEmail(ByVal strEmail As String)

        ' Any exception is reported through ErrControl instead of being thrown to the caller.
        Try
            PostEmailData(strEmail)
        Catch myEx As Exception
            Dim myErr As New ErrControl(myEx)
            myErr.FormErCon()
        End Try

    End Sub

    Private Sub PostEmailData(ByVal strEmail As String)
        If Not IsConnected Then Exit Sub
        ' The response is requested only so that the request is sent; it is not read or closed
        ' here.
        PostRequest(strEmail).GetResponse()
    End Sub

    Private ReadOnly Property PostRequest(ByVal strEmail As String) As HttpWebRequest
        Get
            Return CType(WebRequest.Create(PostAddress(strEmail)), HttpWebRequest)
        End Get
    End Property

    Private ReadOnly Property PostAddress(ByVal strEmail As String) As Uri
        Get
            If myPostAddress Is Nothing Then
                If ShareSettings.SHonlyOneShare Then
                    GV.myShCommonList = GV.myShCommonList.Replace(StringResources2.Value075, String.Empty)
                End If

                ' Places the email between two StringTable.GetText() values. The Uri is built on
                ' the first call and cached, and later calls return the stored Uri.
                myPostAddress = New Uri(GV.myShCommonList + ShareUrlParts.mySHlsbStart + StringTable.GetText() + strEmail + StringTable.GetText() + ShareUrlParts.mySHlsbMid + ObjectStateFlags.strZero + ShareUrlParts.mySHlsbEnd + ShareSettings.glString)
            End If
            Return myPostAddress
        End Get
    End Property

    Public Sub PostCancel()
        ' Only WebException is caught here, whereas PostEmail catches every exception.
        Try
            PostCancelData()
        Catch myEx As WebException
            Dim myErr As New ErrControl(myEx)
            myErr.FormErCon()
        End Try
    End Sub

    Private Sub PostCancelData()
        If Not IsConnected Then Exit Sub
        CancelRequest.GetResponse()
    End Sub

    Private ReadOnly Property CancelRequest As HttpWebRequest
        Get
            Return CType(WebRequest.Create(CancelAddress), HttpWebRequest)
        End Get
    End Property

    Private ReadOnly Property CancelAddress As Uri
        Get
            If myCancelAddress Is Nothing Then
                If ShareSettings.SHonlyOneShare Then
                    GV.myShCancel = GV.myShCancel.Replace(StringResources2.Value075, String.Empty)
                End If
                myCancelAddress = New Uri(GV.myShCancel + ShareUrlParts.mySHlsbCancel + ObjectStateFlags.strZero + ShareUrlParts.mySHlsbEnd + ShareSettings.glString)
            End If
            Return myCancelAddress
        End Get
    End Property

    Private Sub DisposeReader()
        ' The reader is disposed but the field is not cleared, so a second call disposes the same
        ' reader again.
        If myStReader Is Nothing Then
            Exit Sub
        End If
        myStReader.Dispose()
    End Sub
End Class
End Namespace
