Imports AducPlus
Imports Localization

''' <summary>
''' The remote-control protocol's own encryption and message routing (J72, J75), and the random
''' local administrator values (J61).
''' </summary>
Public Class RemoteControlTests
    Inherits ProgramTest

    ''' <summary>
    ''' The viewer sends its public key in a SendData; the agent encrypts a line with that key only;
    ''' the viewer's private key reads it back.
    ''' </summary>
    <Fact>
    Public Sub J72_LineTravelsUnderTheViewersPublicKey()
        Dim viewer As New Asymmetric()
        Dim keyMsg As New SendData(False, False, True, False)
        keyMsg.PublicKey(viewer)
        Assert.True(keyMsg.IsPublicKey)

        Dim agent As New Asymmetric(keyMsg.ByteArray)
        Dim lineMsg As New SendData("session line 42", True)
        lineMsg.Encrypt(agent)
        Assert.Null(lineMsg.InputString)
        Assert.Equal("session line 42", viewer.DecryptToString(lineMsg.ByteArray))
        ' The agent holds the public half only: it cannot read what it sent.
        Assert.ThrowsAny(Of Exception)(Function() agent.Decrypt(lineMsg.ByteArray))
    End Sub

    ''' <summary>The agent's command line is encrypted and read back with the program's own key.</summary>
    <Fact>
    Public Sub J75_AgentCommandLineRoundTrip()
        Dim line As String = ProcessNames.ProcessName017 & "5901,5902,5903" & ProcessNames.ProcessName021 & "True"
        Dim enc As String = Helpers.MustHaveHelper.RCPenc.Encrypt(line)
        Assert.NotEqual(line, enc)
        Assert.Equal(line, Helpers.MustHaveHelper.RCPenc.Decrypt(enc))

        Dim other As New Symmetric(New String("k"c, 32), Labels.Label025)
        Dim read As String = Nothing
        Try
            read = other.Decrypt(enc)
        Catch ex As Security.Cryptography.CryptographicException
        End Try
        Assert.NotEqual(line, read)
    End Sub

    ''' <summary>An agent started with the program's own icon or service line enters that mode and reads it.</summary>
    <Fact>
    Public Sub J75_AgentEntersTheModeOfItsCommandLine()
        Dim props As New SFRdpServiceProps()
        Dim icon As MustHave = AgentStartedWith(props.IconCommandLine)
        Assert.True(icon.IsIcon)
        Assert.Equal(Helpers.MustHaveHelper.Computer.ToUpperInvariant(), icon.CommandItems.Server)
        Dim service As MustHave = AgentStartedWith(props.ServiceCommandLine)
        Assert.True(service.IsService)
        Assert.False(service.IsIcon Or service.IsProcess)
        Assert.Equal(props.Port3.PortNumber, service.CommandItems.PortNumber3)
    End Sub

    Private Shared Function AgentStartedWith(ByVal sLine As String) As MustHave
        Dim agent As New MustHave()
        GetType(MustHave).GetField("strArgs", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
            .SetValue(agent, New String() {GetType(MustHave).Assembly.Location, sLine})
        Return agent
    End Function

    <Fact>
    Public Sub SymmetricKeyOfWrongLengthFailsOnFirstUse()
        Dim bad As New Symmetric("short", Labels.Label025)
        Assert.ThrowsAny(Of Exception)(Function() bad.Encrypt("x"))
    End Sub

    ''' <summary>Which port a message goes over follows from its kind.</summary>
    <Fact>
    Public Sub MessagesAreRoutedByKind()
        Dim service As New SendData("connect", True, False, False, False)
        Assert.True(service.IsPort1Only)
        Assert.True(service.IsString)

        Dim mouse As New SendData(10, 20)
        Assert.True(mouse.IsPort3Only)
        Assert.False(mouse.IsPort1Only)

        Dim close As New SendData(True, False, False, False)
        Assert.True(close.IsType)
        Assert.False(close.IsPort3Only)
    End Sub

    ''' <summary>
    ''' A folder sent over the session (J73): SendFiles cuts it into parts that carry the queue and
    ''' target; the receiving side writes each file whole, whatever order its parts come in; a file
    ''' already there stays unless the transfer may overwrite.
    ''' </summary>
    <Fact>
    Public Sub J73_FolderSentInPartsArrivesWhole()
        Dim root As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        Dim src As String = IO.Path.Combine(root, "src", "docs")
        Dim dst As String = IO.Path.Combine(root, "dst")
        IO.Directory.CreateDirectory(IO.Path.Combine(src, "sub"))
        IO.Directory.CreateDirectory(dst)
        Dim big(150000) As Byte
        Call New Random(7).NextBytes(big)
        IO.File.WriteAllBytes(IO.Path.Combine(src, "big.bin"), big)
        IO.File.WriteAllText(IO.Path.Combine(src, "sub", "note.txt"), "note")
        Dim target As New AddFilSysObj("dst", dst, root, True)
        Dim sources As New ArrayList({New AddFilSysObj("docs", src, root, True)})

        Dim files As New SendFiles(sources, target, False, 7)
        Dim parts = files.ArrPartsAsSendData.Cast(Of SendData)().Select(Function(d) d.SendPart).ToList()
        ' A part for each of the two folders, three for the big file, one for the note.
        Assert.Equal(6, parts.Count)
        Assert.Equal(150005, files.ByteCount)
        Assert.All(parts, Sub(p) Assert.Equal(7, p.QueueNumber))
        Assert.All(parts, Sub(p) Assert.Equal(dst, p.RootTargetPath))
        Assert.All(parts, Sub(p) Assert.Equal(6, p.TotalCount))

        For Each p As AddSendPart In parts.Where(Function(x) Not x.IsFile)
            IO.Directory.CreateDirectory(p.TargetLocation.Path)
        Next
        Dim received As New HandleFileParts(Nothing)
        For Each p As AddSendPart In parts.Where(Function(x) x.IsFile).Reverse()
            received.AddPart(p)
        Next
        Assert.Equal(big, IO.File.ReadAllBytes(IO.Path.Combine(dst, "docs", "big.bin")))
        Assert.Equal("note", IO.File.ReadAllText(IO.Path.Combine(dst, "docs", "sub", "note.txt")))
        Assert.All(received.ArrHandleFileParts.Cast(Of HandleFilePart)(), Sub(h) Assert.True(h.IsHandled))

        IO.File.WriteAllText(IO.Path.Combine(dst, "docs", "sub", "note.txt"), "kept")
        Dim again As New HandleFileParts(Nothing)
        For Each d As SendData In New SendFiles(sources, target, False, 8).ArrPartsAsSendData
            If d.SendPart.IsFile Then again.AddPart(d.SendPart)
        Next
        Assert.Equal("kept", IO.File.ReadAllText(IO.Path.Combine(dst, "docs", "sub", "note.txt")))
        IO.Directory.Delete(root, True)
    End Sub

    ''' <summary>
    ''' The service settings of the distribute window (J73): Ok marks them changed the first time,
    ''' unchanged when pressed again with nothing changed, and changed when a subnet is added.
    ''' </summary>
    <Fact>
    Public Sub J73_ServiceSettingsCountAsChangedOnlyWhenChanged()
        Dim dist As New FormSecond(WindowTests.Tool)
        dist.BuildForm(PrimaryStrings.Text328)
        Try
            SaveServiceSettings(dist, "10.0.0.0/8")
            Assert.True(dist.FormRemoteDesktopDistribute.PushProps.HasChanged)
            SaveServiceSettings(dist, Nothing)
            Assert.False(dist.FormRemoteDesktopDistribute.PushProps.HasChanged)
            SaveServiceSettings(dist, "10.1.0.0/16")
            Assert.True(dist.FormRemoteDesktopDistribute.PushProps.HasChanged)
        Finally
            If Not dist.IsDisposed Then dist.Close() : dist.Dispose()
            WindowTests.Tool.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Opens the service settings, adds the subnet on the session restrictions page unless
    ''' Nothing, and presses Ok.
    ''' </summary>
    Private Shared Sub SaveServiceSettings(ByVal sDist As FormSecond, ByVal strSubnet As String)
        Dim f As New FormSecond(sDist)
        f.BuildForm(PrimaryStrings.Text331)
        If strSubnet IsNot Nothing Then
            f.FormRemoteDesktopProps.NodeReact(CType(f.myTreeView1.Nodes(2), myTreeNode))
            f.myTextbox2.Text = strSubnet
            f.myButton7.PerformClick()
        End If
        f.myButton1.PerformClick()
        Assert.True(f.IsDisposed)
    End Sub

    ''' <summary>
    ''' A download (J73) whose only file the other side refuses: the refusal comes before any sent
    ''' part, the dialog reports no error and closes.
    ''' </summary>
    <Fact>
    Public Sub J73_DownloadWhoseFilesAreAllRefusedCloses()
        ' The dialog as BuildForm lays it out; the session, target and queue number its start
        ' takes from the file window are given to it directly.
        Dim f As New FormSecond(WindowTests.Tool)
        f.BuildForm(PrimaryStrings.Text334)
        f.Show()
        Dim target As New AddFilSysObj("dst", IO.Path.GetTempPath(), IO.Path.GetTempPath(), True)
        Dim session As New ViewerSession With {.FormSecond = f}
        Dim dl As New FormRemoteDesktopConfirmDownload(f)
        Dim bf As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        GetType(FormRemoteDesktopConfirmDownload).GetField("m_Control", bf).SetValue(dl, session)
        GetType(FormRemoteDesktopConfirmDownload).GetField("m_TargetFileObject", bf).SetValue(dl, target)
        GetType(FormRemoteDesktopConfirmDownload).GetField("intQueueNumber", bf).SetValue(dl, 5)
        Dim part As New AddSendPart(New Byte() {}, "refused.txt", 0, True, target, True, False) With {
            .TotalCount = 1, .QueueNumber = 5, .RootTargetPath = target.Path}
        Try
            Assert.Empty(ReportedErrors.During(Sub() dl.AddProhibit(New AddReceivePart(part))))
            Assert.True(f.IsDisposed)
        Finally
            If Not f.IsDisposed Then f.Close() : f.Dispose()
            WindowTests.Tool.Enabled = True
        End Try
    End Sub

    Private Class ViewerSession
        Inherits RDP
    End Class

    ''' <summary>A message whose first read brings fewer bytes than a header is read on to its header.</summary>
    <Fact>
    Public Sub MessageInShortFirstPartIsReadWhole()
        Dim line As Byte() = System.Text.Encoding.ASCII.GetBytes("remote line")
        Dim whole As Byte() = line.Concat(ProcessNames.HeaderString).ToArray()
        Dim got As BytesReceived = ReceiveFrom({whole.Take(3).ToArray(), whole.Skip(3).ToArray()}, False)
        Assert.NotNull(got)
        Assert.Equal(whole, got.ReceivedBytes)
        Assert.True(got.IsString)
    End Sub

    ''' <summary>A peer that closes before a header ends the read with what came.</summary>
    <Fact>
    Public Sub PeerClosingBeforeHeaderEndsTheRead()
        Dim line As Byte() = System.Text.Encoding.ASCII.GetBytes("no header here")
        Dim got As BytesReceived = ReceiveFrom({line}, True)
        Assert.NotNull(got)
        Assert.Equal(line, got.ReceivedBytes)
    End Sub

    ''' <summary>
    ''' Sends the parts over a loopback connection, a short pause between them, then closes it.
    ''' Read on a thread of its own, Nothing when the reading has not ended within ten seconds.
    ''' </summary>
    Private Shared Function ReceiveFrom(ByVal sParts As Byte()(), ByVal sOnOwnThread As Boolean) As BytesReceived
        Dim listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        listener.Start()
        Dim port As Integer = CType(listener.LocalEndpoint, Net.IPEndPoint).Port
        Dim sender As Threading.Tasks.Task = Threading.Tasks.Task.Run(
            Sub()
                Using peer As Net.Sockets.TcpClient = listener.AcceptTcpClient()
                    For Each part As Byte() In sParts
                        peer.GetStream().Write(part, 0, part.Length)
                        peer.GetStream().Flush()
                        Threading.Thread.Sleep(300)
                    Next
                End Using
            End Sub)
        Dim client As New Net.Sockets.TcpClient()
        client.Connect(Net.IPAddress.Loopback, port)
        Dim got As BytesReceived = Nothing
        Dim ended As Boolean = True
        If sOnOwnThread Then
            ended = Threading.Tasks.Task.Run(Sub() got = New BytesReceived(client.GetStream())).Wait(TimeSpan.FromSeconds(10))
        Else
            got = New BytesReceived(client.GetStream())
        End If
        sender.Wait(TimeSpan.FromSeconds(10))
        listener.Stop()
        If Not ended Then Return Nothing
        client.Close()
        Return got
    End Function

    ''' <summary>Random local administrator password (with specials) and name (letters and digits).</summary>
    <Fact>
    Public Sub J61_RandomAdministratorPasswordAndName()
        Dim pw As String = RKey.Generate(20, True)
        Assert.Equal(20, pw.Length)
        Dim all As String = Labels.Digits & Labels.LowerLetters & Labels.UpperLetters & Labels.SpecialChars
        Assert.All(pw.ToCharArray(), Sub(c) Assert.True(all.IndexOf(c) >= 0))

        Dim name As String = RKey.Generate(10, False)
        Assert.Equal(10, name.Length)
        Assert.All(name.ToCharArray(), Sub(c) Assert.True(Labels.SpecialChars.IndexOf(c) < 0))
        Assert.Equal(String.Empty, RKey.Generate(0, True))
    End Sub

End Class
