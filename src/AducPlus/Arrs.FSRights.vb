' Builds the lists of rights that the program offers, one list for file-system permissions and one
' for share permissions. Each entry ties a HomeRightsSets identifier and a localized display name
' to the matching rights value, and file-system entries also carry a localized description. The
' two shared functions build a new ArrayList on every call and keep entries in the order they are
' added, so callers get the same order every time. File-system entries are built with AddRight and
' share entries with AddShareRight.
Imports System.Security.AccessControl
Imports AducPlus.Arrs
Imports Localization
Namespace AducPlus
Partial Public Class Arrs
    ''' <summary>
    ''' Returns the five composite sets first, then the single rights, mostly in file/folder pairs,
    ''' with Synchronize last.
    ''' </summary>
    Public Shared Function ArrFSGenericRights() As ArrayList
        Dim ArrRights As New ArrayList

        ArrRights.Add(New AddRight(HomeRightsSets.FullControl, SecurityPopularStrings.strFrSecurityPopularFullControl, FileSystemRights.FullControl, _
                                InterfaceStrings3.strFrInterfaceSpecifiestherighttoexertfullcontroloverafolderorfileandtomodify))
        ' Read is a combined mask: ReadData 1 + ReadExtendedAttributes 8 + ReadAttributes 128 +
        ' ReadPermissions 131072 = 131209.
        ArrRights.Add(New AddRight(HomeRightsSets.Read, SecurityPopularStrings.strFrSecurityPopularReadAll, FileSystemRights.Read, _
                                InterfaceStrings3.strFrInterfaceSpecifiestherighttoopenandcopyfoldersorfilesasreadonlyThisrightincludes))
        ' Write is also combined: WriteData 2 + AppendData 4 + WriteExtendedAttributes 16 +
        ' WriteAttributes 256 = 278.
        ArrRights.Add(New AddRight(HomeRightsSets.WriteAll, SecurityPopularStrings.strFrSecurityPopularWriteAll, FileSystemRights.Write, _
                                InterfaceStrings3.strFrInterfaceSpecifiestherighttocreatefoldersandfilesandtoaddorremovedata))
        ' Modify holds the bits of ReadAndExecute, Write and Delete, so a match by mask overlap
        ' also matches many entries below it.
        ArrRights.Add(New AddRight(HomeRightsSets.Modify, SecurityPopularStrings.strFrSecurityPopularModify, FileSystemRights.Modify, _
                                InterfaceStrings3.strFrInterfaceSpecifiestherighttoreadwritelistfoldercontentsdeletefolders))
        ArrRights.Add(New AddRight(HomeRightsSets.ReadAndExecute, SecurityPopularStrings.strFrSecurityPopularExecuteFile, FileSystemRights.ReadAndExecute,
                                InterfaceStrings3.strFrInterfaceSpecifiestherighttoopenandcopyfoldersorfilesasreadonly))

        ' ReadData and ListFolder both pass FileSystemRights.ReadData, because the .NET enum gives
        ' the file right and the folder right the same bit (ListDirectory equals ReadData, 1).
        ' Only the HomeRightsSets identifier and the text tell the two entries apart.
        ArrRights.Add(New AddRight(HomeRightsSets.ReadData, SecurityPopularStrings.strFrSecurityPopularReadData, FileSystemRights.ReadData,
                                InterfaceStrings3.strFrInterfaceSpecifiestherighttoopenandcopyafileorfolder))
        ArrRights.Add(New AddRight(HomeRightsSets.ListFolder, SecurityPopularStrings.strFrSecurityPopularListFolder, FileSystemRights.ReadData,
                                InterfaceStrings3.strFrInterfaceSpecifiestherighttoreadthecontentsofadirectory))

        ' WriteData and CreateFiles share the same bit (2), as the .NET enum defines CreateFiles
        ' equal to WriteData.
        ArrRights.Add(New AddRight(HomeRightsSets.WriteData, SecurityPopularStrings.strFrSecurityPopularWriteData, FileSystemRights.WriteData,
                                InterfaceStrings3.strFrInterfaceSpecifiestherighttoopenandwritetoafileorfolderThisdoesnotinclude))
        ArrRights.Add(New AddRight(HomeRightsSets.CreateFiles, SecurityPopularStrings.strFrSecurityPopularCreateFiles, FileSystemRights.WriteData,
                                InterfaceStrings3.strFrInterfaceSpecifiestherighttocreateafileThisrightrequirestheSynchronize))
        ' AppendData and CreateFolders share bit 4, the value .NET also uses for
        ' CreateDirectories.
        ArrRights.Add(New AddRight(HomeRightsSets.AppendData, SecurityPopularStrings.strFrSecurityPopularAppendData, FileSystemRights.AppendData,
                                InterfaceStrings3.strFrInterfaceSpecifiestherighttoappenddatatotheendofafile))
        ArrRights.Add(New AddRight(HomeRightsSets.CreateFolders, SecurityPopularStrings.strFrSecurityPopularCreateFolders, FileSystemRights.AppendData,
                                InterfaceStrings3.strFrInterfaceSpecifiestherighttocreateafolderThisrightrequirestheSynchronizevalueNote))

        ArrRights.Add(New AddRight(HomeRightsSets.ReadExtendedAttributes, SecurityPopularStrings.strFrSecurityPopularReadExtendedAttributes, FileSystemRights.ReadExtendedAttributes,
                               InterfaceStrings3.strFrInterfaceSpecifiestherighttoopenandcopyextendedfilesystemattributes))
        ArrRights.Add(New AddRight(HomeRightsSets.WriteExtendedAttributes, SecurityPopularStrings.strFrSecurityPopularWriteExtendedAttributes, FileSystemRights.WriteExtendedAttributes,
                               InterfaceStrings3.strFrInterfaceSpecifiestherighttoopenandwriteextendedfilesystem))

        ' ExecuteFile and TraverseFolder share bit 32, the value .NET also uses for Traverse.
        ArrRights.Add(New AddRight(HomeRightsSets.ExecuteFile, SecurityPopularStrings.strFrSecurityPopularExecuteFile, FileSystemRights.ExecuteFile,
                                InterfaceStrings3.strFrInterfaceSpecifiestherighttorunanapplicationfile))
        ArrRights.Add(New AddRight(HomeRightsSets.TraverseFolder, SecurityPopularStrings.strFrSecurityPopularTraverseFolder, FileSystemRights.ExecuteFile,
                                InterfaceStrings3.strFrInterfaceSpecifiestherighttolistthecontentsofafolder))

        ' This right covers deleting the contents of a folder, while the Delete entry below covers
        ' the file or folder itself.
        ArrRights.Add(New AddRight(HomeRightsSets.DeleteSubfoldersAndFiles, SecurityPopularStrings.strFrSecurityPopularDeleteSubfoldersandFiles, FileSystemRights.DeleteSubdirectoriesAndFiles,
                                InterfaceStrings3.strFrInterfaceSpecifiestherighttodeleteafolderandanyfilescontainedwithinthatfolder))
        ArrRights.Add(New AddRight(HomeRightsSets.ReadAttributes, SecurityPopularStrings.strFrSecurityPopularReadAttributes, FileSystemRights.ReadAttributes,
                                InterfaceStrings3.strFrInterfaceSpecifiestherighttoopenandcopyfilesystemattributes))

        ArrRights.Add(New AddRight(HomeRightsSets.WriteAttributes, SecurityPopularStrings.strFrSecurityPopularWriteAttributes, FileSystemRights.WriteAttributes,
                                InterfaceStrings3.strFrInterfaceSpecifiestherighttoopenandwritefilesystemattributestoafolder))
        ArrRights.Add(New AddRight(HomeRightsSets.Delete, SecurityPopularStrings.strFrSecurityPopularDelete, FileSystemRights.Delete,
                                InterfaceStrings3.strFrInterfaceSpecifiestherighttodeleteafolderorfile))

        ArrRights.Add(New AddRight(HomeRightsSets.ReadPermissions, SecurityPopularStrings.strFrSecurityPopularReadPermissions, FileSystemRights.ReadPermissions,
                                InterfaceStrings3.strFrInterfaceSpecifiestherighttoopenandcopyaccessandauditrules))
        ArrRights.Add(New AddRight(HomeRightsSets.ChangePermissions, SecurityPopularStrings.strFrSecurityPopularChangePermissions, FileSystemRights.ChangePermissions,
                                InterfaceStrings3.strFrInterfaceSpecifiestherighttochangethesecurityandauditrules))
        ArrRights.Add(New AddRight(HomeRightsSets.TakeOwnership, SecurityPopularStrings.strFrSecurityPopularTakeOwnership, FileSystemRights.TakeOwnership,
                                InterfaceStrings3.strFrInterfaceSpecifiestherighttochangetheownerofafolderorfile))
        ArrRights.Add(New AddRight(HomeRightsSets.Synchronize, SecurityPopularStrings.strFrSecurityPopularSynchronize, FileSystemRights.Synchronize,
                                InterfaceStrings3.strFrInterfaceSpecifieswhethertheapplicationcanwaitforafilehandle))
        Return ArrRights
    End Function
    ''' <summary>
    ''' Share permissions use WindowsApi.SHARE_PERMISSIONS rather than FileSystemRights, so they are
    ''' kept in a separate list of three AddShareRight entries with no description text.
    ''' </summary>
    Public Shared Function ArrFSShareRights() As ArrayList
        Dim ArrRights As New ArrayList

        ArrRights.Add(New AddShareRight(HomeRightsSets.FullControl, SecurityPopularStrings.strFrSecurityPopularFullControl, WindowsApi.SHARE_PERMISSIONS.FullControl))
        ArrRights.Add(New AddShareRight(HomeRightsSets.Change, SecurityPopularStrings.strFrSecurityPopularChange, WindowsApi.SHARE_PERMISSIONS.Change))
        ArrRights.Add(New AddShareRight(HomeRightsSets.Read, SecurityPopularStrings.strFrSecurityPopularRead, WindowsApi.SHARE_PERMISSIONS.Read))
        Return ArrRights
    End Function
End Class
End Namespace
