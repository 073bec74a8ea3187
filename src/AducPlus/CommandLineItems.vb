' Decrypts an encrypted command line on first use, uppercases it, and splits it into AddSecItem
' segments. The server, notify, user, computer, address and port properties each scan those
' segments in order and take the first one that contains their marker text. They strip the marker
' and cache what is left. The list properties then split that remainder on a list separator and
' drop empty pieces, and port pieces become AddPort objects. All parsing is lazy, so nothing is
' decrypted until a property is first read.
Imports Localization

Namespace AducPlus
Public Class CommandLineItems
    Dim s_EncryptedString As String
    Dim s_Command As String
    Dim al_CmdArray As ArrayList
    Dim s_Server As String
    Dim b_Notify As Boolean
    Dim s_Notify As String
    Dim s_User As String
    Dim s_Computer As String
    Dim s_Address As String
    Dim s_Port As String
    Dim al_User As ArrayList
    Dim al_Computer As ArrayList
    Dim al_Address As ArrayList
    Dim al_Port As ArrayList

    ''' <summary>
    ''' Only whitespace is trimmed here; decryption waits until CommandLine is first read.
    ''' </summary>
    Public Sub New(ByVal strEncryptedString As String)
        s_EncryptedString = Trim(strEncryptedString)
    End Sub

    ReadOnly Property PortNumber1() As Integer
        Get
            ' Reading this builds PortArray on demand; ArrayList throws
            ' ArgumentOutOfRangeException when fewer ports were parsed than the index needs, and
            ' the same holds for the two properties below. DirectCast is sound because PortArray
            ' only ever holds AddPort items.
            Return DirectCast(PortArray(0), AddPort).PortNumber
        End Get
    End Property

    ReadOnly Property PortNumber2() As Integer
        Get
            Return DirectCast(PortArray(1), AddPort).PortNumber
        End Get
    End Property

    ReadOnly Property PortNumber3() As Integer
        Get
            Return DirectCast(PortArray(2), AddPort).PortNumber
        End Get
    End Property

    ''' <Summary>
    ''' This function contains the entire commandline that will 
    ''' be used when starting this application
    ''' </Summary>
    ReadOnly Property CommandLine() As String
        Get
            If s_Command Is Nothing Then
                ' Decrypts once and keeps the result; uppercasing with the current culture means
                ' every value derived below, such as server or user names, comes out in upper
                ' case.
                s_Command = Helpers.MustHaveHelper.RCPenc.Decrypt(s_EncryptedString).ToUpper(System.Globalization.CultureInfo.CurrentCulture)
            End If
            Return s_Command
        End Get
    End Property
    ''' <Summary>
    ''' This Array contains all of the commands that will be passed 
    ''' when starting addsec.
    ''' </Summary>
    ReadOnly Property CommandArray() As ArrayList
        Get
            If al_CmdArray Is Nothing Then
                al_CmdArray = New ArrayList

                Dim strItem As String
                ' Empty pieces from doubled or trailing separators are skipped; with separator S,
                ' "aSSbS" gives two items, a and b.
                For Each strItem In Split(CommandLine, Separators.CmdSeperator)
                    If strItem <> String.Empty Then
                        al_CmdArray.Add(New AddSecItem(strItem))
                    End If
                Next
            End If
            Return al_CmdArray
        End Get
    End Property

    ''' <Summary>
    ''' s_Server is a string that is passed to addsec.  
    ''' </Summary>
    ReadOnly Property Server() As String
        Get
            If s_Server Is Nothing Then
                ' The first matching segment wins and later ones are ignored. Replace removes
                ' every occurrence of the marker, not only a leading one. If no segment matches,
                ' s_Server stays Nothing and the scan repeats on each read.
                For Each obj As AddSecItem In CommandArray
                    If obj.IsServer Then
                        s_Server = obj.CommandItem.Replace(Trim(ProcessNames.sServer), String.Empty)
                        Exit For
                    End If
                Next
            End If
            Return s_Server
        End Get
    End Property

    ReadOnly Property IsNotify() As Boolean
        Get
            ' Unlike its neighbours this has no cache guard, so it rescans on every read. With no
            ' notify segment it returns the last stored value, which starts as False.
            For Each obj As AddSecItem In CommandArray
                If obj.IsNotify Then
                    ' CBool accepts text such as TRUE or a number; other text throws
                    ' InvalidCastException.
                    b_Notify = CBool(obj.CommandItem.Replace(Trim(ProcessNames.sNotify), String.Empty))
                    Exit For
                End If
            Next
            Return b_Notify
        End Get
    End Property

    ReadOnly Property NotifyString() As String
        Get
            If s_Notify Is Nothing Then
                For Each obj As AddSecItem In CommandArray
                    If obj.IsNotify Then
                        ' Reads the same segment as IsNotify but returns the raw remainder, so it
                        ' never fails on text that is not a Boolean.
                        s_Notify = obj.CommandItem.Replace(Trim(ProcessNames.sNotify), String.Empty)
                        Exit For
                    End If
                Next
            End If
            Return s_Notify
        End Get
    End Property


    ReadOnly Property UserString() As String
        Get
            'This String is a Seperated List Sending
            'Multiple Users To Addsec
            If s_User Is Nothing Then
                ' Matching uses Contains, so the marker may sit anywhere inside the segment, not
                ' only at its start.
                For Each obj As AddSecItem In CommandArray
                    If obj.IsUser Then
                        s_User = obj.CommandItem.Replace(Trim(ProcessNames.sUser), String.Empty)
                        Exit For
                    End If
                Next
            End If
            Return s_User
        End Get
    End Property
    ReadOnly Property ComputerString() As String
        Get
            'This String is a Seperated List Sending
            'Multiple Computer Names To Addsec
            If s_Computer Is Nothing Then
                For Each obj As AddSecItem In CommandArray
                    If obj.IsComputer Then
                        s_Computer = obj.CommandItem.Replace(Trim(ProcessNames.sComputer), String.Empty)
                        Exit For
                    End If
                Next
            End If
            Return s_Computer
        End Get
    End Property
    ReadOnly Property AddressString() As String
        Get
            'This String is a Seperated List Sending
            'Multiple IPAddresses
            If s_Address Is Nothing Then
                For Each obj As AddSecItem In CommandArray
                    If obj.IsAddress Then
                        s_Address = obj.CommandItem.Replace(Trim(ProcessNames.sAddress), String.Empty)
                        Exit For
                    End If
                Next
            End If
            Return s_Address
        End Get
    End Property
    ReadOnly Property PortString() As String
        Get
            'This String is a Seperated List Sending
            'Multiple Ports
            If s_Port Is Nothing Then
                For Each obj As AddSecItem In CommandArray
                    If obj.IsPort Then
                        s_Port = obj.CommandItem.Replace(Trim(ProcessNames.sPort), String.Empty)
                        Exit For
                    End If
                Next
            End If
            Return s_Port
        End Get
    End Property

    ReadOnly Property UserArray() As ArrayList
        Get
            If al_User Is Nothing Then
                al_User = New ArrayList

                Dim strUser As String
                ' VB Split on Nothing returns one empty string, which the check below drops, so a
                ' missing user segment yields an empty list rather than Nothing.
                For Each strUser In Split(UserString, Separators.ListSeperator)
                    If strUser <> String.Empty Then
                        al_User.Add(strUser)
                    End If
                Next
            End If
            Return al_User
        End Get
    End Property

    ReadOnly Property ComputerArray() As ArrayList
        Get
            If al_Computer Is Nothing Then
                al_Computer = New ArrayList

                Dim strComputer As String
                ' Same pattern as UserArray: the list is built once, and a missing computer
                ' segment gives an empty list.
                For Each strComputer In Split(ComputerString, Separators.ListSeperator)
                    If strComputer <> String.Empty Then
                        al_Computer.Add(strComputer)
                    End If
                Next
            End If
            Return al_Computer
        End Get
    End Property

    ReadOnly Property AddressArray() As ArrayList
        Get
            If al_Address Is Nothing Then
                al_Address = New ArrayList

                Dim strAddress As String
                ' Address pieces are stored as plain strings; their format is not checked here.
                For Each strAddress In Split(AddressString, Separators.ListSeperator)
                    If strAddress <> String.Empty Then
                        al_Address.Add(strAddress)
                    End If
                Next
            End If
            Return al_Address
        End Get
    End Property

    ReadOnly Property PortArray() As ArrayList
        Get
            If al_Port Is Nothing Then
                al_Port = New ArrayList

                Dim strPort As String
                For Each strPort In Split(PortString, Separators.ListSeperator)
                    If strPort <> String.Empty Then
                        ' Each non-empty piece becomes an AddPort, and its order sets which piece
                        ' PortNumber1, PortNumber2 and PortNumber3 read.
                        al_Port.Add(New AddPort(strPort))
                    End If
                Next


            End If
            Return al_Port
        End Get
    End Property

