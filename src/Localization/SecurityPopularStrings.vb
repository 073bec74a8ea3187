' Supplies the display texts for access-right names and their longer descriptions, and each
' read-only property chooses Dutch or non-Dutch text by reading Helpers.AppHelper.IsDutchInterface
' when it is read. Every piece of text comes from a StringTable member. Some properties wrap a
' caller-supplied name in a prefix and a suffix. The descriptions in InterfaceStrings3 are built
' from several pieces, with the file and folder words from ObjectTypeStrings and
' PopularObjectTypes spliced in between. Nothing is cached and no field is kept, so a change of
' interface language shows up on the very next read without any reset call.
Namespace Localization
''' <summary>
''' Holds short right names. Nine properties take a name in strText1 and build a phrase around it,
''' and the rest return a fixed label. Only strFrSecurityPopularChange and the parameterless
''' strFrSecurityPopularRead call different StringTable members for Dutch. Every other property here
''' calls the same member in both branches, so its text is identical for either interface language
''' until the branches are split.
''' </summary>
Friend Module SecurityPopularStrings
    ''' <summary>
    ''' Builds CreateDeleteAllPrefix(), then strText1, then ObjectsSuffix(), and adds no separator,
    ''' so any spacing must already be inside the StringTable pieces. For strText1 = "user", the
    ''' result is the prefix text, immediately "user", then the suffix text. A Nothing argument is
    ''' treated by the &amp; operator as an empty string, so the result is just the prefix followed
    ''' by the suffix.
    ''' </summary>
    Public ReadOnly Property strFrSecurityPopularCreateDeleteAllObjects(ByVal strText1 As String) As String
        Get
            ' IsDutchInterface is evaluated on every Get rather than once, so the language can
            ' change between two reads of the same property. Here both branches return the same
            ' concatenation, so the result does not depend on it.
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.CreateDeleteAllPrefix() & strText1 & StringTable.ObjectsSuffix()
            Else
                Return StringTable.CreateDeleteAllPrefix() & strText1 & StringTable.ObjectsSuffix()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Its prefix is DecodeText1466Len14(), the same member strFrSecurityPopularCreate uses. It
    ''' ends with the ObjectsSuffix() shared by the create-delete and delete variants, so editing
    ''' that suffix changes all three object phrases at once.
    ''' </summary>
    Public ReadOnly Property strFrSecurityPopularCreateObjects(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.DecodeText1466Len14() & strText1 & StringTable.ObjectsSuffix()
            Else
                Return StringTable.DecodeText1466Len14() & strText1 & StringTable.ObjectsSuffix()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Produces DeletePrefix(), then strText1, then ObjectsSuffix(). The prefix is shared with the
    ''' one-argument strFrSecurityPopularDelete, which omits the suffix.
    ''' </summary>
    Public ReadOnly Property strFrSecurityPopularDeleteObjects(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.DeletePrefix() & strText1 & StringTable.ObjectsSuffix()
            Else
                Return StringTable.DeletePrefix() & strText1 & StringTable.ObjectsSuffix()
            End If
        End Get
    End Property
    ''' <summary>
    ''' The read-write, read and write builders add no suffix, so the result ends with strText1
    ''' itself. For strText1 = "name", the text is ReadWritePrefix() directly followed by "name".
    ''' </summary>
    Public ReadOnly Property strFrSecurityPopularReadWrite(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadWritePrefix() & strText1
            Else
                Return StringTable.ReadWritePrefix() & strText1
            End If
        End Get
    End Property
    ''' <summary>
    ''' This one-argument form shares its name with the parameterless strFrSecurityPopularRead
    ''' further down, and VB picks between them by whether an argument is passed. Dropping the
    ''' argument at a call site therefore switches to the fixed label, whose text does differ by
    ''' language, while this form returns ReadPrefix() plus the argument for both languages.
    ''' </summary>
    Public ReadOnly Property strFrSecurityPopularRead(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadPrefix() & strText1
            Else
                Return StringTable.ReadPrefix() & strText1
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same shape as the read form, with WritePrefix() as the only fixed piece before strText1.
    ''' </summary>
    Public ReadOnly Property strFrSecurityPopularWrite(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.WritePrefix() & strText1
            Else
                Return StringTable.WritePrefix() & strText1
            End If
        End Get
    End Property
    ''' <summary>
    ''' Uses the same DecodeText1466Len14() prefix as strFrSecurityPopularCreateObjects, but without
    ''' ObjectsSuffix(), so the phrase ends at strText1.
    ''' </summary>
    Public ReadOnly Property strFrSecurityPopularCreate(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.DecodeText1466Len14() & strText1
            Else
                Return StringTable.DecodeText1466Len14() & strText1
            End If
        End Get
    End Property
    ''' <summary>
    ''' Overloaded with the parameterless strFrSecurityPopularDelete. That form reads DeleteText(),
    ''' not DeletePrefix(), so the two Delete texts live in different StringTable members and must
    ''' be edited separately.
    ''' </summary>
    Public ReadOnly Property strFrSecurityPopularDelete(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.DeletePrefix() & strText1
            Else
                Return StringTable.DeletePrefix() & strText1
            End If
        End Get
    End Property

    ''' <summary>
    ''' First of the fixed labels: it takes no argument and returns exactly one StringTable member,
    ''' like most of the properties that follow.
    ''' </summary>
    Public ReadOnly Property strFrSecurityPopularFullControl As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.FullControlText()
            Else
                Return StringTable.FullControlText()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Reverses the order used by the other builders: strText1 comes first and
    ''' DisplayNameObjectsSuffix() follows. For strText1 = "group", the result is "group" then the
    ''' suffix text, and a Nothing argument yields the suffix alone.
    ''' </summary>
    Public ReadOnly Property strFrSecurityPopularDisplayNameObjects(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return strText1 & StringTable.DisplayNameObjectsSuffix()
            Else
                Return strText1 & StringTable.DisplayNameObjectsSuffix()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Both branches return GetSlice16832Len12(). The name is used as it stands, and editing that
    ''' member changes this label for every interface language.
    ''' </summary>
    Public ReadOnly Property strFrSecurityPopularModify As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.GetSlice16832Len12()
            Else
                Return StringTable.GetSlice16832Len12()
            End If
        End Get
    End Property
    ''' <summary>
    ''' WriteAllText() is a separate member from WriteAllPropertiesText(), which
    ''' strFrSecurityPopularWriteAllProperties reads, so the two labels can differ.
    ''' </summary>
    Public ReadOnly Property strFrSecurityPopularWriteAll As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.WriteAllText()
            Else
                Return StringTable.WriteAllText()
            End If
        End Get
    End Property
    ''' <summary>
    ''' One of the two properties in this module whose branches differ: Dutch reads
    ''' ChangeTextDutch(), and any other interface reads ChangeText(). Editing only one of those
    ''' members leaves the other language unchanged.
    ''' </summary>
    Public ReadOnly Property strFrSecurityPopularChange As String
        Get
            ' Every interface that is not Dutch falls through to Else, so there is one non-Dutch
            ' text shared by all other languages.
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ChangeTextDutch()
            Else
                Return StringTable.ChangeText()
            End If
        End Get
    End Property
    ''' <summary>
    ''' The parameterless overload of strFrSecurityPopularRead. Dutch returns ReadTextDutch(), and
    ''' any other language returns GetSlice89200Len8(). Callers reach this form only by omitting the
    ''' argument.
    ''' </summary>
    Public ReadOnly Property strFrSecurityPopularRead As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadTextDutch()
            Else
                Return StringTable.GetSlice89200Len8()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Generic, Class, Extended and Property each have a counterpart ending in Right further down.
    ''' That counterpart reads its own StringTable member, so the two labels of each pair are edited
    ''' independently.
    ''' </summary>
    Public ReadOnly Property strFrSecurityPopularGeneric As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.GenericText()
            Else
                Return StringTable.GenericText()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Reads ClassText(), which is distinct from ClassRightText() used by
    ''' strFrSecurityPopularClassRight.
    ''' </summary>
    Public ReadOnly Property strFrSecurityPopularClass As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ClassText()
            Else
                Return StringTable.ClassText()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Reads ExtendedText(), separate from ExtendedRightText() used by the Right counterpart.
    ''' </summary>
    Public ReadOnly Property strFrSecurityPopularExtended As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ExtendedText()
            Else
                Return StringTable.ExtendedText()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Reads PropertyText(), separate from PropertyRightText() used by
    ''' strFrSecurityPopularPropertyRight.
    ''' </summary>
    Public ReadOnly Property strFrSecurityPopularProperty As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.PropertyText()
            Else
                Return StringTable.PropertyText()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Counterpart of strFrSecurityPopularGeneric that reads GenericRightText() rather than
    ''' GenericText().
    ''' </summary>
    Public ReadOnly Property strFrSecurityPopularGenericRight As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.GenericRightText()
            Else
                Return StringTable.GenericRightText()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Counterpart of strFrSecurityPopularClass that reads ClassRightText().
    ''' </summary>
    Public ReadOnly Property strFrSecurityPopularClassRight As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ClassRightText()
            Else
                Return StringTable.ClassRightText()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Counterpart of strFrSecurityPopularExtended that reads ExtendedRightText().
    ''' </summary>
    Public ReadOnly Property strFrSecurityPopularExtendedRight As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ExtendedRightText()
            Else
                Return StringTable.ExtendedRightText()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Counterpart of strFrSecurityPopularProperty that reads PropertyRightText().
    ''' </summary>
    Public ReadOnly Property strFrSecurityPopularPropertyRight As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.PropertyRightText()
            Else
                Return StringTable.PropertyRightText()
            End If
        End Get
    End Property
    ''' <summary>
    ''' From here on, each label names a single right and maps one-to-one to its own StringTable
    ''' member, with no arguments and the same text in both branches.
    ''' </summary>
    Public ReadOnly Property strFrSecurityPopularListFolder As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ListFolderText()
            Else
                Return StringTable.ListFolderText()
            End If
        End Get
    End Property
    ''' <summary>
    ''' WriteDataText() is separate from the WriteAllText() and WritePrefix() pieces used earlier,
    ''' so the write labels do not share text.
    ''' </summary>
    Public ReadOnly Property strFrSecurityPopularWriteData As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.WriteDataText()
            Else
                Return StringTable.WriteDataText()
            End If
        End Get
    End Property
    Public ReadOnly Property strFrSecurityPopularCreateFiles As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.CreateFilesText()
            Else
                Return StringTable.CreateFilesText()
            End If
        End Get
    End Property
    ''' <summary>
    ''' AppendDataText() stands alone, and the longer append description in InterfaceStrings3 reads
    ''' different Nl and En members.
    ''' </summary>
    Public ReadOnly Property strFrSecurityPopularAppendData As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.AppendDataText()
            Else
                Return StringTable.AppendDataText()
            End If
        End Get
    End Property
    Public ReadOnly Property strFrSecurityPopularCreateFolders As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.CreateFoldersText()
            Else
                Return StringTable.CreateFoldersText()
            End If
        End Get
    End Property
    ''' <summary>
    ''' The read and write extended-attribute labels use two distinct members, matching the separate
    ''' read and write descriptions in InterfaceStrings3.
    ''' </summary>
    Public ReadOnly Property strFrSecurityPopularReadExtendedAttributes As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadExtendedAttributesText()
            Else
                Return StringTable.ReadExtendedAttributesText()
            End If
        End Get
    End Property
    Public ReadOnly Property strFrSecurityPopularWriteExtendedAttributes As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.WriteExtendedAttributesText()
            Else
                Return StringTable.WriteExtendedAttributesText()
            End If
        End Get
    End Property
    Public ReadOnly Property strFrSecurityPopularExecuteFile As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ExecuteFileText()
            Else
                Return StringTable.ExecuteFileText()
            End If
        End Get
    End Property
    Public ReadOnly Property strFrSecurityPopularTraverseFolder As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.TraverseFolderText()
            Else
                Return StringTable.TraverseFolderText()
            End If
        End Get
    End Property
    ''' <summary>
    ''' A single member holds the whole label, so the words inside it are not assembled from the
    ''' file or folder names used elsewhere.
    ''' </summary>
    Public ReadOnly Property strFrSecurityPopularDeleteSubfoldersandFiles As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.DeleteSubfoldersAndFilesText()
            Else
                Return StringTable.DeleteSubfoldersAndFilesText()
            End If
        End Get
    End Property
    Public ReadOnly Property strFrSecurityPopularReadAttributes As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadAttributesText()
            Else
                Return StringTable.ReadAttributesText()
            End If
        End Get
    End Property
    Public ReadOnly Property strFrSecurityPopularWriteAttributes As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.WriteAttributesText()
            Else
                Return StringTable.WriteAttributesText()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Parameterless overload of strFrSecurityPopularDelete. It returns DeleteText(), whereas the
    ''' one-argument form uses DeletePrefix().
    ''' </summary>
    Public ReadOnly Property strFrSecurityPopularDelete As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.DeleteText()
            Else
                Return StringTable.DeleteText()
            End If
        End Get
    End Property
    Public ReadOnly Property strFrSecurityPopularReadPermissions As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadPermissionsText()
            Else
                Return StringTable.ReadPermissionsText()
            End If
        End Get
    End Property
    Public ReadOnly Property strFrSecurityPopularChangePermissions As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ChangePermissionsText()
            Else
                Return StringTable.ChangePermissionsText()
            End If
        End Get
    End Property
    Public ReadOnly Property strFrSecurityPopularTakeOwnership As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.TakeOwnershipText()
            Else
                Return StringTable.TakeOwnershipText()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Both branches return GetSlice83046Len22(). The name is used as it stands.
    ''' </summary>
    Public ReadOnly Property strFrSecurityPopularSynchronize As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.GetSlice83046Len22()
            Else
                Return StringTable.GetSlice83046Len22()
            End If
        End Get
    End Property
    Public ReadOnly Property strFrSecurityPopularReadData As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadDataText()
            Else
                Return StringTable.ReadDataText()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Reads ReadAllRightText(), not ReadAllPropertiesText(), so this label and
    ''' strFrSecurityPopularReadAllProperties are independent.
    ''' </summary>
    Public ReadOnly Property strFrSecurityPopularReadAll As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadAllRightText()
            Else
                Return StringTable.ReadAllRightText()
            End If
        End Get
    End Property
    Public ReadOnly Property strFrSecurityPopularReadControl As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadControlText()
            Else
                Return StringTable.ReadControlText()
            End If
        End Get
    End Property
    ''' <summary>
    ''' The remaining labels keep the same pattern: one StringTable member each, identical in both
    ''' branches.
    ''' </summary>
    Public ReadOnly Property strFrSecurityPopularListContents As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ListContentsText()
            Else
                Return StringTable.ListContentsText()
            End If
        End Get
    End Property
    Public ReadOnly Property strFrSecurityPopularReadAllProperties As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadAllPropertiesText()
            Else
                Return StringTable.ReadAllPropertiesText()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Reads WriteAllPropertiesText(), separate from WriteAllText() behind
    ''' strFrSecurityPopularWriteAll.
    ''' </summary>
    Public ReadOnly Property strFrSecurityPopularWriteAllProperties As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.WriteAllPropertiesText()
            Else
                Return StringTable.WriteAllPropertiesText()
            End If
        End Get
    End Property
    ''' <summary>
    ''' DeleteSubtreeText() is distinct from the DeleteSubfoldersAndFilesText() and
    ''' DeleteAllChildObjectsText() labels, so each delete wording is changed on its own.
    ''' </summary>
    Public ReadOnly Property strFrSecurityPopularDeleteSubtree As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.DeleteSubtreeText()
            Else
                Return StringTable.DeleteSubtreeText()
            End If
        End Get
    End Property
    Public ReadOnly Property strFrSecurityPopularModifyPermissions As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ModifyPermissionsText()
            Else
                Return StringTable.ModifyPermissionsText()
            End If
        End Get
    End Property
    Public ReadOnly Property strFrSecurityPopularModifyOwner As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ModifyOwnerText()
            Else
                Return StringTable.ModifyOwnerText()
            End If
        End Get
    End Property
    Public ReadOnly Property strFrSecurityPopularAllValidatedWrites As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.AllValidatedWritesText()
            Else
                Return StringTable.AllValidatedWritesText()
            End If
        End Get
    End Property
    Public ReadOnly Property strFrSecurityPopularAllExtendedRights As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.AllExtendedRightsText()
            Else
                Return StringTable.AllExtendedRightsText()
            End If
        End Get
    End Property
    ''' <summary>
    ''' The create and delete child-object labels are fixed texts, unlike the create and delete
    ''' builders at the top of the module, which take a name argument.
    ''' </summary>
    Public ReadOnly Property strFrSecurityPopularCreateAllChildObjects As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.CreateAllChildObjectsText()
            Else
                Return StringTable.CreateAllChildObjectsText()
            End If
        End Get
    End Property
    Public ReadOnly Property strFrSecurityPopularDeleteAllChildObjects As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.DeleteAllChildObjectsText()
            Else
                Return StringTable.DeleteAllChildObjectsText()
            End If
        End Get
    End Property
    Public ReadOnly Property strFrSecurityPopularListObject As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ListObjectText()
            Else
                Return StringTable.ListObjectText()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Last label of the module, with the same single-member pattern as the others.
    ''' </summary>
    Public ReadOnly Property strFrSecurityPopularAccessSystemSecurity As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.AccessSystemSecurityText()
            Else
                Return StringTable.AccessSystemSecurityText()
            End If
        End Get
    End Property
End Module
''' <summary>
''' Holds the longer descriptions of the same rights. Unlike SecurityPopularStrings, every property
''' here reads different StringTable members in its Dutch and non-Dutch branches. The descriptions
''' from strFrInterfaceSpecifiestherighttoexertfullcontrol onward are mostly assembled from several
''' pieces, with file and folder words from ObjectTypeStrings and PopularObjectTypes inserted
''' between them, so their text also follows whatever those members return at the moment of the
''' read.
''' </summary>
Friend Module InterfaceStrings3
    ''' <summary>
    ''' Each of the simple descriptions is a pair of whole-sentence members, Nl for Dutch and En
    ''' otherwise, with no text joined at runtime.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceTherighttocreateordeletechildren As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.CreateOrDeleteChildrenNl()
            Else
                Return StringTable.CreateOrDeleteChildrenEn()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Three read-permission descriptions follow, ending in read, write and list. Each has its own
    ''' Nl and En member, so changing one sentence does not affect the others.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceTherighttoreadpermissionsonthisobjectread As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadPermissionsReadNl()
            Else
                Return StringTable.ReadPermissionsReadEn()
            End If
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceTherighttoreadpermissionsonthisobjectwrite As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadPermissionsWriteNl()
            Else
                Return StringTable.ReadPermissionsWriteEn()
            End If
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceTherighttoreadpermissionsonandlistthecontent As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadPermissionsListNl()
            Else
                Return StringTable.ReadPermissionsListEn()
            End If
        End Get
    End Property
    ''' <summary>
    ''' The two ObjectVisibility descriptions, list children here and list a particular object
    ''' further down, use separate member pairs (ListChildren and ListObject).
    ''' </summary>
    Public ReadOnly Property strFrInterfaceTherighttolistchildrenofthisobjectObjectVisibility As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ListChildrenNl()
            Else
                Return StringTable.ListChildrenEn()
            End If
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceTherighttoreadpropertiesoftheobject As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadPropertiesNl()
            Else
                Return StringTable.ReadPropertiesEn()
            End If
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceTherighttowritepropertiesoftheobject As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.WritePropertiesNl()
            Else
                Return StringTable.WritePropertiesEn()
            End If
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceTherighttodeletetheobject As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.DeleteObjectNl()
            Else
                Return StringTable.DeleteObjectEn()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Uses the DeleteTree pair, which is distinct from DeleteObject and DeleteChildren, so the
    ''' three delete sentences are independent.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceTherighttodeleteallchildrenofthisobjectregardless As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.DeleteTreeNl()
            Else
                Return StringTable.DeleteTreeEn()
            End If
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceTherighttoreaddatafromthesecuritydescriptor As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadSecurityDescriptorNl()
            Else
                Return StringTable.ReadSecurityDescriptorEn()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Modifying the DACL and accessing the SACL, further down, each have their own member pair
    ''' (ModifyDacl and AccessSacl).
    ''' </summary>
    Public ReadOnly Property strFrInterfaceTherighttomodifytheDACLintheobjectsecuritydescriptor As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ModifyDaclNl()
            Else
                Return StringTable.ModifyDaclEn()
            End If
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceTherighttoassumeownershipoftheobjectTheusermustbe As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.AssumeOwnershipNl()
            Else
                Return StringTable.AssumeOwnershipEn()
            End If
        End Get
    End Property
    ''' <summary>
    ''' The validated-write and customized control-access descriptions are plain Nl and En pairs.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceTherighttoperformanoperationthatiscontrolledbyavalidated As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ValidatedWriteNl()
            Else
                Return StringTable.ValidatedWriteEn()
            End If
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceAcustomizedcontrolaccessright As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ControlAccessRightNl()
            Else
                Return StringTable.ControlAccessRightEn()
            End If
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceTherighttocreatechildrenoftheobject As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.CreateChildrenNl()
            Else
                Return StringTable.CreateChildrenEn()
            End If
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceTherighttodeletechildrenoftheobject As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.DeleteChildrenNl()
            Else
                Return StringTable.DeleteChildrenEn()
            End If
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceTherighttolistaparticularobjectObjectVisibility As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ListObjectNl()
            Else
                Return StringTable.ListObjectEn()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Plain Nl and En pair for the synchronization description, separate from the shorter
    ''' SynchronizeNl and SynchronizeEn pair at the end of the module.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceTherighttousetheobjectforsynchronizationThisrightenablesathread As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.SynchronizeObjectNl()
            Else
                Return StringTable.SynchronizeObjectEn()
            End If
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceTherighttogetorsettheSACLintheobjectsecuritydescriptor As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.AccessSaclNl()
            Else
                Return StringTable.AccessSaclEn()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Both branches join seven pieces: text, an object word, a separator, an object word, text,
    ''' the file word again, and text. The folder word comes from PopularObjectTypes, and the file
    ''' word from ObjectTypeStrings.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpecifiestherighttoexertfullcontroloverafolderorfileandtomodify As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                ' Dutch order: FullControlNl1, file, DecodeText1626Len8, folder, FullControlNl2,
                ' file, FullControlNl3. The file is named before the folder.
                Return StringTable.FullControlNl1() & ObjectTypeStrings.strFrPopularObjTypeFile & StringTable.DecodeText1626Len8() & PopularObjectTypes.strFrPopularObjTypeFolder & StringTable.FullControlNl2() & ObjectTypeStrings.strFrPopularObjTypeFile & StringTable.FullControlNl3()
            Else
                ' Non-Dutch order: FullControlEn1, folder, GetSlice858Len8, file, FullControlEn2,
                ' file, FullControlEn3. The folder comes first, and GetSlice858Len8 takes the
                ' place DecodeText1626Len8 has in Dutch.
                Return StringTable.FullControlEn1() & PopularObjectTypes.strFrPopularObjTypeFolder & StringTable.GetSlice858Len8() & ObjectTypeStrings.strFrPopularObjTypeFile & StringTable.FullControlEn2() & ObjectTypeStrings.strFrPopularObjTypeFile & StringTable.FullControlEn3()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Five pieces in both branches. Dutch puts the plural files before folders and joins them with
    ''' ConnectorNl(). Non-Dutch puts folders before files and joins them with GetSlice858Len8()
    ''' rather than ConnectorEn().
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpecifiestherighttoopenandcopyfoldersorfilesasreadonlyThisrightincludes As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                ' ReadAndExecuteNl1() is also the opening piece of the Dutch branch of the next
                ' property, so editing it changes both Dutch descriptions.
                Return StringTable.ReadAndExecuteNl1() & ObjectTypeStrings.strFrPopularObjTypeFiles & StringTable.ConnectorNl() & ObjectTypeStrings.strFrPopularObjTypeFolders & StringTable.ReadAndExecuteNl2()
            Else
                Return StringTable.ReadAndExecuteEn1() & ObjectTypeStrings.strFrPopularObjTypeFolders & StringTable.GetSlice858Len8() & ObjectTypeStrings.strFrPopularObjTypeFiles & StringTable.ReadAndExecuteEn2()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Seven pieces per branch, with the plural files word appearing twice. The non-Dutch branch
    ''' joins folders and files with ConnectorEn().
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpecifiestherighttocreatefoldersandfilesandtoaddorremovedata As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                ' Order: ReadAndExecuteNl1, files, ConnectorNl, folders, WriteNl2, files,
                ' WriteNl3. The opening piece is shared with the property above.
                Return StringTable.ReadAndExecuteNl1() & ObjectTypeStrings.strFrPopularObjTypeFiles & StringTable.ConnectorNl() & ObjectTypeStrings.strFrPopularObjTypeFolders & StringTable.WriteNl2() & ObjectTypeStrings.strFrPopularObjTypeFiles & StringTable.WriteNl3()
            Else
                Return StringTable.WriteEn1() & ObjectTypeStrings.strFrPopularObjTypeFolders & StringTable.ConnectorEn() & ObjectTypeStrings.strFrPopularObjTypeFiles & StringTable.WriteEn2() & ObjectTypeStrings.strFrPopularObjTypeFiles & StringTable.WriteEn3()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Both branches put the plural folders before files and use the language's Connector member.
    ''' Each then repeats the files word before the closing piece, giving seven pieces per branch.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpecifiestherighttoreadwritelistfoldercontentsdeletefolders As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ModifyNl1() & ObjectTypeStrings.strFrPopularObjTypeFolders & StringTable.ConnectorNl() & ObjectTypeStrings.strFrPopularObjTypeFiles & StringTable.ModifyNl2() & ObjectTypeStrings.strFrPopularObjTypeFiles & StringTable.ModifyNl3()
            Else
                Return StringTable.ModifyEn1() & ObjectTypeStrings.strFrPopularObjTypeFolders & StringTable.ConnectorEn() & ObjectTypeStrings.strFrPopularObjTypeFiles & StringTable.ModifyEn2() & ObjectTypeStrings.strFrPopularObjTypeFiles & StringTable.ModifyEn3()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Seven pieces per branch. Dutch opens with ReadNl1(), and non-Dutch opens with
    ''' ReadAndExecuteEn1(), which is shared with the non-Dutch branch of
    ''' strFrInterfaceSpecifiestherighttoopenandcopyfoldersorfilesasreadonlyThisrightincludes.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpecifiestherighttoopenandcopyfoldersorfilesasreadonly As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadNl1() & ObjectTypeStrings.strFrPopularObjTypeFolders & StringTable.ConnectorNl() & ObjectTypeStrings.strFrPopularObjTypeFiles & StringTable.ReadNl2() & ObjectTypeStrings.strFrPopularObjTypeFiles & StringTable.ReadNl3()
            Else
                ' Non-Dutch joins the plural folders and files with GetSlice858Len8(), the same
                ' separator used between the singular words elsewhere in this module.
                Return StringTable.ReadAndExecuteEn1() & ObjectTypeStrings.strFrPopularObjTypeFolders & StringTable.GetSlice858Len8() & ObjectTypeStrings.strFrPopularObjTypeFiles & StringTable.ReadEn2() & ObjectTypeStrings.strFrPopularObjTypeFiles & StringTable.ReadEn3()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Singular words in five pieces. Dutch opens with FileOrFolderNl1(), which also opens the
    ''' open-and-write and create-file descriptions, so editing it changes all three.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpecifiestherighttoopenandcopyafileorfolder As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.FileOrFolderNl1() & ObjectTypeStrings.strFrPopularObjTypeFile & StringTable.DecodeText1626Len8() & PopularObjectTypes.strFrPopularObjTypeFolder & StringTable.OpenAndCopyNl2()
            Else
                Return StringTable.OpenAndCopyEn1() & ObjectTypeStrings.strFrPopularObjTypeFile & StringTable.GetSlice858Len8() & PopularObjectTypes.strFrPopularObjTypeFolder & StringTable.OpenAndCopyEn2()
            End If
        End Get
    End Property
    ''' <summary>
    ''' The reading-directory-contents description is a plain Nl and En pair, with no object words
    ''' inserted.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpecifiestherighttoreadthecontentsofadirectory As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadContentsNl()
            Else
                Return StringTable.ReadContentsEn()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same layout as the open-and-copy description: opening piece, file, separator, folder,
    ''' closing piece. Only the closing member (OpenAndWriteNl2 or OpenAndWriteEn2) and the English
    ''' opener differ.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpecifiestherighttoopenandwritetoafileorfolderThisdoesnotinclude As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.FileOrFolderNl1() & ObjectTypeStrings.strFrPopularObjTypeFile & StringTable.DecodeText1626Len8() & PopularObjectTypes.strFrPopularObjTypeFolder & StringTable.OpenAndWriteNl2()
            Else
                Return StringTable.OpenAndWriteEn1() & ObjectTypeStrings.strFrPopularObjTypeFile & StringTable.GetSlice858Len8() & PopularObjectTypes.strFrPopularObjTypeFolder & StringTable.OpenAndWriteEn2()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Seven pieces with the file word twice. Dutch: FileOrFolderNl1, file, CreateFileNl2, file,
    ''' DecodeText1626Len8, folder, CreateFileNl3. Non-Dutch follows the same order with
    ''' CreateFileEn1, CreateFileEn2, GetSlice858Len8 and CreateFileEn3.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpecifiestherighttocreateafileThisrightrequirestheSynchronize As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.FileOrFolderNl1() & ObjectTypeStrings.strFrPopularObjTypeFile & StringTable.CreateFileNl2() & ObjectTypeStrings.strFrPopularObjTypeFile & StringTable.DecodeText1626Len8() & PopularObjectTypes.strFrPopularObjTypeFolder & StringTable.CreateFileNl3()
            Else
                Return StringTable.CreateFileEn1() & ObjectTypeStrings.strFrPopularObjTypeFile & StringTable.CreateFileEn2() & ObjectTypeStrings.strFrPopularObjTypeFile & StringTable.GetSlice858Len8() & PopularObjectTypes.strFrPopularObjTypeFolder & StringTable.CreateFileEn3()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Plain Nl and En pairs resume here and continue to the end of the module, except for the
    ''' delete-subdirectories description.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpecifiestherighttoappenddatatotheendofafile As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.AppendDataNl()
            Else
                Return StringTable.AppendDataEn()
            End If
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceSpecifiestherighttocreateafolderThisrightrequirestheSynchronizevalueNote As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.CreateFolderNl()
            Else
                Return StringTable.CreateFolderEn()
            End If
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceSpecifiestherighttoopenandcopyextendedfilesystemattributes As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadExtendedAttributesNl()
            Else
                Return StringTable.ReadExtendedAttributesEn()
            End If
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceSpecifiestherighttoopenandwriteextendedfilesystem As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.WriteExtendedAttributesNl()
            Else
                Return StringTable.WriteExtendedAttributesEn()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Plain Nl and En pair for running an application file.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpecifiestherighttorunanapplicationfile As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ExecuteFileNl()
            Else
                Return StringTable.ExecuteFileEn()
            End If
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceSpecifiestherighttolistthecontentsofafolder As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ListDirectoryNl()
            Else
                Return StringTable.ListDirectoryEn()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Three pieces per branch: opening text, the plural files word from ObjectTypeStrings, and
    ''' closing text.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpecifiestherighttodeleteafolderandanyfilescontainedwithinthatfolder As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.DeleteSubdirectoriesNl1() & ObjectTypeStrings.strFrPopularObjTypeFiles & StringTable.DeleteSubdirectoriesNl2()
            Else
                Return StringTable.DeleteSubdirectoriesEn1() & ObjectTypeStrings.strFrPopularObjTypeFiles & StringTable.DeleteSubdirectoriesEn2()
            End If
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceSpecifiestherighttoopenandcopyfilesystemattributes As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadAttributesNl()
            Else
                Return StringTable.ReadAttributesEn()
            End If
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceSpecifiestherighttoopenandwritefilesystemattributestoafolder As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.WriteAttributesNl()
            Else
                Return StringTable.WriteAttributesEn()
            End If
        End Get
    End Property
    ''' <summary>
    ''' DeleteNl and DeleteEn are whole sentences and do not reuse the file or folder words.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpecifiestherighttodeleteafolderorfile As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.DeleteNl()
            Else
                Return StringTable.DeleteEn()
            End If
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceSpecifiestherighttoopenandcopyaccessandauditrules As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadPermissionsNl()
            Else
                Return StringTable.ReadPermissionsEn()
            End If
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceSpecifiestherighttochangethesecurityandauditrules As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ChangePermissionsNl()
            Else
                Return StringTable.ChangePermissionsEn()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Plain pair for changing the owner, separate from the AssumeOwnership pair used in the
    ''' directory-object description above.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpecifiestherighttochangetheownerofafolderorfile As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.TakeOwnershipNl()
            Else
                Return StringTable.TakeOwnershipEn()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Last description of the module. It reads SynchronizeNl() for Dutch and SynchronizeEn() for
    ''' every other language.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpecifieswhethertheapplicationcanwaitforafilehandle As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.SynchronizeNl()
            Else
                Return StringTable.SynchronizeEn()
            End If
        End Get
    End Property
End Module
End Namespace
