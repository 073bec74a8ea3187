' Supplies the captions for process, service, event-log, share, system, network, disk, processor
' and BIOS details as read-only properties. Each property asks StringTable for a Dutch or an
' English text and passes the result back unchanged. Control runs from the caller's read, through
' one test of a flag on Helpers.AppHelper, to a single StringTable getter. Most properties test
' IsDutchWMI, but the mailbox and share block tests IsDutchAD. Some captions return one shared
' entry from both branches, and a few English branches read GetSlice entries instead of GetEn
' ones. No call order is required between the properties.
Option Strict Off
Option Explicit On

Namespace Localization
''' <summary>
''' Each caption is chosen again on every read. The module keeps neither the language flag nor the
''' text it returned. A change to the flag in Helpers.AppHelper therefore reaches a caption only
''' when its property is read again, and a header filled earlier keeps its old language until it is
''' set anew.
''' </summary>
Module WmiLabels
    ''' <summary>
    ''' There is no setter, so callers cannot assign a caption here. Changing the service-name
    ''' header means editing GetNlServiceName or GetEnServiceName in StringTable.
    ''' </summary>
    Public ReadOnly Property strFrServiceName() As String
        Get
            ' A true flag selects the Dutch entry and any other value the English one, so English
            ' is what shows whenever IsDutchWMI is not set. Nearly every property below repeats
            ' this test, so the same rule holds throughout.
            If Helpers.AppHelper.IsDutchWMI Then
                ' Whatever GetNlServiceName returns, including Nothing or an empty string, goes
                ' straight back to the caller. The getter does not check it or replace it.
                Return StringTable.GetNlServiceName()
            Else
                Return StringTable.GetEnServiceName()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Process and service names come from separate pairs. A header built from this property can
    ''' therefore be worded differently from one built from strFrServiceName in the same language.
    ''' </summary>
    Public ReadOnly Property strFrProcessName() As String
        Get
            ' The flag is read afresh at this point. If IsDutchWMI flips between two reads, the
            ' first read can return GetNlProcessName and the second GetEnProcessName.
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlProcessName()
            Else
                Return StringTable.GetEnProcessName()
            End If
        End Get
    End Property
    ''' <summary>
    ''' The process and service path captions are separate StringTable pairs. Editing one leaves
    ''' strFrServicePathtoexecutable unchanged.
    ''' </summary>
    Public ReadOnly Property strFrProcessPathtoexecutable() As String
        Get
            ' With IsDutchWMI True, the result is the Dutch process-path entry. Only that entry
            ' needs editing to reword the Dutch header.
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlProcessPathtoexecutable()
            Else
                Return StringTable.GetEnProcessPathtoexecutable()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Worked case: with IsDutchWMI True, a read returns GetNlServicePathtoexecutable. Once the
    ''' flag is False, the next read returns GetEnServicePathtoexecutable with no other step needed.
    ''' </summary>
    Public ReadOnly Property strFrServicePathtoexecutable() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlServicePathtoexecutable()
            Else
                Return StringTable.GetEnServicePathtoexecutable()
            End If
        End Get
    End Property
    ''' <summary>
    ''' This description caption and strFrWmiBiosDescription come from different StringTable pairs,
    ''' so they can be worded differently.
    ''' </summary>
    Public ReadOnly Property strFrWmiDescription() As String
        Get
            ' This getter has no error handling. An exception thrown by GetNlWmiDescription or
            ' GetEnWmiDescription reaches whoever read the property.
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiDescription()
            Else
                Return StringTable.GetEnWmiDescription()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Memory usage has its own pair, separate from strFrVirtualSize, strFrPageFileUsage and the
    ''' peak captions. Each memory header can be reworded on its own.
    ''' </summary>
    Public ReadOnly Property strFrMemoryUsage() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlMemoryUsage()
            Else
                Return StringTable.GetEnMemoryUsage()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Both branches call GetThreads, so this caption reads the same under either setting of
    ''' IsDutchWMI. Editing that one entry changes it for Dutch and English users alike.
    ''' </summary>
    Public ReadOnly Property strFrThreads() As String
        Get
            ' The flag is still evaluated on every read here, but its value does not change the
            ' text returned.
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetThreads()
            Else
                Return StringTable.GetThreads()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Kept apart from strFrBasePriority further down. Each has its own pair, so a priority column
    ''' and a base-priority column can carry different labels.
    ''' </summary>
    Public ReadOnly Property strFrPriority() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlPriority()
            Else
                Return StringTable.GetEnPriority()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Both branches call GetCommandLine, so IsDutchWMI has no effect on this caption.
    ''' </summary>
    Public ReadOnly Property strFrCommandLine() As String
        Get
            ' Since both paths call the same getter, the result depends only on what StringTable
            ' returns for GetCommandLine.
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetCommandLine()
            Else
                Return StringTable.GetCommandLine()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Follows IsDutchWMI like the process captions around it. With the flag False, the header text
    ''' comes from GetEnPageFaults.
    ''' </summary>
    Public ReadOnly Property strFrPageFaults() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlPageFaults()
            Else
                Return StringTable.GetEnPageFaults()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Separate from strFrParentProcessId below. The two id headers only read differently in a
    ''' language if their StringTable entries differ.
    ''' </summary>
    Public ReadOnly Property strFrProcessId() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlProcessId()
            Else
                Return StringTable.GetEnProcessId()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Tests the same flag as strFrProcessId. While the flag stays unchanged, both id headers show
    ''' the same language.
    ''' </summary>
    Public ReadOnly Property strFrParentProcessId() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlParentProcessId()
            Else
                Return StringTable.GetEnParentProcessId()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Both branches return GetSlice31676Len12. strFrWmiStatus returns that same entry in both of
    ''' its branches too, so the two status captions always match and change together.
    ''' </summary>
    Public ReadOnly Property strFrStatus() As String
        Get
            ' Helpers.AppHelper is still consulted on each read, even though the branch taken
            ' makes no difference to the status text.
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetSlice31676Len12()
            Else
                Return StringTable.GetSlice31676Len12()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Both branches call GetPing, so the caption is the same whichever way IsDutchWMI is set.
    ''' </summary>
    Public ReadOnly Property strFrPing() As String
        Get
            ' Reading this caption gives the same string for Dutch and English runs, because
            ' GetPing is the only source.
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetPing()
            Else
                Return StringTable.GetPing()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Session id uses its own Nl and En pair. With IsDutchWMI True, the result is GetNlSessionId.
    ''' </summary>
    Public ReadOnly Property strFrSessionId() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlSessionId()
            Else
                Return StringTable.GetEnSessionId()
            End If
        End Get
    End Property
    ''' <summary>
    ''' With the flag False, the execution-state header comes from GetEnExecutionState. Editing only
    ''' the Dutch entry leaves English runs unchanged.
    ''' </summary>
    Public ReadOnly Property strFrExecutionState() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlExecutionState()
            Else
                Return StringTable.GetEnExecutionState()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Private page count has a pair distinct from the page-file and virtual-size captions, so its
    ''' wording is changed only here and in StringTable.
    ''' </summary>
    Public ReadOnly Property strFrPrivatePageCount() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlPrivatePageCount()
            Else
                Return StringTable.GetEnPrivatePageCount()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Page-file usage and the peak page-file caption below read distinct pairs. Renaming one
    ''' leaves the other header as it was.
    ''' </summary>
    Public ReadOnly Property strFrPageFileUsage() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlPageFileUsage()
            Else
                Return StringTable.GetEnPageFileUsage()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Worked case: with IsDutchWMI False, the peak page-file caption is GetEnPeakPageFileUsage,
    ''' independent of whatever GetEnPageFileUsage holds.
    ''' </summary>
    Public ReadOnly Property strFrPeakPageFileUsage() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlPeakPageFileUsage()
            Else
                Return StringTable.GetEnPeakPageFileUsage()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Peak working set sits apart from strFrMaximumWorkingSetSize and strFrMinimumWorkingSetSize
    ''' further down. Each of the three reads its own pair.
    ''' </summary>
    Public ReadOnly Property strFrPeakWorkingSetSize() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlPeakWorkingSetSize()
            Else
                Return StringTable.GetEnPeakWorkingSetSize()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Peak virtual size and strFrVirtualSize are separate pairs. A current-size column and a
    ''' peak-size column can therefore be labelled differently.
    ''' </summary>
    Public ReadOnly Property strFrPeakVirtualSize() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlPeakVirtualSize()
            Else
                Return StringTable.GetEnPeakVirtualSize()
            End If
        End Get
    End Property
    ''' <summary>
    ''' The four quota captions from here to strFrQuotaPeakPagedPoolUsage each test IsDutchWMI and
    ''' each read their own entries. They switch language together but are worded independently.
    ''' </summary>
    Public ReadOnly Property strFrQuotaNonPagedPoolUsage() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlQuotaNonPagedPoolUsage()
            Else
                Return StringTable.GetEnQuotaNonPagedPoolUsage()
            End If
        End Get
    End Property
    ''' <summary>
    ''' With the flag True, the paged-pool header is GetNlQuotaPagedPoolUsage. Any other flag value
    ''' gives GetEnQuotaPagedPoolUsage.
    ''' </summary>
    Public ReadOnly Property strFrQuotaPagedPoolUsage() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlQuotaPagedPoolUsage()
            Else
                Return StringTable.GetEnQuotaPagedPoolUsage()
            End If
        End Get
    End Property
    ''' <summary>
    ''' The peak non-paged quota caption is stored apart from the current non-paged one at
    ''' strFrQuotaNonPagedPoolUsage.
    ''' </summary>
    Public ReadOnly Property strFrQuotaPeakNonPagedPoolUsage() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlQuotaPeakNonPagedPoolUsage()
            Else
                Return StringTable.GetEnQuotaPeakNonPagedPoolUsage()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Last of the quota captions. Its Dutch and English texts come from
    ''' GetNlQuotaPeakPagedPoolUsage and GetEnQuotaPeakPagedPoolUsage respectively.
    ''' </summary>
    Public ReadOnly Property strFrQuotaPeakPagedPoolUsage() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlQuotaPeakPagedPoolUsage()
            Else
                Return StringTable.GetEnQuotaPeakPagedPoolUsage()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Four class-name captions exist here: this one, strFrCSCreationClassName,
    ''' strFrSystemCreationClassName and strFrOSCreationClassName. Each has its own StringTable
    ''' pair, so renaming one does not rename the others.
    ''' </summary>
    Public ReadOnly Property strFrCreationClassName() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlCreationClassName()
            Else
                Return StringTable.GetEnCreationClassName()
            End If
        End Get
    End Property
    ''' <summary>
    ''' The creation date has its own pair, separate from strFrTerminationDate further down. Start
    ''' and end columns can therefore be worded on their own.
    ''' </summary>
    Public ReadOnly Property strFrCreationDate() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlCreationDate()
            Else
                Return StringTable.GetEnCreationDate()
            End If
        End Get
    End Property
    ''' <summary>
    ''' One of the four class-name captions. It reads only the CSCreationClassName entries, so edits
    ''' there touch no other class-name header.
    ''' </summary>
    Public ReadOnly Property strFrCSCreationClassName() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlCSCreationClassName()
            Else
                Return StringTable.GetEnCSCreationClassName()
            End If
        End Get
    End Property
    ''' <summary>
    ''' From here down to strFrStarted, each service-related caption tests IsDutchWMI. Some of them
    ''' return one shared getter from both branches.
    ''' </summary>
    Public ReadOnly Property strFrServiceState() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlServiceState()
            Else
                Return StringTable.GetEnServiceState()
            End If
        End Get
    End Property
    ''' <summary>
    ''' With IsDutchWMI True, the start-mode header is GetNlStartMode. With the flag False, it is
    ''' GetEnStartMode.
    ''' </summary>
    Public ReadOnly Property strFrStartMode() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlStartMode()
            Else
                Return StringTable.GetEnStartMode()
            End If
        End Get
    End Property
    ''' <summary>
    ''' The log-on account caption has its own pair and shares no entry with the user-name captions
    ''' strFrUserName and strFrWmiUserName.
    ''' </summary>
    Public ReadOnly Property strFrLogOnAs() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlLogOnAs()
            Else
                Return StringTable.GetEnLogOnAs()
            End If
        End Get
    End Property
    ''' <summary>
    ''' strFrWmiSystemName returns these same two entries under the same flag. Editing either entry
    ''' changes both captions.
    ''' </summary>
    Public ReadOnly Property strFrSystemName() As String
        Get
            ' Any exception from GetNlSystemName or GetEnSystemName propagates to the caller. The
            ' same holds for strFrWmiSystemName, which reads the same pair.
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlSystemName()
            Else
                Return StringTable.GetEnSystemName()
            End If
        End Get
    End Property
    ''' <summary>
    ''' The pause and stop acceptance captions at this property and the next use separate pairs, so
    ''' each can be relabelled alone.
    ''' </summary>
    Public ReadOnly Property strFrAcceptPause() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlAcceptPause()
            Else
                Return StringTable.GetEnAcceptPause()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Worked case: IsDutchWMI False yields GetEnAcceptStop. Setting the flag True makes the next
    ''' read yield GetNlAcceptStop.
    ''' </summary>
    Public ReadOnly Property strFrAcceptStop() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlAcceptStop()
            Else
                Return StringTable.GetEnAcceptStop()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Check point and wait hint, further down, are separate pairs, so their headers never share
    ''' wording by construction.
    ''' </summary>
    Public ReadOnly Property strFrCheckPoint() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlCheckPoint()
            Else
                Return StringTable.GetEnCheckPoint()
            End If
        End Get
    End Property
    ''' <summary>
    ''' With the flag True, the desktop-interaction header is GetNlDesktopInteract. The getter does
    ''' no trimming or formatting of it.
    ''' </summary>
    Public ReadOnly Property strFrDesktopInteract() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlDesktopInteract()
            Else
                Return StringTable.GetEnDesktopInteract()
            End If
        End Get
    End Property
    ''' <summary>
    ''' The error-control caption follows IsDutchWMI through its own pair, unlike the exit-code
    ''' caption below, which ignores the flag.
    ''' </summary>
    Public ReadOnly Property strFrErrorControl() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlErrorControl()
            Else
                Return StringTable.GetEnErrorControl()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Both branches call GetExitCode, so the exit-code caption does not follow IsDutchWMI.
    ''' strFrServiceSpecificExitCode below does follow it, with its own pair.
    ''' </summary>
    Public ReadOnly Property strFrExitCode() As String
        Get
            ' Each read calls GetExitCode exactly once, whichever branch is taken.
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetExitCode()
            Else
                Return StringTable.GetExitCode()
            End If
        End Get
    End Property
    ''' <summary>
    ''' The service-specific exit code switches language through GetNlServiceSpecificExitCode and
    ''' GetEnServiceSpecificExitCode.
    ''' </summary>
    Public ReadOnly Property strFrServiceSpecificExitCode() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlServiceSpecificExitCode()
            Else
                Return StringTable.GetEnServiceSpecificExitCode()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Both branches call GetServiceType, so this caption is the same in either language setting.
    ''' </summary>
    Public ReadOnly Property strFrServiceType() As String
        Get
            ' The branch choice has no effect. Only the text returned by GetServiceType decides
            ' what the service-type header shows.
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetServiceType()
            Else
                Return StringTable.GetServiceType()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Only a caption string passes through this property. The getter takes no argument and returns
    ''' whatever the StringTable entry holds.
    ''' </summary>
    Public ReadOnly Property strFrServiceStartPassword() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlServiceStartPassword()
            Else
                Return StringTable.GetEnServiceStartPassword()
            End If
        End Get
    End Property
    ''' <summary>
    ''' The load-order group and its dependencies caption below are separate pairs, so the two
    ''' headers can differ in either language.
    ''' </summary>
    Public ReadOnly Property strFrServiceLoadOrderGroup() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlServiceLoadOrderGroup()
            Else
                Return StringTable.GetEnServiceLoadOrderGroup()
            End If
        End Get
    End Property
    ''' <summary>
    ''' With IsDutchWMI True, the result is GetNlServiceLoadOrderGroupDependencies. Otherwise it is
    ''' the English entry of the same name.
    ''' </summary>
    Public ReadOnly Property strFrServiceLoadOrderGroupDependencies() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlServiceLoadOrderGroupDependencies()
            Else
                Return StringTable.GetEnServiceLoadOrderGroupDependencies()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Service dependencies are distinct from the load-order group dependencies above. Editing one
    ''' pair does not rename the other header.
    ''' </summary>
    Public ReadOnly Property strFrServiceDependencies() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlServiceDependencies()
            Else
                Return StringTable.GetEnServiceDependencies()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Reads only the SystemCreationClassName pair. The other three class-name captions keep their
    ''' text when this one is edited.
    ''' </summary>
    Public ReadOnly Property strFrSystemCreationClassName() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlSystemCreationClassName()
            Else
                Return StringTable.GetEnSystemCreationClassName()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Both branches call GetTagId, so IsDutchWMI has no effect here.
    ''' </summary>
    Public ReadOnly Property strFrTagId() As String
        Get
            ' The tag-id header comes from GetTagId on either path.
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetTagId()
            Else
                Return StringTable.GetTagId()
            End If
        End Get
    End Property
    ''' <summary>
    ''' With the flag False, the wait-hint header is GetEnWaitHint. Only the Dutch entry is used
    ''' when the flag is True.
    ''' </summary>
    Public ReadOnly Property strFrWaitHint() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWaitHint()
            Else
                Return StringTable.GetEnWaitHint()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Last of the service captions. The started header follows IsDutchWMI through its own pair.
    ''' </summary>
    Public ReadOnly Property strFrStarted() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlStarted()
            Else
                Return StringTable.GetEnStarted()
            End If
        End Get
    End Property

    ''' <summary>
    ''' The computer-system name caption is separate from strFrSystemName and strFrWmiSystemName,
    ''' which share a different pair.
    ''' </summary>
    Public ReadOnly Property strFrCSName() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlCSName()
            Else
                Return StringTable.GetEnCSName()
            End If
        End Get
    End Property
    ''' <summary>
    ''' With IsDutchWMI True, the caption header is GetNlCaption. Each read re-evaluates the flag
    ''' before choosing.
    ''' </summary>
    Public ReadOnly Property strFrCaption() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlCaption()
            Else
                Return StringTable.GetEnCaption()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Handle and handle count at strFrHandleCount are separate pairs, so the two headers can
    ''' differ in both languages.
    ''' </summary>
    Public ReadOnly Property strFrHandle() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlHandle()
            Else
                Return StringTable.GetEnHandle()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Worked case: with the flag False, the handle-count header is GetEnHandleCount, regardless of
    ''' what GetEnHandle returns.
    ''' </summary>
    Public ReadOnly Property strFrHandleCount() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlHandleCount()
            Else
                Return StringTable.GetEnHandleCount()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Kernel-mode time and strFrUserModeTime further down each read their own pair, so the two
    ''' time columns are labelled independently.
    ''' </summary>
    Public ReadOnly Property strFrKernelModeTime() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlKernelModeTime()
            Else
                Return StringTable.GetEnKernelModeTime()
            End If
        End Get
    End Property
    ''' <summary>
    ''' The maximum and minimum working-set captions use separate pairs. Editing the maximum leaves
    ''' strFrMinimumWorkingSetSize unchanged.
    ''' </summary>
    Public ReadOnly Property strFrMaximumWorkingSetSize() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlMaximumWorkingSetSize()
            Else
                Return StringTable.GetEnMaximumWorkingSetSize()
            End If
        End Get
    End Property

    ''' <summary>
    ''' With the flag True, the minimum working-set header is GetNlMinimumWorkingSetSize.
    ''' </summary>
    Public ReadOnly Property strFrMinimumWorkingSetSize() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlMinimumWorkingSetSize()
            Else
                Return StringTable.GetEnMinimumWorkingSetSize()
            End If
        End Get
    End Property

    ''' <summary>
    ''' The OS class-name caption reads only the OSCreationClassName pair, distinct from the other
    ''' three class-name captions.
    ''' </summary>
    Public ReadOnly Property strFrOSCreationClassName() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlOSCreationClassName()
            Else
                Return StringTable.GetEnOSCreationClassName()
            End If
        End Get
    End Property
    ''' <summary>
    ''' strFrWmiOSName returns these same two entries, so both OS-name captions always show the same
    ''' text.
    ''' </summary>
    Public ReadOnly Property strFrOSName() As String
        Get
            ' With IsDutchWMI True, the result is GetNlOSName. strFrWmiOSName would return that
            ' same string under the same flag.
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlOSName()
            Else
                Return StringTable.GetEnOSName()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Other operation count and strFrOtherTransferCount use separate pairs. They switch language
    ''' together only because both test IsDutchWMI.
    ''' </summary>
    Public ReadOnly Property strFrOtherOperationCount() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlOtherOperationCount()
            Else
                Return StringTable.GetEnOtherOperationCount()
            End If
        End Get
    End Property
    ''' <summary>
    ''' With the flag False, the other-transfer header is GetEnOtherTransferCount.
    ''' </summary>
    Public ReadOnly Property strFrOtherTransferCount() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlOtherTransferCount()
            Else
                Return StringTable.GetEnOtherTransferCount()
            End If
        End Get
    End Property

    ''' <summary>
    ''' The termination date is stored apart from the creation date, so each date header can be
    ''' reworded alone.
    ''' </summary>
    Public ReadOnly Property strFrTerminationDate() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlTerminationDate()
            Else
                Return StringTable.GetEnTerminationDate()
            End If
        End Get
    End Property
    ''' <summary>
    ''' This Windows version caption and strFrWmiOSVersion further down read different pairs, so
    ''' they need not match in wording.
    ''' </summary>
    Public ReadOnly Property strFrWindowsVersion() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWindowsVersion()
            Else
                Return StringTable.GetEnWindowsVersion()
            End If
        End Get
    End Property
    ''' <summary>
    ''' With IsDutchWMI True, the user-mode time header is GetNlUserModeTime. Otherwise it is
    ''' GetEnUserModeTime.
    ''' </summary>
    Public ReadOnly Property strFrUserModeTime() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlUserModeTime()
            Else
                Return StringTable.GetEnUserModeTime()
            End If
        End Get
    End Property
    ''' <summary>
    ''' The current virtual size is separate from strFrPeakVirtualSize and
    ''' strFrWmiTotalVirtualMemory, each with its own pair.
    ''' </summary>
    Public ReadOnly Property strFrVirtualSize() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlVirtualSize()
            Else
                Return StringTable.GetEnVirtualSize()
            End If
        End Get
    End Property
    ''' <summary>
    ''' The read and write operation counts and the read and write transfer counts below are four
    ''' distinct pairs, all testing IsDutchWMI.
    ''' </summary>
    Public ReadOnly Property strFrReadOperationCount() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlReadOperationCount()
            Else
                Return StringTable.GetEnReadOperationCount()
            End If
        End Get
    End Property
    ''' <summary>
    ''' With the flag False, the write-operation header is GetEnWriteOperationCount.
    ''' </summary>
    Public ReadOnly Property strFrWriteOperationCount() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWriteOperationCount()
            Else
                Return StringTable.GetEnWriteOperationCount()
            End If
        End Get
    End Property
    ''' <summary>
    ''' The read-transfer caption is independent of the read-operation caption above, although both
    ''' follow the same flag.
    ''' </summary>
    Public ReadOnly Property strFrReadTransferCount() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlReadTransferCount()
            Else
                Return StringTable.GetEnReadTransferCount()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Last of the transfer-count captions. It gives GetNlWriteTransferCount with the flag True and
    ''' GetEnWriteTransferCount otherwise.
    ''' </summary>
    Public ReadOnly Property strFrWriteTransferCount() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWriteTransferCount()
            Else
                Return StringTable.GetEnWriteTransferCount()
            End If
        End Get
    End Property

    ''' <summary>
    ''' strFrWmiUserName makes the same two calls under the same flag, so both user-name captions
    ''' share their texts and switch language together.
    ''' </summary>
    Public ReadOnly Property strFrUserName() As String
        Get
            ' Any exception from GetNlUserName or GetEnUserName reaches the caller of this
            ' property, and equally the caller of strFrWmiUserName.
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlUserName()
            Else
                Return StringTable.GetEnUserName()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Both branches call GetCpu, so this caption does not change with IsDutchWMI.
    ''' </summary>
    Public ReadOnly Property strFrCPU() As String
        Get
            ' The CPU header is fixed to GetCpu whichever branch runs.
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetCpu()
            Else
                Return StringTable.GetCpu()
            End If
        End Get
    End Property

    ''' <summary>
    ''' With IsDutchWMI True, the base-priority header is GetNlBasePriority. It is kept apart from
    ''' the plain priority caption.
    ''' </summary>
    Public ReadOnly Property strFrBasePriority() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlBasePriority()
            Else
                Return StringTable.GetEnBasePriority()
            End If
        End Get

    End Property
    ''' <summary>
    ''' Both branches call GetEventType. The other event-log captions around it (category, date,
    ''' time, source) do switch language, while this one stays fixed.
    ''' </summary>
    Public ReadOnly Property strFrEventType() As String
        Get
            ' The branch chosen has no effect here. Each read still evaluates IsDutchWMI before
            ' calling GetEventType.
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetEventType()
            Else
                Return StringTable.GetEventType()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Category and category number at strFrCategoryNumber are separate pairs, so the two headers
    ''' can be told apart in each language.
    ''' </summary>
    Public ReadOnly Property strFrCategory() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlCategory()
            Else
                Return StringTable.GetEnCategory()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Date and time at strFrTime are separate captions. With the flag True, this one returns
    ''' GetNlDate.
    ''' </summary>
    Public ReadOnly Property strFrDate() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlDate()
            Else
                Return StringTable.GetEnDate()
            End If
        End Get
    End Property
    ''' <summary>
    ''' With IsDutchWMI False, the time header is GetEnTime. The getter adds no formatting.
    ''' </summary>
    Public ReadOnly Property strFrTime() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlTime()
            Else
                Return StringTable.GetEnTime()
            End If
        End Get
    End Property
    ''' <summary>
    ''' The source caption follows IsDutchWMI through its own pair, like the category, date and time
    ''' captions.
    ''' </summary>
    Public ReadOnly Property strFrSource() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlSource()
            Else
                Return StringTable.GetEnSource()
            End If
        End Get
    End Property
    ''' <summary>
    ''' With the flag True, the category-number header is GetNlCategoryNumber. This is the last
    ''' property that tests IsDutchWMI before the IsDutchAD block.
    ''' </summary>
    Public ReadOnly Property strFrCategoryNumber() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlCategoryNumber()
            Else
                Return StringTable.GetEnCategoryNumber()
            End If
        End Get
    End Property

    ''' <summary>
    ''' From here through strFrWMIsidstring the choice follows IsDutchAD, not IsDutchWMI. When one
    ''' flag is set and the other is not, these mailbox and share captions appear in a different
    ''' language from the captions that test IsDutchWMI.
    ''' </summary>
    Public ReadOnly Property strFrWmiMailboxSize() As String
        Get
            ' Worked case: with IsDutchAD True and IsDutchWMI False, this caption returns
            ' GetNlWmiMailboxSize while the process captions return their English entries.
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.GetNlWmiMailboxSize()
            Else
                Return StringTable.GetEnWmiMailboxSize()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Tests IsDutchAD like strFrWmiMailboxSize. The comment caption therefore follows the
    ''' directory-side language setting.
    ''' </summary>
    Public ReadOnly Property strFrWMIcomment() As String
        Get
            ' With IsDutchAD False, the comment header is GetEnWmiComment, whatever the value of
            ' IsDutchWMI.
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.GetNlWmiComment()
            Else
                Return StringTable.GetEnWmiComment()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Tests IsDutchAD, so this allow-maximum caption and strFrWMImaximumAllowed below always
    ''' switch language together.
    ''' </summary>
    Public ReadOnly Property strFrWMIAllowMaximum() As String
        Get
            ' With IsDutchAD True, the result is GetNlWmiAllowMaximum. Each read looks at the flag
            ' again.
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.GetNlWmiAllowMaximum()
            Else
                Return StringTable.GetEnWmiAllowMaximum()
            End If
        End Get
    End Property
    Public ReadOnly Property strFrWMImaximumAllowed() As String
        Get
            ' The maximum-allowed caption tests IsDutchAD, so it moves with strFrWMIAllowMaximum
            ' and not with the IsDutchWMI captions.
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.GetNlWmiMaximumAllowed()
            Else
                Return StringTable.GetEnWmiMaximumAllowed()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Tests IsDutchAD. The permissions caption follows the same setting as the other share
    ''' captions in this group.
    ''' </summary>
    Public ReadOnly Property strFrWMIpermissions() As String
        Get
            ' With IsDutchAD True, the permissions header is GetNlWmiPermissions. Otherwise it is
            ' GetEnWmiPermissions.
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.GetNlWmiPermissions()
            Else
                Return StringTable.GetEnWmiPermissions()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Under IsDutchAD both branches return GetWmiSidString, so neither flag affects this caption.
    ''' </summary>
    Public ReadOnly Property strFrWMIsidstring() As String
        Get
            ' IsDutchAD is still read on each access, but the branch taken makes no difference to
            ' the result.
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.GetWmiSidString()
            Else
                Return StringTable.GetWmiSidString()
            End If
        End Get
    End Property
    ''' <summary>
    ''' From here on the test is IsDutchWMI again, even though these names share the strFrWmi prefix
    ''' with the IsDutchAD captions above. The prefix alone does not tell which flag applies.
    ''' </summary>
    Public ReadOnly Property strFrWmiSerialNumber() As String
        Get
            ' This serial-number caption and strFrWmiBiosSerialNumber use different pairs, so the
            ' two serial headers can be worded differently.
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiSerialNumber()
            Else
                Return StringTable.GetEnWmiSerialNumber()
            End If
        End Get
    End Property
    ''' <summary>
    ''' The English branch reads GetSlice138252Len12 rather than a GetEn entry. Changing the English
    ''' vendor caption means changing that entry.
    ''' </summary>
    Public ReadOnly Property strFrWmiVendor() As String
        Get
            ' With IsDutchWMI True, the vendor header is GetNlWmiVendor. The Dutch entry is a
            ' named pair while the English one is not.
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiVendor()
            Else
                Return StringTable.GetSlice138252Len12()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Both branches return GetSlice4506Len8, so this caption is the same under either setting of
    ''' IsDutchWMI.
    ''' </summary>
    Public ReadOnly Property strFrWmiType() As String
        Get
            ' The type header comes from GetSlice4506Len8 on either path. Editing that entry
            ' changes it for both languages.
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetSlice4506Len8()
            Else
                Return StringTable.GetSlice4506Len8()
            End If
        End Get
    End Property
    ''' <summary>
    ''' With the flag False, the thermal-state header is GetEnWmiThermalState.
    ''' </summary>
    Public ReadOnly Property strFrWmiThermalState() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiThermalState()
            Else
                Return StringTable.GetEnWmiThermalState()
            End If
        End Get
    End Property
    ''' <summary>
    ''' With IsDutchWMI True, the time-zone header is GetNlWmiCurrentTimeZone. Each read rechecks
    ''' the flag.
    ''' </summary>
    Public ReadOnly Property strFrWmiCurrentTimeZone() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiCurrentTimeZone()
            Else
                Return StringTable.GetEnWmiCurrentTimeZone()
            End If
        End Get
    End Property
    ''' <summary>
    ''' The English branch reads GetSlice54760Len24, not a GetEn entry. Only the Dutch side uses a
    ''' named pair.
    ''' </summary>
    Public ReadOnly Property strFrWmiManufacturer() As String
        Get
            ' Worked case: IsDutchWMI True gives GetNlWmiManufacturer, and IsDutchWMI False gives
            ' GetSlice54760Len24. Rewording the English header means editing that slice entry.
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiManufacturer()
            Else
                Return StringTable.GetSlice54760Len24()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Both branches return GetSlice135764Len10, so the model caption does not follow IsDutchWMI.
    ''' </summary>
    Public ReadOnly Property strFrWmiModel() As String
        Get
            ' The model header is fixed to GetSlice135764Len10. IsDutchWMI is still evaluated on
            ' each read.
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetSlice135764Len10()
            Else
                Return StringTable.GetSlice135764Len10()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Physical processor count and logical processor count at the next property use separate
    ''' pairs.
    ''' </summary>
    Public ReadOnly Property strFrWmiNumberOfProcessors() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiNumberOfProcessors()
            Else
                Return StringTable.GetEnWmiNumberOfProcessors()
            End If
        End Get
    End Property
    ''' <summary>
    ''' With the flag True, the logical-processor header is GetNlWmiNumberOfLogicalProcessors.
    ''' </summary>
    Public ReadOnly Property strFrWmiNumberOfLogicalProcessors() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiNumberOfLogicalProcessors()
            Else
                Return StringTable.GetEnWmiNumberOfLogicalProcessors()
            End If
        End Get
    End Property
    ''' <summary>
    ''' With IsDutchWMI False, the system-type header is GetEnWmiSystemType.
    ''' </summary>
    Public ReadOnly Property strFrWmiSystemType() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiSystemType()
            Else
                Return StringTable.GetEnWmiSystemType()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Total physical memory is separate from strFrWmiFreePhysicalMemory, so the total and free
    ''' headers are worded independently.
    ''' </summary>
    Public ReadOnly Property strFrWmiTotalPhysicalMemory() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiTotalPhysicalMemory()
            Else
                Return StringTable.GetEnWmiTotalPhysicalMemory()
            End If
        End Get
    End Property

    ''' <summary>
    ''' The OS version and strFrWindowsVersion read different pairs, even though both concern the
    ''' operating system.
    ''' </summary>
    Public ReadOnly Property strFrWmiOSVersion() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiOSVersion()
            Else
                Return StringTable.GetEnWmiOSVersion()
            End If
        End Get
    End Property
    ''' <summary>
    ''' With the flag True, the build-number header is GetNlWmiOSBuildNumber. It is separate from
    ''' strFrWmiBiosBuildNumber.
    ''' </summary>
    Public ReadOnly Property strFrWmiOSBuildNumber() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiOSBuildNumber()
            Else
                Return StringTable.GetEnWmiOSBuildNumber()
            End If
        End Get
    End Property
    ''' <summary>
    ''' One of the manufacturer captions with its own pair. Editing it leaves the BIOS, processor
    ''' and system manufacturer headers unchanged.
    ''' </summary>
    Public ReadOnly Property strFrWmiOSManufacturer() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiOSManufacturer()
            Else
                Return StringTable.GetEnWmiOSManufacturer()
            End If
        End Get
    End Property
    ''' <summary>
    ''' The service-pack major and minor version captions use separate pairs and both test
    ''' IsDutchWMI.
    ''' </summary>
    Public ReadOnly Property strFrWmiServicePackMajorVersion() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiServicePackMajorVersion()
            Else
                Return StringTable.GetEnWmiServicePackMajorVersion()
            End If
        End Get
    End Property
    ''' <summary>
    ''' With IsDutchWMI False, the minor-version header is GetEnWmiServicePackMinorVersion.
    ''' </summary>
    Public ReadOnly Property strFrWmiServicePackMinorVersion() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiServicePackMinorVersion()
            Else
                Return StringTable.GetEnWmiServicePackMinorVersion()
            End If
        End Get
    End Property
    ''' <summary>
    ''' The boot device and strFrWmiBootDirectory further down are separate pairs, so the two boot
    ''' headers can differ.
    ''' </summary>
    Public ReadOnly Property strFrWmiBootDevice() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiBootDevice()
            Else
                Return StringTable.GetEnWmiBootDevice()
            End If
        End Get
    End Property
    ''' <summary>
    ''' With the flag True, the system-drive header is GetNlWmiSystemDrive.
    ''' </summary>
    Public ReadOnly Property strFrWmiSystemDrive() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiSystemDrive()
            Else
                Return StringTable.GetEnWmiSystemDrive()
            End If
        End Get
    End Property
    ''' <summary>
    ''' With IsDutchWMI False, the Windows-directory header is GetEnWmiWindowsDirectory.
    ''' </summary>
    Public ReadOnly Property strFrWmiWindowsDirectory() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiWindowsDirectory()
            Else
                Return StringTable.GetEnWmiWindowsDirectory()
            End If
        End Get
    End Property
    ''' <summary>
    ''' With the flag True, the OS-language header is GetNlWmiOSLanguage, distinct from the
    ''' current-language caption.
    ''' </summary>
    Public ReadOnly Property strFrWmiOSlanguage() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiOSLanguage()
            Else
                Return StringTable.GetEnWmiOSLanguage()
            End If
        End Get
    End Property
    ''' <summary>
    ''' This caption has its own long-named pair. With IsDutchWMI False, it returns
    ''' GetEnWmiDataExecutionPrevention32BitApplications.
    ''' </summary>
    Public ReadOnly Property strFrWmiDataExecutionPrevention32BitApplications() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiDataExecutionPrevention32BitApplications()
            Else
                Return StringTable.GetEnWmiDataExecutionPrevention32BitApplications()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Free physical memory, free paging-file space and free virtual memory each read their own
    ''' pair, and all three test IsDutchWMI.
    ''' </summary>
    Public ReadOnly Property strFrWmiFreePhysicalMemory() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiFreePhysicalMemory()
            Else
                Return StringTable.GetEnWmiFreePhysicalMemory()
            End If
        End Get
    End Property
    ''' <summary>
    ''' With the flag True, the free paging-file header is GetNlWmiFreeSpaceInPagingFiles.
    ''' </summary>
    Public ReadOnly Property strFrWmiFreeSpaceInPagingFiles() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiFreeSpaceInPagingFiles()
            Else
                Return StringTable.GetEnWmiFreeSpaceInPagingFiles()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Free virtual memory is separate from strFrWmiAvailableVirtualMemory and
    ''' strFrWmiTotalVirtualMemory.
    ''' </summary>
    Public ReadOnly Property strFrWmiFreeVirtualMemory() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiFreeVirtualMemory()
            Else
                Return StringTable.GetEnWmiFreeVirtualMemory()
            End If
        End Get
    End Property
    ''' <summary>
    ''' With IsDutchWMI True, the IP-address header is GetNlWmiIPAddress. Otherwise it is
    ''' GetEnWmiIPAddress.
    ''' </summary>
    Public ReadOnly Property strFrWmiIPAddress() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiIPAddress()
            Else
                Return StringTable.GetEnWmiIPAddress()
            End If
        End Get
    End Property
    ''' <summary>
    ''' The English branch reads GetSlice109902Len20 instead of a GetEn entry. The Dutch side uses
    ''' GetNlWmiMacAddress.
    ''' </summary>
    Public ReadOnly Property strFrWmiMacAddress() As String
        Get
            ' Worked case: with the flag True, the result is GetNlWmiMacAddress. With the flag
            ' False, it is GetSlice109902Len20.
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiMacAddress()
            Else
                Return StringTable.GetSlice109902Len20()
            End If
        End Get
    End Property
    ''' <summary>
    ''' With IsDutchWMI False, the DHCP-enabled header is GetEnWmiDhcpEnabled.
    ''' </summary>
    Public ReadOnly Property strFrWmiDHCPenabled() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiDhcpEnabled()
            Else
                Return StringTable.GetEnWmiDhcpEnabled()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Lease expiry and lease obtained at the next property use separate pairs, so each lease date
    ''' header is reworded alone.
    ''' </summary>
    Public ReadOnly Property strFrWmiDHCPleaseExpires() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiDhcpLeaseExpires()
            Else
                Return StringTable.GetEnWmiDhcpLeaseExpires()
            End If
        End Get
    End Property

    ''' <summary>
    ''' With the flag True, the lease-obtained header is GetNlWmiDhcpLeaseObtained.
    ''' </summary>
    Public ReadOnly Property strFrWmiDHCPleaseObtained() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiDhcpLeaseObtained()
            Else
                Return StringTable.GetEnWmiDhcpLeaseObtained()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Both branches call GetWmiDhcpServer. Unlike the other DHCP captions around it, this one does
    ''' not switch language.
    ''' </summary>
    Public ReadOnly Property strFrWmiDHCPserver() As String
        Get
            ' Both paths return GetWmiDhcpServer, so only that entry decides the DHCP server
            ' header.
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetWmiDhcpServer()
            Else
                Return StringTable.GetWmiDhcpServer()
            End If
        End Get
    End Property
    ''' <summary>
    ''' With IsDutchWMI True, the DNS-domain header is GetNlWmiDnsDomain. The suffix search order
    ''' below uses a different pair.
    ''' </summary>
    Public ReadOnly Property strFrWmiDNSdomain() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiDnsDomain()
            Else
                Return StringTable.GetEnWmiDnsDomain()
            End If
        End Get
    End Property
    ''' <summary>
    ''' With the flag False, the suffix-search-order header is GetEnWmiDnsDomainSuffixSearchOrder.
    ''' </summary>
    Public ReadOnly Property strFrWmiDNSDomainSuffixSearchOrder() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiDnsDomainSuffixSearchOrder()
            Else
                Return StringTable.GetEnWmiDnsDomainSuffixSearchOrder()
            End If
        End Get
    End Property
    ''' <summary>
    ''' With IsDutchWMI True, the WINS-resolution header is GetNlWmiDnsEnabledForWinsResolution.
    ''' </summary>
    Public ReadOnly Property strFrWmiDNSEnabledForWinsResolution() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiDnsEnabledForWinsResolution()
            Else
                Return StringTable.GetEnWmiDnsEnabledForWinsResolution()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Both branches call GetWmiDnsHostname, so IsDutchWMI has no effect here, unlike the
    ''' neighbouring DNS captions.
    ''' </summary>
    Public ReadOnly Property strFrWmiDNSHostname() As String
        Get
            ' IsDutchWMI is read but has no effect. Each read calls GetWmiDnsHostname once.
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetWmiDnsHostname()
            Else
                Return StringTable.GetWmiDnsHostname()
            End If
        End Get
    End Property
    ''' <summary>
    ''' The DNS server search order is separate from the suffix search order, and both follow
    ''' IsDutchWMI.
    ''' </summary>
    Public ReadOnly Property strFrWmiDNSServerSearchOrder() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiDnsServerSearchOrder()
            Else
                Return StringTable.GetEnWmiDnsServerSearchOrder()
            End If
        End Get
    End Property
    ''' <summary>
    ''' With the flag False, the DNS-registration header is GetEnWmiDomainDnsRegistrationEnabled.
    ''' </summary>
    Public ReadOnly Property strFrWmiDomainDNSRegistrationEnabled() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiDomainDnsRegistrationEnabled()
            Else
                Return StringTable.GetEnWmiDomainDnsRegistrationEnabled()
            End If
        End Get
    End Property
    ''' <summary>
    ''' With IsDutchWMI True, the LMHosts lookup header is GetNlWmiWinsEnableLMHostsLookup.
    ''' </summary>
    Public ReadOnly Property strFrWmiWINSEnableLMHostsLookup() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiWinsEnableLMHostsLookup()
            Else
                Return StringTable.GetEnWmiWinsEnableLMHostsLookup()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Both branches call GetWmiWinsHostLookupFile. The other WINS captions switch language, but
    ''' this one stays fixed.
    ''' </summary>
    Public ReadOnly Property strFrWmiWINSHostLookupFile() As String
        Get
            ' Each read returns GetWmiWinsHostLookupFile whichever branch runs.
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetWmiWinsHostLookupFile()
            Else
                Return StringTable.GetWmiWinsHostLookupFile()
            End If
        End Get
    End Property
    ''' <summary>
    ''' The primary and secondary WINS servers use separate pairs, so the two headers can be told
    ''' apart in each language.
    ''' </summary>
    Public ReadOnly Property strFrWmiWINSPrimaryServer() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiWinsPrimaryServer()
            Else
                Return StringTable.GetEnWmiWinsPrimaryServer()
            End If
        End Get
    End Property
    ''' <summary>
    ''' With the flag False, the secondary-server header is GetEnWmiWinsSecondaryServer.
    ''' </summary>
    Public ReadOnly Property strFrWmiWINSSecondaryServer() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiWinsSecondaryServer()
            Else
                Return StringTable.GetEnWmiWinsSecondaryServer()
            End If
        End Get
    End Property
    ''' <summary>
    ''' The English branch reads GetSlice2616Len8 rather than a GetEn entry. The Dutch side uses
    ''' GetNlWmiName.
    ''' </summary>
    Public ReadOnly Property strFrWmiName() As String
        Get
            ' With IsDutchWMI True, the name header is GetNlWmiName. With the flag False, it is
            ' GetSlice2616Len8.
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiName()
            Else
                Return StringTable.GetSlice2616Len8()
            End If
        End Get
    End Property
    ''' <summary>
    ''' The English branch reads GetSlice85430Len20, not a GetEn entry.
    ''' </summary>
    Public ReadOnly Property strFrWmiPartitions() As String
        Get
            ' With the flag True, the partitions header is GetNlWmiPartitions. Only the Dutch side
            ' is a named entry.
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiPartitions()
            Else
                Return StringTable.GetSlice85430Len20()
            End If
        End Get
    End Property
    ''' <summary>
    ''' With IsDutchWMI False, the plug-and-play id header is GetEnWmiPlugAndPlayDeviceId.
    ''' </summary>
    Public ReadOnly Property strFrWmiPlugandPlayDeviceID() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiPlugAndPlayDeviceId()
            Else
                Return StringTable.GetEnWmiPlugAndPlayDeviceId()
            End If
        End Get
    End Property
    ''' <summary>
    ''' The English branch reads GetSlice43914Len8, not a GetEn entry.
    ''' </summary>
    Public ReadOnly Property strFrWmiSize() As String
        Get
            ' Worked case: flag True gives GetNlWmiSize, and flag False gives GetSlice43914Len8.
            ' Rewording the English size header means editing that entry.
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiSize()
            Else
                Return StringTable.GetSlice43914Len8()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Kept apart from strFrWmiManufacturer, strFrWmiProcessorManufacturer, strFrWmiOSManufacturer
    ''' and strFrWmiBiosManufacturer. Each has its own pair or entry, so editing one manufacturer
    ''' caption leaves the others as they are.
    ''' </summary>
    Public ReadOnly Property strFrWmiNAManufacturer() As String
        Get
            ' With the flag True, this manufacturer header is GetNlWmiNAManufacturer.
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiNAManufacturer()
            Else
                Return StringTable.GetEnWmiNAManufacturer()
            End If
        End Get
    End Property
    ''' <summary>
    ''' With IsDutchWMI False, the product-name header is GetEnWmiProductName.
    ''' </summary>
    Public ReadOnly Property strFrWmiProductName() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiProductName()
            Else
                Return StringTable.GetEnWmiProductName()
            End If
        End Get
    End Property

    ''' <summary>
    ''' The English branch reads GetSlice71800Len10, while strFrWmiMaximumSpeed below uses a GetEn
    ''' pair. The two speed captions are stored differently.
    ''' </summary>
    Public ReadOnly Property strFrWmiSpeed() As String
        Get
            ' With IsDutchWMI True, the speed header is GetNlWmiSpeed. The English side is the
            ' slice entry noted above.
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiSpeed()
            Else
                Return StringTable.GetSlice71800Len10()
            End If
        End Get
    End Property
    ''' <summary>
    ''' With the flag False, the maximum-speed header is GetEnWmiMaximumSpeed. It is kept apart from
    ''' the clock-speed captions.
    ''' </summary>
    Public ReadOnly Property strFrWmiMaximumSpeed() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiMaximumSpeed()
            Else
                Return StringTable.GetEnWmiMaximumSpeed()
            End If
        End Get
    End Property
    ''' <summary>
    ''' With IsDutchWMI True, the processor-name header is GetNlWmiProcessorName.
    ''' </summary>
    Public ReadOnly Property strFrWmiProcessorName() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiProcessorName()
            Else
                Return StringTable.GetEnWmiProcessorName()
            End If
        End Get
    End Property
    ''' <summary>
    ''' The processor manufacturer has its own pair, separate from the other manufacturer captions.
    ''' </summary>
    Public ReadOnly Property strFrWmiProcessorManufacturer() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiProcessorManufacturer()
            Else
                Return StringTable.GetEnWmiProcessorManufacturer()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Current clock speed and maximum clock speed at the next property use separate pairs.
    ''' </summary>
    Public ReadOnly Property strFrWmiCurrentClockSpeed() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiCurrentClockSpeed()
            Else
                Return StringTable.GetEnWmiCurrentClockSpeed()
            End If
        End Get
    End Property
    ''' <summary>
    ''' With the flag False, the maximum clock-speed header is GetEnWmiMaximumClockSpeed.
    ''' </summary>
    Public ReadOnly Property strFrWmiMaximumClockSpeed() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiMaximumClockSpeed()
            Else
                Return StringTable.GetEnWmiMaximumClockSpeed()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Primary and secondary bus type use separate pairs, and both follow IsDutchWMI.
    ''' </summary>
    Public ReadOnly Property strFrWmiPrimaryBusType() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiPrimaryBusType()
            Else
                Return StringTable.GetEnWmiPrimaryBusType()
            End If
        End Get
    End Property
    ''' <summary>
    ''' With IsDutchWMI True, the secondary-bus header is GetNlWmiSecondaryBusType.
    ''' </summary>
    Public ReadOnly Property strFrWmiSecondaryBusType() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiSecondaryBusType()
            Else
                Return StringTable.GetEnWmiSecondaryBusType()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Available virtual memory, total page-file space and total virtual memory each have their own
    ''' pair.
    ''' </summary>
    Public ReadOnly Property strFrWmiAvailableVirtualMemory() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiAvailableVirtualMemory()
            Else
                Return StringTable.GetEnWmiAvailableVirtualMemory()
            End If
        End Get
    End Property
    ''' <summary>
    ''' With the flag False, the total page-file header is GetEnWmiTotalPageFileSpace.
    ''' </summary>
    Public ReadOnly Property strFrWmiTotalPageFileSpace() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiTotalPageFileSpace()
            Else
                Return StringTable.GetEnWmiTotalPageFileSpace()
            End If
        End Get
    End Property
    ''' <summary>
    ''' With IsDutchWMI True, the total virtual-memory header is GetNlWmiTotalVirtualMemory.
    ''' </summary>
    Public ReadOnly Property strFrWmiTotalVirtualMemory() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiTotalVirtualMemory()
            Else
                Return StringTable.GetEnWmiTotalVirtualMemory()
            End If
        End Get
    End Property
    ''' <summary>
    ''' The BIOS version and BIOS build number use separate pairs. This caption is also separate
    ''' from the OS version.
    ''' </summary>
    Public ReadOnly Property strFrWmiBiosVersion() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiBiosVersion()
            Else
                Return StringTable.GetEnWmiBiosVersion()
            End If
        End Get
    End Property
    ''' <summary>
    ''' With the flag False, the BIOS build-number header is GetEnWmiBiosBuildNumber.
    ''' </summary>
    Public ReadOnly Property strFrWmiBiosBuildNumber() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiBiosBuildNumber()
            Else
                Return StringTable.GetEnWmiBiosBuildNumber()
            End If
        End Get
    End Property
    ''' <summary>
    ''' This language caption and strFrWmiOSlanguage come from different StringTable pairs, so they
    ''' can be worded independently.
    ''' </summary>
    Public ReadOnly Property strFrWmiCurrentLanguage() As String
        Get
            ' With IsDutchWMI True, the current-language header is GetNlWmiCurrentLanguage.
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiCurrentLanguage()
            Else
                Return StringTable.GetEnWmiCurrentLanguage()
            End If
        End Get
    End Property
    ''' <summary>
    ''' With the flag False, the BIOS description is GetEnWmiBiosDescription, independent of
    ''' strFrWmiDescription.
    ''' </summary>
    Public ReadOnly Property strFrWmiBiosDescription() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiBiosDescription()
            Else
                Return StringTable.GetEnWmiBiosDescription()
            End If
        End Get
    End Property
    ''' <summary>
    ''' The BIOS manufacturer has its own pair. Rewording it leaves the other manufacturer captions
    ''' alone.
    ''' </summary>
    Public ReadOnly Property strFrWmiBiosManufacturer() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiBiosManufacturer()
            Else
                Return StringTable.GetEnWmiBiosManufacturer()
            End If
        End Get
    End Property
    ''' <summary>
    ''' With IsDutchWMI True, the BIOS-name header is GetNlWmiBiosName, not the name entry used by
    ''' strFrWmiName.
    ''' </summary>
    Public ReadOnly Property strFrWmiBiosName() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiBiosName()
            Else
                Return StringTable.GetEnWmiBiosName()
            End If
        End Get
    End Property
    ''' <summary>
    ''' With the flag False, the BIOS serial header is GetEnWmiBiosSerialNumber.
    ''' </summary>
    Public ReadOnly Property strFrWmiBiosSerialNumber() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiBiosSerialNumber()
            Else
                Return StringTable.GetEnWmiBiosSerialNumber()
            End If
        End Get
    End Property

    ''' <summary>
    ''' With IsDutchWMI True, the boot-directory header is GetNlWmiBootDirectory.
    ''' </summary>
    Public ReadOnly Property strFrWmiBootDirectory() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiBootDirectory()
            Else
                Return StringTable.GetEnWmiBootDirectory()
            End If
        End Get
    End Property

    ''' <summary>
    ''' With the flag False, the last-drive header is GetEnWmiLastDrive.
    ''' </summary>
    Public ReadOnly Property strFrWmiLastDrive() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlWmiLastDrive()
            Else
                Return StringTable.GetEnWmiLastDrive()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the same entries as strFrUserName under the same flag, so the two user-name captions
    ''' are always identical.
    ''' </summary>
    Public ReadOnly Property strFrWmiUserName() As String
        Get
            ' A change to GetNlUserName therefore shows up in both user-name headers on their next
            ' read.
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlUserName()
            Else
                Return StringTable.GetEnUserName()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Both branches return GetSlice31676Len12, the entry strFrStatus also uses. The two status
    ''' captions are one text.
    ''' </summary>
    Public ReadOnly Property strFrWmiStatus() As String
        Get
            ' Each read calls GetSlice31676Len12 once, whichever way IsDutchWMI is set.
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetSlice31676Len12()
            Else
                Return StringTable.GetSlice31676Len12()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Returns the same pair as strFrOSName, so editing either StringTable entry changes both
    ''' OS-name captions.
    ''' </summary>
    Public ReadOnly Property strFrWmiOSName() As String
        Get
            ' With IsDutchWMI True, both OS-name properties return GetNlOSName. Only their
            ' property names differ.
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlOSName()
            Else
                Return StringTable.GetEnOSName()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Returns the same pair as strFrSystemName, so both system-name captions switch language
    ''' together and share their wording.
    ''' </summary>
    Public ReadOnly Property strFrWmiSystemName() As String
        Get
            ' An exception from either system-name getter propagates here just as it does from
            ' strFrSystemName.
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.GetNlSystemName()
            Else
                Return StringTable.GetEnSystemName()
            End If
        End Get
    End Property

End Module
End Namespace