End Class
''' <summary>
''' Wraps one raw segment of the decrypted command line. Its Is properties test whether the matching
''' trimmed marker text occurs in it, so one segment can satisfy several of them.
''' </summary>
Public Class AddSecItem
    ''' <summary>
    ''' Public and writable; CommandLineItems reads it to strip markers from it.
    ''' </summary>
    Public CommandItem As String
    Public Sub New(ByVal strCommandItem As String)
        CommandItem = strCommandItem
    End Sub
    ReadOnly Property IsUser() As Boolean
        Get
            ' Each of these tests trims the marker first, so markers defined with padding still
            ' match segments that have no surrounding spaces.
            Return CommandItem.Contains(Trim(ProcessNames.sUser))
        End Get
    End Property
    ReadOnly Property IsComputer() As Boolean
        Get
            Return CommandItem.Contains(Trim(ProcessNames.sComputer))
        End Get
    End Property
    ReadOnly Property IsAddress() As Boolean
        Get
            Return CommandItem.Contains(Trim(ProcessNames.sAddress))
        End Get
    End Property
    ReadOnly Property IsServer() As Boolean
        Get
            Return CommandItem.Contains(Trim(ProcessNames.sServer))
        End Get
    End Property
    ReadOnly Property IsNotify() As Boolean
        Get
            Return CommandItem.Contains(Trim(ProcessNames.sNotify))
        End Get
    End Property
    ReadOnly Property IsPort() As Boolean
        Get
            Return CommandItem.Contains(Trim(ProcessNames.sPort))
        End Get
    End Property

End Class
End Namespace
