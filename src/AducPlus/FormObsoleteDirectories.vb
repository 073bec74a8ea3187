' Lists the subfolders of one folder and judges each as a possible obsolete home or profile
' directory. RunThread walks the folders on a worker pass, fills each myListViewItem with size,
' owner, ACL account names and Active Directory account state, and passes it to
' sFSAllThreads.NotifyUIDefault. HandleNotify stores each item in Form.ArrItems, then computes
' IsTouched and IsDelete and shows it. Checkbox and date changes rebuild the columns and call
' Update, which replays ArrItems through those same steps. The Info structure carries the form,
' list views, connection checker and share list that every step reads, and IsRunCheckboxes keeps
' code-driven checkbox changes from rebuilding the columns.
Imports System.Globalization
Imports System.IO
Imports System.Security.AccessControl
Imports System.Security.Principal
Imports Localization

Namespace AducPlus
 Public Class FormObsoleteDirectories
#Region "Structures"
  ''' <summary>
  ''' State shared by the form-side methods and the worker pass. It is passed by value to the shared
  ''' functions, so fields set inside those functions on the copy do not reach myInfo.
  ''' </summary>
  Structure Info
   Public Form As FormSecond
   Public lView As myListView
   Public InheritedItem As myListViewItem
   Public Checker As ConnChecker
   Public CBgetSize As myCheckBox
   Public UserLview As myListView
   Public GroupsLview As myListView
   Public ComputerName As String
   Public IsRunCheckboxes As Boolean
   Public IsReRun As Boolean
   Public arrShares As ArrayList

   ''' <summary>
   ''' Pulls everything from the calling FormSecond. myCheckBox8 becomes CBgetSize, which later
   ''' decides whether folder sizes are walked.
   ''' </summary>
   Sub New(ByVal sForm As FormSecond)
    Try
     Form = sForm
     InheritedItem = Form.InheritedItem
     Checker = Form.InheritedItem.Checker
     lView = Form.myListView1
     ComputerName = Checker.Computer
     CBgetSize = Form.myCheckBox8
     InstArrays()
     ' Without a FormRemoteSam the user and group list views stay Nothing.
     ' GetObsFoldersPopNameLocal checks for that and skips local account lookup.
     If sForm.AskingForm.FormRemoteSam Is Nothing Then Exit Sub
     UserLview = sForm.AskingForm.FormRemoteSam.myInfo.LviewUsers
     GroupsLview = sForm.AskingForm.FormRemoteSam.myInfo.LviewGroups
    Catch ex As Exception
     Dim MyErr As New ErrControl(ex)
     MyErr.FormErCon()
    End Try
   End Sub

   Public Sub InstArrays()
    arrShares = New ArrayList
   End Sub
  End Structure
#End Region

#Region "Load to the form"
  ''' <summary>
  ''' The one Info copy that the instance methods read and change, for example IsReRun and
  ''' IsRunCheckboxes.
  ''' </summary>
  Public myInfo As FormObsoleteDirectories.Info
  Public Sub New(ByVal sForm As FormSecond)
   myInfo = New Info(sForm)
  End Sub
  ''' <summary>
  ''' LoadShares runs last. It fills arrShares and rewrites each share path to UNC form before any
  ''' run compares folder paths against shares.
  ''' </summary>
  Public Sub LoadToForm()
   LoadText()
   LoadCheckboxes()
   LoadDatePicker()
   LoadShares()
  End Sub

  Public Sub LoadText()
   Try
    ' Only one title is set. Exit Sub stops the profile check from running after the
    ' home-directory case matches.
    If myInfo.Form.FormType.TypeIsFolderAndObsoleteHomes Then myInfo.Form.Text = InterfaceStrings2.strFrInterfaceObsoleteHomeDirectoriesunderon(myInfo.InheritedItem.FolderData.Path, myInfo.ComputerName) : Exit Sub
    If myInfo.Form.FormType.TypeIsFolderAndObsoleteProfiles Then myInfo.Form.Text = InterfaceStrings2.strFrInterfaceObsoleteProfileDirectoriesunderon(myInfo.InheritedItem.FolderData.Path, myInfo.ComputerName) : Exit Sub
   Catch ex As Exception
    Call New ErrControl(ex).FormErCon()
   End Try
  End Sub

  Public Sub LoadCheckboxes()
   Try
    ' While this flag is False, FilterFromCheckboxOther exits at once, so the Checked assignments
    ' below do not rebuild columns. The Finally sets it back even if an assignment throws.
    myInfo.IsRunCheckboxes = False
    If myInfo.Form.FormType.TypeIsFolderAndObsoleteHomes Then
     myInfo.Form.myCheckBox2.Checked = True
     myInfo.Form.myCheckBox3.Checked = True
     myInfo.Form.myCheckBox8.Checked = True
     Exit Sub
    End If
    ' Profile folders also turn on myCheckBox4, which makes folder ownership veto deletion in
    ' SetCanBeDeleted. Home folders leave it as it was.
    If myInfo.Form.FormType.TypeIsFolderAndObsoleteProfiles Then
     myInfo.Form.myCheckBox2.Checked = True
     myInfo.Form.myCheckBox3.Checked = True
     myInfo.Form.myCheckBox4.Checked = True
     myInfo.Form.myCheckBox8.Checked = True
    End If
   Catch ex As Exception
    Dim MyErr As New ErrControl(ex)
    MyErr.FormErCon()
   Finally
    myInfo.IsRunCheckboxes = True
   End Try
  End Sub

  Public Sub LoadDatePicker()
   Try
    ' The picker is shown only while myCheckBox7, the last-write criterion, is checked.
    If myInfo.Form.myCheckBox7.Checked Then
     myInfo.Form.myDateTimePicker1.Visible = True
    Else
     myInfo.Form.myDateTimePicker1.Visible = False
    End If
   Catch ex As Exception
    Dim MyErr As New ErrControl(ex)
    MyErr.FormErCon()
   End Try
  End Sub

  Public Sub LoadShares()
   Try
    ' CurSet(True) brackets the WMI share query, and the Finally always calls CurSet(False), even
    ' when the query throws.
    myInfo.Form.CurSet(True)
    myInfo.arrShares = myInfo.Form.WMIchange.WmiRetShares
    SetSHUNCpath()
   Catch ex As Exception
    Dim MyErr As New ErrControl(ex)
    MyErr.FormErCon()
   Finally
    myInfo.Form.CurSet(False)
   End Try
  End Sub
#End Region

#Region "ReSet for Home Directories not under My Sites"
#Region " Home for profile not under MySites"
  ''' <summary>
  ''' Each share node's Path is overwritten with a UNC path built from ComputerName and its
  ''' LocalPath. GetObsFoldersShare compares folder paths against these values. If a node throws,
  ''' the loop ends and the remaining nodes keep their old Path.
  ''' </summary>
  Public Sub SetSHUNCpath()
   Try
    For Each myTN As myTreeNode In myInfo.arrShares
     myTN.FolderData.Path = DirInfo.GetUncPath(myInfo.ComputerName, myTN.FolderData.LocalPath)
    Next myTN
   Catch ex As Exception
    Dim MyErr As New ErrControl(ex)
    MyErr.FormErCon()
   End Try
  End Sub
#End Region
#End Region

#Region "FormCommands"
  ''' <summary>
  ''' Dispatches on the command string. Any string other than the Run or Stop interface text does
  ''' nothing.
  ''' </summary>
  Public Sub Run(ByVal strType As String)
   Try
    Select Case strType
     Case InterfaceStrings2.strFrInterfaceRun : RunForm()
     Case InterfaceStrings2.strFrInterfaceStop : StopForm()
    End Select
   Catch ex As Exception
    Dim MyErr As New ErrControl(ex)
    MyErr.FormErCon()
   End Try
  End Sub

  ''' <summary>
  ''' IsReRun False makes ArrObsFolders enumerate the folder on disk. Labels, rows and ArrItems are
  ''' cleared before the threads start, so totals from an earlier run are not mixed in.
  ''' </summary>
  Public Sub RunForm()
   Try
    myInfo.IsReRun = False
    myInfo.Form.myLabel4.Text = String.Empty
    myInfo.Form.myLabel5.Text = String.Empty
    myInfo.Form.myLabel6.Text = String.Empty
    myInfo.lView.Items.Clear()
    myInfo.Form.ArrItems.Clear()
    Dim MyRun As New ThreadRun(myInfo.Form)
    MyRun.DoThreads()
   Catch ex As Exception
    Dim MyErr As New ErrControl(ex)
    MyErr.FormErCon()
   End Try
  End Sub

  ''' <summary>
  ''' Makes the same ThreadRun.DoThreads call as RunForm but clears nothing, so rows and counters
  ''' already gathered stay on screen.
  ''' </summary>
  Public Sub StopForm()
   Try
    Dim MyStop As New ThreadRun(myInfo.Form)
    MyStop.DoThreads()
   Catch ex As Exception
    Dim MyErr As New ErrControl(ex)
    MyErr.FormErCon()
   End Try
  End Sub

  ''' <summary>
  ''' Same as RunForm except IsReRun True, which makes ArrObsFolders take its folders from
  ''' ListCaches.Cache3 instead of reading the disk.
  ''' </summary>
  Public Sub ReRun()
   Try
    myInfo.IsReRun = True
    myInfo.Form.myLabel4.Text = String.Empty
    myInfo.Form.myLabel5.Text = String.Empty
    myInfo.Form.myLabel6.Text = String.Empty
    myInfo.lView.Items.Clear()
    myInfo.Form.ArrItems.Clear()
    Dim MyRun As New ThreadRun(myInfo.Form)
    MyRun.DoThreads()
   Catch ex As Exception
    Dim MyErr As New ErrControl(ex)
    MyErr.FormErCon()
   End Try
  End Sub
#End Region

#Region "Toggles on checkboxes"
#Region "FilterFromCheckbox"
  'Rules for showing or not showing the object
#Region "Filter from checkbox"
  ''' <summary>
  ''' Both handlers see every checkbox. Each one filters by the checkbox Name, so at most one of
  ''' them acts on a given change.
  ''' </summary>
  Public Sub FilterFromCheckbox(ByVal sCheckBox As myCheckBox)
   FilterFromCheckbox8(sCheckBox)
   FilterFromCheckboxOther(sCheckBox)
  End Sub
#End Region

#Region "Toggle 8"
  Public Sub FilterFromCheckbox8(ByVal sCheckBox As myCheckBox)
   ' Only the checkbox named LabelText018 refreshes the size counters. It changes no columns.
   If Not sCheckBox.Name = LabelStrings.LabelText018 Then Exit Sub
   SetCounters()
  End Sub
#End Region

#Region "Other toggles"
  Public Sub FilterFromCheckboxOther(ByVal sCheckBox As myCheckBox)
   Try
    ' Ignores changes made by LoadCheckboxes and SetBoxes while they set checkboxes themselves.
    If Not myInfo.IsRunCheckboxes Then Exit Sub
    If sCheckBox.Name = LabelStrings.LabelText018 Then Exit Sub
    'Clear listview
    myInfo.lView.Items.Clear()
    ' The new header list is built in ArrFolderView order, so columns always appear in that
    ' array's order, whatever order the boxes were clicked in.
    Dim TempListViewHeadersArray As New ArrayList
    For Each addprop As AddProp In Arrs.ArrFolderView
     ' A header is added here only when the clicked checkbox belongs to this property and is now
     ' checked.
     If addprop.Identifier = LocalizedStrings.strFrFolderNameexistsinDomain Then
      If sCheckBox.Name = LabelStrings.LabelText012 Then
       If sCheckBox.Checked Then
        TempListViewHeadersArray.Add(New myListViewColumnHeader(addprop))
       End If
      End If
     ElseIf addprop.Identifier = LocalizedStrings.strFrFolderNameexistsinACL Then
      If sCheckBox.Name = LabelStrings.LabelText013 Then
       If sCheckBox.Checked Then
        TempListViewHeadersArray.Add(New myListViewColumnHeader(addprop))
       End If
      End If
     ElseIf addprop.Identifier = LocalizedStrings.strFrFolderNameisOwner Then
      If sCheckBox.Name = LabelStrings.LabelText014 Then
       If sCheckBox.Checked Then
        TempListViewHeadersArray.Add(New myListViewColumnHeader(addprop))
       End If
      End If
     ElseIf addprop.Identifier = LocalizedStrings.strFrFolderNameasusernameisenabled Then
      If sCheckBox.Name = LabelStrings.LabelText015 Then
       If sCheckBox.Checked Then
        TempListViewHeadersArray.Add(New myListViewColumnHeader(addprop))
       End If
      End If
     ElseIf addprop.Identifier = LocalizedStrings.strFrFolderNameasusernameisactivenotexpired Then
      If sCheckBox.Name = LabelStrings.LabelText016 Then
       If sCheckBox.Checked Then
        TempListViewHeadersArray.Add(New myListViewColumnHeader(addprop))
       End If
      End If
     ElseIf addprop.Identifier = LocalizedStrings.strFrWrittenToSince Then
      If sCheckBox.Name = LabelStrings.LabelText017 Then
       If sCheckBox.Checked Then
        Dim myLVCH As New myListViewColumnHeader(addprop)
        myInfo.Form.myDateTimePicker1.Visible = True
        ' The date column header text is the identifier, then the OlderThanMarker, then the picker
        ' value, then Separators.B. SetPicker and FilterFromDatePicker build the same text.
        myLVCH.Text = myLVCH.PropData.Identifier & StringResources2.OlderThanMarker & CStr(myInfo.Form.myDateTimePicker1.Value) & Separators.B
        TempListViewHeadersArray.Add(myLVCH)
       End If
      End If
     End If
     'Keep existing headers unless their checkbox was unchecked
     For Each myLVCH As myListViewColumnHeader In myInfo.lView.Columns
      ' Any current column for this property is carried over as a new header. The exception is
      ' when the clicked checkbox belongs to it and was just unchecked: GoTo NextAdd then skips
      ' the rest of the inner loop and drops the column.
      If myLVCH.PropData.Identifier = addprop.Identifier Then
       If myLVCH.PropData.Identifier = LocalizedStrings.strFrFolderNameexistsinDomain Then
        If sCheckBox.Name = LabelStrings.LabelText012 Then
         If Not sCheckBox.Checked Then GoTo NextAdd
        End If
       ElseIf myLVCH.PropData.Identifier = LocalizedStrings.strFrFolderNameexistsinACL Then
        If sCheckBox.Name = LabelStrings.LabelText013 Then
         If Not sCheckBox.Checked Then GoTo NextAdd
        End If
       ElseIf myLVCH.PropData.Identifier = LocalizedStrings.strFrFolderNameisOwner Then
        If sCheckBox.Name = LabelStrings.LabelText014 Then
         If Not sCheckBox.Checked Then GoTo NextAdd
        End If
       ElseIf myLVCH.PropData.Identifier = LocalizedStrings.strFrFolderNameasusernameisenabled Then
        If sCheckBox.Name = LabelStrings.LabelText015 Then
         If Not sCheckBox.Checked Then GoTo NextAdd
        End If
       ElseIf myLVCH.PropData.Identifier = LocalizedStrings.strFrFolderNameasusernameisactivenotexpired Then
        If sCheckBox.Name = LabelStrings.LabelText016 Then
         If Not sCheckBox.Checked Then GoTo NextAdd
        End If
       ElseIf myLVCH.PropData.Identifier = LocalizedStrings.strFrWrittenToSince Then
        If sCheckBox.Name = LabelStrings.LabelText017 Then
         If Not sCheckBox.Checked Then
          ' Unchecking the date criterion hides the picker as its column is dropped.
          myInfo.Form.myDateTimePicker1.Visible = False
          GoTo NextAdd
         End If
        End If
       End If
       ' Carried-over columns are rebuilt from addprop, so custom header text such as the date
       ' label is lost here. Update's call to SetPicker writes it back.
       TempListViewHeadersArray.Add(New myListViewColumnHeader(addprop))
      End If
     Next myLVCH
NextAdd:
    Next addprop
    ' Columns are swapped only after the full list is built, because the loop above reads the
    ' current Columns.
    myInfo.lView.Columns.Clear()
    For Each myLVCH As myListViewColumnHeader In TempListViewHeadersArray
     myInfo.lView.Columns.Add(myLVCH)
    Next myLVCH
    ' Rows were cleared at the start. Update refills them for the new columns, and its SetBoxes
    ' call brings the checkboxes in line with the columns.
    Update()
   Catch ex As Exception
    Dim MyErr As New ErrControl(ex)
    MyErr.FormErCon()
   End Try
  End Sub
#End Region
#End Region

#Region "FilterFromDatePicker"
  ''' <summary>
  ''' Only the first date column is relabelled. Update then recomputes IsTouched against the new
  ''' picker value, which can change IsDelete and the counters.
  ''' </summary>
  Public Sub FilterFromDatePicker()
   Try
    For Each myLVCH As myListViewColumnHeader In myInfo.lView.Columns
     If myLVCH.PropData.Identifier = LocalizedStrings.strFrWrittenToSince Then
      myLVCH.Text = myLVCH.PropData.Identifier & StringResources2.OlderThanMarker & CStr(myInfo.Form.myDateTimePicker1.Value) & Separators.B
      Exit For
     End If
    Next myLVCH
    Update()
   Catch ex As Exception
    Dim MyErr As New ErrControl(ex)
    MyErr.FormErCon()
   End Try
  End Sub
#End Region
#End Region

#Region "HandleNotify"
  Public Sub HandleNotify(ByVal slItem As myListViewItem)
   ' Nothing items are skipped; RunThread's closing notice always carries Nothing.
   If slItem Is Nothing Then Exit Sub
   myInfo.Form.ArrItems.Add(slItem)
   ' IsTouched must be set before SetCanBeDeleted, because myCheckBox7's veto reads it.
   SetIsTouched(slItem)
   SetCanBeDeleted(slItem)
   ShowItem(slItem)
   SetCounters()
  End Sub
#End Region

#Region "ReLoad"
  Public Sub Update()
   Try
    ' The sorter is removed before reloading, so rows go in in ArrItems order. BeginUpdate is
    ' paired with the EndUpdate in the Finally, so redraw resumes even after an error.
    myInfo.lView.ListViewItemSorter = Nothing
    myInfo.lView.BeginUpdate()
    myInfo.lView.Items.Clear()
    For Each myLV As myListViewItem In myInfo.Form.ArrItems
     SetIsTouched(myLV)
     SetCanBeDeleted(myLV)
     ShowItem(myLV)
    Next myLV
    SetBoxes()
    SetPicker()
    SetCounters()
   Catch ex As Exception
    Dim MyErr As New ErrControl(ex)
    MyErr.FormErCon()
   Finally
    myInfo.lView.EndUpdate()
   End Try
  End Sub
#End Region

#Region "Calculator"
  Public Sub SetIsTouched(ByVal slItem As myListViewItem)
   Try
    ' The comparison is strict. A last write exactly at the picker value, or any later time,
    ' counts as touched. Example: a write one day before the picked time gives IsTouched False.
    If slItem.FolderData.Lastwritetime < myInfo.Form.myDateTimePicker1.Value Then
     slItem.FolderData.IsTouched = False
    Else
     slItem.FolderData.IsTouched = True
    End If
   Catch ex As Exception
    Dim MyErr As New ErrControl(ex)
    MyErr.FormErCon()
   End Try
  End Sub

  ''' <summary>
  ''' Each checked criterion box vetoes deletion when the matching flag is true. Example: with boxes
  ''' 2 and 7 checked, a folder whose name is not in the domain but was written after the picked
  ''' time gets IsDelete False. The same folder with only box 2 checked gets True.
  ''' </summary>
  Public Sub SetCanBeDeleted(ByVal slItem As myListViewItem)
   Try
    Dim DeleteAble As Boolean = True
    'if one of checkboxes is true and it's true in item, then can't delete
    If myInfo.Form.myCheckBox2.Checked Then
     If slItem.FolderData.IsDomain Then
      DeleteAble = False
     End If
    End If
    If myInfo.Form.myCheckBox3.Checked Then
     If slItem.FolderData.IsAcl Then
      DeleteAble = False
     End If
    End If
    If myInfo.Form.myCheckBox4.Checked Then
     If slItem.FolderData.IsOwner Then
      DeleteAble = False
     End If
    End If
    If myInfo.Form.myCheckBox5.Checked Then
     If slItem.FolderData.IsEnabled Then
      DeleteAble = False
     End If
    End If
    If myInfo.Form.myCheckBox6.Checked Then
     If slItem.FolderData.IsActive Then
      DeleteAble = False
     End If
    End If
    If myInfo.Form.myCheckBox7.Checked Then
     If slItem.FolderData.IsTouched Then
      DeleteAble = False
     End If
    End If
    ' With none of boxes 2 to 7 checked, no criterion applies and nothing is marked deletable.
    If Not myInfo.Form.myCheckBox2.Checked Then
     If Not myInfo.Form.myCheckBox3.Checked Then
      If Not myInfo.Form.myCheckBox4.Checked Then
       If Not myInfo.Form.myCheckBox5.Checked Then
        If Not myInfo.Form.myCheckBox6.Checked Then
         If Not myInfo.Form.myCheckBox7.Checked Then
          DeleteAble = False
         End If
        End If
       End If
      End If
     End If
    End If
    slItem.FolderData.IsDelete = DeleteAble
   Catch ex As Exception
    Dim MyErr As New ErrControl(ex)
    MyErr.FormErCon()
   End Try
  End Sub
#End Region

#Region "Showlist"
  Public Sub ShowItem(ByVal slItem As myListViewItem)
   Try
    ' With myCheckBox1 checked, only deletable items are shown. Exit Sub still runs the Finally,
    ' so the status label is refreshed for skipped items too.
    If myInfo.Form.myCheckBox1.Checked Then
     If Not slItem.FolderData.IsDelete Then Exit Sub
    End If
    ' Subitems are rebuilt to match the current columns each time an item is shown.
    slItem = FillSubitems(slItem, myInfo.lView)
    myInfo.lView.Items.Add(slItem)
   Catch ex As Exception
    Dim MyErr As New ErrControl(ex)
    MyErr.FormErCon()
   Finally
    Helpers.GridHelpers.ToolStrip(myInfo.lView, myInfo.Form.myToolStripStatusLabel1)
   End Try
  End Sub
#End Region

#Region "SetBoxes"
  ''' <summary>
  ''' Sets checkboxes 2 to 7 from which columns exist. Each box is set both ways, and the picker
  ''' follows box 7. IsRunCheckboxes is held False so these assignments don't start a column
  ''' rebuild, and the Finally restores it.
  ''' </summary>
  Public Sub SetBoxes()
   Try
    myInfo.IsRunCheckboxes = False
    'Check if each of ListViewheaders exists. If it doesn't then uncheck the checkbox
    Dim HasAcl As Boolean
    Dim HasActive As Boolean
    Dim HasDomain As Boolean
    Dim HasEnabled As Boolean
    Dim HasOwner As Boolean
    Dim HasPicker As Boolean
    For Each myLVCH As myListViewColumnHeader In myInfo.lView.Columns
     If myLVCH.PropData.Identifier = LocalizedStrings.strFrFolderNameexistsinDomain Then
      HasDomain = True
     ElseIf myLVCH.PropData.Identifier = LocalizedStrings.strFrFolderNameexistsinACL Then
      HasAcl = True
     ElseIf myLVCH.PropData.Identifier = LocalizedStrings.strFrFolderNameisOwner Then
      HasOwner = True
     ElseIf myLVCH.PropData.Identifier = LocalizedStrings.strFrFolderNameasusernameisenabled Then
      HasEnabled = True
     ElseIf myLVCH.PropData.Identifier = LocalizedStrings.strFrFolderNameasusernameisactivenotexpired Then
      HasActive = True
     ElseIf myLVCH.PropData.Identifier = LocalizedStrings.strFrWrittenToSince Then
      HasPicker = True
     End If
    Next myLVCH
    If HasDomain Then
     myInfo.Form.myCheckBox2.Checked = True
    Else
     myInfo.Form.myCheckBox2.Checked = False
    End If
    If HasAcl Then
     myInfo.Form.myCheckBox3.Checked = True
    Else
     myInfo.Form.myCheckBox3.Checked = False
    End If
    If HasOwner Then
     myInfo.Form.myCheckBox4.Checked = True
    Else
     myInfo.Form.myCheckBox4.Checked = False
    End If
    If HasEnabled Then
     myInfo.Form.myCheckBox5.Checked = True
    Else
     myInfo.Form.myCheckBox5.Checked = False
    End If
    If HasActive Then
     myInfo.Form.myCheckBox6.Checked = True
    Else
     myInfo.Form.myCheckBox6.Checked = False
    End If
    If HasPicker Then
     myInfo.Form.myCheckBox7.Checked = True
     myInfo.Form.myDateTimePicker1.Visible = True
    Else
     myInfo.Form.myCheckBox7.Checked = False
     myInfo.Form.myDateTimePicker1.Visible = False
    End If
   Catch ex As Exception
    Dim MyErr As New ErrControl(ex)
    MyErr.FormErCon()
   Finally
    myInfo.IsRunCheckboxes = True
   End Try
  End Sub

  ''' <summary>
  ''' Relabels only the first date column with the current picker value, in the same form
  ''' FilterFromCheckboxOther uses.
  ''' </summary>
  Public Sub SetPicker()
   Try
    For Each myLVCH As myListViewColumnHeader In myInfo.lView.Columns
     If myLVCH.PropData.Identifier = LocalizedStrings.strFrWrittenToSince Then
      myLVCH.Text = myLVCH.PropData.Identifier & StringResources2.OlderThanMarker & CStr(myInfo.Form.myDateTimePicker1.Value) & Separators.B
      Exit For
     End If
    Next myLVCH
   Catch ex As Exception
    Dim MyErr As New ErrControl(ex)
    MyErr.FormErCon()
   End Try
  End Sub
#End Region

#Region "Set counter"
  Public Sub SetCounters()
   Try
    ' With no items the labels keep their text. After RunForm that text is empty.
    If myInfo.Form.ArrItems.Count = 0 Then Exit Sub
    Dim DeleteSize As Long = GetDeletableSize(myInfo.Form.ArrItems)
    Dim TotalSize As Long = GetTotalSize(myInfo.Form.ArrItems)
    ' Byte totals are divided by 1024 squared and rounded to two places. Example: 524288000
    ' deletable bytes of 1048576000 total gives 500 and 1000, and the percent label gets 50.
    myInfo.Form.myLabel4.Text = Math.Round(DeleteSize / 1024 ^ 2, 2).ToString & QuaternaryStrings.QuaternaryLowerI
    myInfo.Form.myLabel5.Text = Math.Round(TotalSize / 1024 ^ 2, 2).ToString & QuaternaryStrings.QuaternaryLowerI
    ' With a zero total the percentage label is left as it was rather than computed from a
    ' division by zero.
    If TotalSize = 0 Then Exit Sub
    myInfo.Form.myLabel6.Text = Math.Round(DeleteSize / TotalSize * 100, 2).ToString & StringResources2.PercentSuffix
   Catch ex As Exception
    Dim MyErr As New ErrControl(ex)
    MyErr.FormErCon()
   End Try
  End Sub
#End Region

#Region "Finish"
  Public Sub AfterThread()
   Try
    ' The button caption goes back to the Run text. Finish.DoFinish runs from the Finally whether
    ' or not the resets succeed.
    myInfo.Form.myButton1.Text = InterfaceStrings2.strFrInterfaceRun
    myInfo.Form.myProgressBar1.Visible = False
    myInfo.Form.myProgressBar1.Value = 0
   Catch ex As Exception
    Dim MyErr As New ErrControl(ex)
    MyErr.FormErCon()
   Finally
    Dim Finisher As New Finish
    Finisher.DoFinish()
   End Try
  End Sub
#End Region

#Region "ThreadData"
#Region "Level folders"
#Region "Array of folders on Level"
  ''' <summary>
  ''' Not a rerun: the subfolders of the inherited folder's path. A rerun: the cached items. If an
  ''' error is caught, an empty list is returned, so RunThread processes nothing.
  ''' </summary>
  Private Function ArrObsFolders(ByVal sInfo As FormObsoleteDirectories.Info) As ArrayList
   Dim arrFoldersOnLevel As New ArrayList
   Try
    If Not sInfo.IsReRun Then
     arrFoldersOnLevel = Helpers.FilesHelper.SubDirsToArray(sInfo.InheritedItem.FolderData.Path)
     Exit Try
    End If
    arrFoldersOnLevel = ArrObsFoldersAfterRerun(sInfo)
   Catch ex As Exception
    Dim MyErr As New ErrControl(ex)
    MyErr.FormErCon()
   End Try
   Return arrFoldersOnLevel
  End Function

  Private Function ArrObsFoldersAfterRerun(ByVal sInfo As FormObsoleteDirectories.Info) As ArrayList
   Dim arrFoldersOnLevel As New ArrayList
   Try
    ' Reuses the DirectoryInfo of each cached item from Cache3, so a rerun covers the cached
    ' folders only, not any folders that appeared since.
    For Each myLV As myListViewItem In ListCaches.Cache3
     arrFoldersOnLevel.Add(myLV.DirInfo)
    Next myLV
   Catch ex As Exception
    Dim MyErr As New ErrControl(ex)
    MyErr.FormErCon()
   End Try
   Return arrFoldersOnLevel
  End Function
#End Region

#Region "Get Item and subitem"
#Region "Main array"
  'Reads every folder on the level and notifies the form of each item
  Public Sub RunThread(ByVal sInfo As FormObsoleteDirectories.Info, ByVal sFSAllThreads As AllThreads)
   ' Progress is the one-based position over the count. Example: with 4 folders, the second gives
   ' CInt(2 / 4 * 100) = 50. IndexOf scans the list on each step.
   Try
    Dim arrFoldersOnLevel As ArrayList = ArrObsFolders(sInfo)
    For Each dirSubItem As DirectoryInfo In arrFoldersOnLevel
     Dim ObsItem As New myListViewItem(dirSubItem)
     ObsItem = GetObsFoldersSub(ObsItem, sInfo)
     sFSAllThreads.NotifyUIDefault(CInt((arrFoldersOnLevel.IndexOf(dirSubItem) + 1) / arrFoldersOnLevel.Count * 100), ObsItem)
    Next dirSubItem
   Catch ex As Exception
    Dim MyErr As New ErrControl(ex)
    MyErr.FormErCon()
   Finally
    ' The closing 100 notice with no item is always sent, even after an error.
    sFSAllThreads.NotifyUIDefault(100, Nothing)
   End Try
  End Sub

#End Region

#Region "Get Item with its subitems"
  'Make myListViewItem into full item and add subitems
  Private Shared Function GetObsFoldersSub(ByVal slItem As myListViewItem, ByVal sInfo As FormObsoleteDirectories.Info) As myListViewItem
   ' Order matters. Size is computed first because GetObsFoldersDir's size text reads it.
   ' GetObsFoldersDir sets FolderData.Path and LocalPath, which the share match and GetShares then
   ' use.
   Try
    ' Size is passed in as the starting total, and the recursion adds file lengths to it.
    slItem.Size = GetObsFoldersSize(slItem.DirInfo, slItem.Size, sInfo.CBgetSize.Checked)
    slItem.IdentityReference = GetObsFoldersOwner(slItem.DirInfo)
    slItem.Checker = sInfo.Checker
    slItem = GetObsFoldersDir(slItem, sInfo)
    slItem = GetObsFoldersShare(slItem, sInfo)
    slItem.Shares = Helpers.MustHaveHelper.ShareServers.GetShares(sInfo.Checker, slItem.FolderData.LocalPath)
   Catch ex As Exception
    Dim MyErr As New ErrControl(ex)
    MyErr.FormErCon()
   End Try
   Return slItem
  End Function
#End Region

#Region "Get information of Item"
#Region "In Directory"
  'Get information from directory into item
  Private Shared Function GetObsFoldersDir(ByVal slItem As myListViewItem, ByVal sInfo As FormObsoleteDirectories.Info) As myListViewItem
   ' The ACL account list and the owner name are each fetched once and reused for every property
   ' below.
   Try
    'Get Array of rules for current folder
    Dim arrReturnRefugees As ArrayList = GetObsFoldersAcl(sInfo, slItem.DirInfo)
    'Get owner property for current folder
    Dim CurrentOwner As String = GetObsFoldersFullName(GetObsFoldersOwnerSid(slItem.DirInfo))
    ' Only properties listed in ArrFolderView are filled. A property not in that array keeps its
    ' default value.
    For Each addprop As AddProp In Arrs.ArrFolderView
     If addprop.Identifier = LocalizedStrings.strFrFolderName Then
      slItem.FolderData.FolderName = slItem.Text
     ElseIf addprop.Identifier = LocalizedStrings.strFrUNCFolderPath Then
      slItem.FolderData.Path = slItem.DirInfo.FullName
     ElseIf addprop.Identifier = LocalizedStrings.strFrLocalFolderPath Then
      slItem.FolderData.LocalPath = DirInfo.GetLocalPath(slItem.DirInfo)
     ElseIf addprop.Identifier = LocalizedStrings.strFrFolderNameexistsinDomain Then
      ' The folder's display text is looked up as an account name, for example a home folder named
      ' after its user.
      slItem.FolderData = GetObsFoldersDomain(slItem.Text, slItem.FolderData)
     ElseIf addprop.Identifier = LocalizedStrings.strFrFolderNameexistsinACL Then
      ' The ArrayList overload tests whether the folder name appears among the ACL accounts. The
      ' next call uses the String overload against the owner.
      slItem.FolderData.IsAcl = GetObsFoldersAcl(slItem.Text, arrReturnRefugees)
     ElseIf addprop.Identifier = LocalizedStrings.strFrFolderNameisOwner Then
      slItem.FolderData.IsOwner = GetObsFoldersAcl(slItem.Text, CurrentOwner)
     ElseIf addprop.Identifier = LocalizedStrings.strFrExplicitRights Then
      slItem.FolderData.Explicit = GetObsFoldersExplicit(arrReturnRefugees)
     ElseIf addprop.Identifier = LocalizedStrings.strFrInheritedRights Then
      slItem.FolderData.Inherited = GetObsFoldersInherited(arrReturnRefugees)
     ElseIf addprop.Identifier = LocalizedStrings.strFrAllRights Then
      slItem.FolderData.Allrights = GetObsFoldersAllrights(arrReturnRefugees)
     ElseIf addprop.Identifier = LocalizedStrings.strFrLastWriteTime Then
      slItem.FolderData.Lastwritetime = slItem.DirInfo.LastWriteTime
     ElseIf addprop.Identifier = LocalizedStrings.strFrCreationTime Then
      slItem.FolderData.Creationtime = slItem.DirInfo.CreationTime
     ElseIf addprop.Identifier = LocalizedStrings.strFrFolderOwner Then
      slItem.FolderData.Owner = CurrentOwner
     ElseIf addprop.Identifier = LocalizedStrings.strFrFolderSize Then
      slItem.FolderData.Size = GetObsFoldersSize(sInfo, slItem)
     End If
    Next addprop
   Catch ex As Exception
    Dim MyErr As New ErrControl(ex)
    MyErr.FormErCon()
   End Try
   Return slItem
  End Function
#End Region

#Region "In Share"
  ''' <summary>
  ''' Compares the folder's path with each share's UNC path, ignoring case. A match marks the item
  ''' with the share category and icon. Shares with an empty path are skipped, and the first match
  ''' ends the search.
  ''' </summary>
  Private Shared Function GetObsFoldersShare(ByVal slItem As myListViewItem, ByVal sInfo As FormObsoleteDirectories.Info) As myListViewItem
   Try
    For Each myTN As myTreeNode In sInfo.arrShares
     Dim strSharePath As String = myTN.FolderData.Path.ToLower(CultureInfo.CurrentCulture)
     Dim strFolderPath As String = slItem.FolderData.Path.ToLower(CultureInfo.CurrentCulture)
     If strSharePath = String.Empty Then Continue For
     If strSharePath = strFolderPath Then
      slItem.ObjCategory = StringTableTwo.Message57
      slItem.ImageKey = SecondaryStrings.Text016
      slItem.SelectedImageKey = SecondaryStrings.Text016
      Exit For
     End If
    Next myTN
   Catch ex As Exception
    Dim MyErr As New ErrControl(ex)
    MyErr.FormErCon()
   End Try
   Return slItem
  End Function
#End Region

#Region "In Domain"
  Private Shared Function GetObsFoldersDomain(ByVal sstrName As String, ByVal sItem As AddFolder) As AddFolder
   Try
    'Check that folder is user and exists in AD
    For Each myAddDomain As AddDomain In Helpers.Delimiters.ArrDomains
     ' Looks for an object of the StringTableTwo.Message02 category whose name equals the folder
     ' name, in each domain in turn.
     Dim RightsADFind As New ADFind(myAddDomain.LdapDom, StringTableTwo.Message02, LocalizedStrings.strFrAdName, sstrName)
     Dim tempUser As myListViewItem = RightsADFind.FindOneRetItem
     If tempUser Is Nothing Then Continue For
     ' Objects that are not users are skipped. The first user found decides every flag, and Exit
     ' For below stops the search.
     If Not tempUser.IsUser Then Continue For
     Dim rightsUser As New ADEntry(tempUser.AdsPath)
     'Folder exists in AD as user. Return true
     sItem.IsDomain = True
     sItem.DomainName = myAddDomain.DomainName
     'Get enabled status
     sItem.IsEnabled = Not CBool(rightsUser.RetAttrToString(LocalizedStrings.strFrAdAccountisdisabled))
     'Get is active status
     Dim expiresWhen As String = rightsUser.RetAttrToString(LocalizedStrings.strFrAccountExpires)
     ' The ConfigTextThirteen value counts as active with no date check.
     If expiresWhen = ConfigTexts.ConfigTextThirteen Then
      sItem.IsActive = True
      Exit For
     End If
     ' Otherwise the value is parsed as a date and the account is active only while it lies in the
     ' future. If parsing throws, the catch returns the item with IsDomain and IsEnabled already
     ' set and IsActive unchanged.
     Dim expiresDate As DateTime = DateTime.Parse(expiresWhen)
     If DateTime.Now < expiresDate Then sItem.IsActive = True
     Exit For
    Next myAddDomain
   Catch ex As Exception
    Dim MyErr As New ErrControl(ex)
    MyErr.FormErCon()
   End Try
   Return sItem
  End Function
#End Region

#Region "In ACL"
  ''' <summary>
  ''' Each rule name is split on Separators.iyw. With no separator the whole name is used; otherwise
  ''' only the part after the first separator, so a domain-prefixed name matches a bare folder name,
  ''' ignoring case. With no match or an empty list, the function returns the Boolean default,
  ''' False.
  ''' </summary>
  Private Shared Function GetObsFoldersAcl(ByVal sName As String, ByVal sArrayList As ArrayList) As Boolean
   Try
    For Each RuleProp As AddRuleProp In sArrayList
     Dim TempString As String() = Split(RuleProp.Name, Separators.iyw)
     Dim CurrentName As String = String.Empty
     If TempString.Length = 1 Then
      CurrentName = TempString(0)
     Else
      CurrentName = TempString(1)
     End If
     If CurrentName.ToLower(CultureInfo.CurrentCulture) = sName.ToLower(CultureInfo.CurrentCulture) Then Return True
    Next
   Catch ex As Exception
    Dim MyErr As New ErrControl(ex)
    MyErr.FormErCon()
   End Try
  End Function

  ''' <summary>
  ''' Same test against one owner name: the text after the first Separators.iyw, or the whole string
  ''' when there is none, compared without case. Returns False when it doesn't match.
  ''' </summary>
  Private Shared Function GetObsFoldersAcl(ByVal sName As String, ByVal sFolderOwner As String) As Boolean
   Try
    Dim TempString As String() = Split(sFolderOwner, Separators.iyw)
    Dim CurrentName As String = String.Empty
    If TempString.Length = 1 Then
     CurrentName = TempString(0)
    Else
     CurrentName = TempString(1)
    End If
    If CurrentName.ToLower(CultureInfo.CurrentCulture) = sName.ToLower(CultureInfo.CurrentCulture) Then Return True
   Catch ex As Exception
    Dim MyErr As New ErrControl(ex)
    MyErr.FormErCon()
   End Try
  End Function
#End Region

#Region "In Owner"
  ''' <summary>
  ''' Reads the owner as a SecurityIdentifier. On failure it returns Nothing, and only errors whose
  ''' message contains IdentityReferencesNotTranslated are reported.
  ''' </summary>
  Private Shared Function GetObsFoldersOwner(ByVal DirInfo As DirectoryInfo) As IdentityReference
   Dim FolderOwner As IdentityReference = Nothing
   Try
    Dim type As Type = GetType(SecurityIdentifier)
    FolderOwner = DirInfo.GetAccessControl().GetOwner(type)
   Catch ex As Exception
    If ex.Message.ToLower(CultureInfo.CurrentCulture).Contains(SecondaryStrings2.IdentityReferencesNotTranslated) Then
     Dim MyErr As New ErrControl(ex)
     MyErr.FormErCon()
    End If
   End Try
   Return FolderOwner
  End Function

  ''' <summary>
  ''' Same owner read as a SID string. Failure returns an empty string.
  ''' </summary>
  Private Shared Function GetObsFoldersOwnerSid(ByVal Dirinfo As DirectoryInfo) As String
   Dim FolderOwner As String = String.Empty
   Try
    Dim type As Type = GetType(SecurityIdentifier)
    FolderOwner = Dirinfo.GetAccessControl().GetOwner(type).Value
   Catch ex As Exception
    If ex.Message.ToLower(CultureInfo.CurrentCulture).Contains(SecondaryStrings2.IdentityReferencesNotTranslated) Then
     Dim MyErr As New ErrControl(ex)
     MyErr.FormErCon()
    End If
   End Try
   Return FolderOwner
  End Function
#End Region
#End Region

#End Region

#Region "Get properties"
#Region "General"
#Region "FullName (FullName)"
#Region "Get full name of IdentityReference with domain"
  ''' <summary>
  ''' Resolves a SID to its domain name, Separators.iyw and account name from the first domain that
  ''' knows it. When no domain does, it returns the SID, Separators.c, the not-found text and
  ''' Separators.C.
  ''' </summary>
  Private Shared Function GetObsFoldersFullName(ByVal sStrName As String) As String
   Dim Returner As String = String.Empty
   Try
    For Each myAddDomain As AddDomain In Helpers.Delimiters.ArrDomains
     Dim MyADFind As New ADFind(myAddDomain.LdapDom, String.Empty, LocalizedStrings.strFrObjectSID, sStrName)
     Returner = MyADFind.FindOneRetAttrToString(LocalizedStrings.strFrAdName)
     If Returner = String.Empty Then Continue For
     Returner = myAddDomain.DomainName & Separators.iyw & Returner
     Exit For
    Next myAddDomain
    If Returner = String.Empty Then Returner = sStrName & Separators.c & InterfaceStrings.strFrInterfaceNotFoundInAnyDomain & Separators.C
   Catch ex As Exception
    Dim MyErr As New ErrControl(ex)
    MyErr.FormErCon()
   End Try
   Return Returner
  End Function
#End Region
#End Region

#Region "Permission"
#Region "Main"
#Region "IsNotServer"
#Region "Get information of folder precence in ACL, Non domain"
  Private Shared Function GetObsFoldersAcl(ByVal sInfo As FormObsoleteDirectories.Info, ByVal sDirectoryInfo As DirectoryInfo) As ArrayList
   Dim ReturnRefugees As New ArrayList
   Try
    ' Both explicit and inherited rules are read, with identities as SIDs, so each needs a name
    ' lookup below.
    Dim colRule As System.Security.AccessControl.AuthorizationRuleCollection = _
 sDirectoryInfo.GetAccessControl().GetAccessRules(True, True, GetType(SecurityIdentifier))
    For Each objRule As FileSystemAccessRule In colRule
     ' Each rule has its own Try, so one rule that fails to resolve is reported and skipped
     ' without losing the rest.
     Try
      Dim fsAccessRule As New myFileSystemAccessRule(objRule)
      Dim RefugeeName As String = GetObsFoldersPopName(sInfo, fsAccessRule)
      'Add to arraylist
      If GetObsFoldersAcl(RefugeeName, objRule.IsInherited, ReturnRefugees) Then Continue For
      ReturnRefugees.Add(New AddRuleProp(RefugeeName, objRule.IsInherited))
     Catch ex As Exception
      Dim MyErr As New ErrControl(ex)
      MyErr.FormErCon()
     End Try
    Next objRule
   Catch ex As Exception
    Dim MyErr As New ErrControl(ex)
    MyErr.FormErCon()
   End Try
   Return ReturnRefugees
  End Function

  ''' <summary>
  ''' Tries resolvers in order: local accounts, domain objects, well-known SIDs, then the raw SID
  ''' text. The first non-empty result wins, and the last step always yields text.
  ''' </summary>
  Private Shared Function GetObsFoldersPopName(ByVal sInfo As FormObsoleteDirectories.Info, ByVal fsAccessRule As myFileSystemAccessRule) As String
   Dim strPopName As String = String.Empty
   Try
    'Get rule account name in local accounts
    strPopName = GetObsFoldersPopNameLocal(sInfo, fsAccessRule)
    'Get rule account name for domain
    If strPopName = String.Empty Then strPopName = GetObsFoldersPopNameDomain(fsAccessRule)
    'Get well known SID name
    If strPopName = String.Empty Then strPopName = GetObsFoldersPopNameKnownSid(sInfo, fsAccessRule)
    'Get sid name
    If strPopName = String.Empty Then strPopName = GetObsFoldersPopNameSID(fsAccessRule)
   Catch ex As Exception
    Dim MyErr As New ErrControl(ex)
    MyErr.FormErCon()
   End Try
   Return strPopName
  End Function
#End Region
#End Region

#Region "In local accounts"
  Private Shared Function GetObsFoldersPopNameLocal(ByVal sInfo As FormObsoleteDirectories.Info, ByVal fsAccessRule As myFileSystemAccessRule) As String
   Dim strPopName As String = String.Empty
   Try
    ' Local lookup is skipped on a domain controller and when the remote SAM lists were not
    ' supplied.
    If sInfo.Checker.IsDomainController Then Exit Try
    If sInfo.UserLview Is Nothing Then Exit Try
    If sInfo.GroupsLview Is Nothing Then Exit Try
    'Get from sid for Groups
    For Each rightsUser As myListViewItem In sInfo.GroupsLview.Items
     ' Groups are searched before users, and SIDs are compared without case. The first match gives
     ' the computer name, Separators.iyw and the account name.
     If Not (rightsUser.SID.ToLower(CultureInfo.CurrentCulture) = fsAccessRule.IdentityReference.Value.ToLower(CultureInfo.CurrentCulture)) Then Continue For
     'Retrieve Group
     strPopName = sInfo.Checker.Computer & Separators.iyw & rightsUser.Text
     Exit Try
    Next rightsUser
    'Get from sid for Users
    For Each rightsUser As myListViewItem In sInfo.UserLview.Items
     If Not (rightsUser.SID.ToLower(CultureInfo.CurrentCulture) = fsAccessRule.IdentityReference.Value.ToLower(CultureInfo.CurrentCulture)) Then Continue For
     'Retrieve User
     strPopName = sInfo.Checker.Computer & Separators.iyw & rightsUser.Text
     Exit Try
    Next rightsUser
   Catch ex As Exception
    Dim MyErr As New ErrControl(ex)
    MyErr.FormErCon()
   End Try
   Return strPopName
  End Function
#End Region

#Region "Get folder precence in ACL WITHOUT CHECK IF NON DOMAIN !!!"
  Private Shared Function GetObsFoldersPopNameDomain(ByVal fsAccessRule As myFileSystemAccessRule) As String
   Dim strPopName As String = String.Empty
   Try
    'Get from sid
    For Each myAddDomain As AddDomain In Helpers.Delimiters.ArrDomains
     ' Searches every configured domain by objectSID, whatever the category of the object.
     Dim MyADFind As New ADFind(myAddDomain.LdapDom, String.Empty, LocalizedStrings.strFrObjectSID, fsAccessRule.IdentityReference.Value, False, False)
     Dim FoundAe As myListViewItem = MyADFind.FindOneRetItem
     If FoundAe Is Nothing Then Continue For
     strPopName = myAddDomain.DomainName & Separators.iyw & FoundAe.Text
     ' A found object of category StringTableTwo.Message07 keeps its bare name. Any other category
     ' keeps the domain-prefixed name set just above.
     If Not FoundAe.ObjCategory = StringTableTwo.Message07 Then Exit For
     strPopName = FoundAe.Text
     Exit For
    Next myAddDomain
   Catch ex As Exception
    Dim MyErr As New ErrControl(ex)
    MyErr.FormErCon()
   End Try
   Return strPopName
  End Function
#End Region

#Region "Get folder precence in ACL"
  Private Shared Function GetObsFoldersPopNameKnownSid(ByVal sInfo As FormObsoleteDirectories.Info, ByVal fsAccessRule As myFileSystemAccessRule) As String
   Dim strPopName As String = String.Empty
   Try
    ' On a domain controller, an entry whose SID equals LocalNameMarkers.ifh matches directly.
    ' Other known SIDs must also be found as an object of their category in the checker's domain
    ' before their PopName is used.
    If sInfo.Checker.IsDomainController Then
     For Each knownAccount As AddKnownSids In Arrs.ArrKnownSids
      'Sid under domain admin computer (account is translated to objective name)
      If knownAccount.SID = LocalNameMarkers.ifh Then
       If Not knownAccount.SID.ToLower(CultureInfo.CurrentCulture) = fsAccessRule.IdentityReference.Value.ToLower(CultureInfo.CurrentCulture) Then Continue For
       strPopName = knownAccount.PopName
       Exit Try
      End If
      If Not knownAccount.SID.ToLower(CultureInfo.CurrentCulture) = fsAccessRule.IdentityReference.Value.ToLower(CultureInfo.CurrentCulture) Then Continue For
      'Check it's an object in selected domain
      Dim MyADFind As New ADFind(sInfo.Checker.AddDomain.LdapDom, knownAccount.ObjCategory, LocalizedStrings.strFrObjectSID, knownAccount.SID)
      Dim FoundAe As myListViewItem = MyADFind.FindOneRetItem
      If FoundAe Is Nothing Then Continue For
      strPopName = knownAccount.PopName
      Exit Try
     Next knownAccount
    End If
    'Domain
    If sInfo.Checker.IsDomainController Then Exit Try
    'Local Computer
    For Each knownAccount As AddKnownSids In Arrs.ArrKnownSids
     ' On other computers, any matching SID in ArrKnownSids gives its PopName, with no directory
     ' search.
     If Not knownAccount.SID.ToLower(CultureInfo.CurrentCulture) = fsAccessRule.IdentityReference.Value.ToLower(CultureInfo.CurrentCulture) Then Continue For
     strPopName = knownAccount.PopName
     Exit Try
    Next knownAccount
   Catch ex As Exception
    Dim MyErr As New ErrControl(ex)
    MyErr.FormErCon()
   End Try
   Return strPopName
  End Function
#End Region

#Region "Get SID"
  Private Shared Function GetObsFoldersPopNameSID(ByVal fsAccessRule As myFileSystemAccessRule) As String
   Dim strPopName As String = String.Empty
   Try
    ' The last resort: the SID value, then Separators.c, the not-found text and Separators.C, the
    ' same form GetObsFoldersFullName uses.
    strPopName = fsAccessRule.IdentityReference.Value & Separators.c & InterfaceStrings.strFrInterfaceNotFoundInAnyDomain & Separators.C
   Catch ex As Exception
    Dim MyErr As New ErrControl(ex)
    MyErr.FormErCon()
   End Try
   Return strPopName
  End Function
#End Region
#End Region

#Region "In ACL, owner"
  ''' <summary>
  ''' Duplicate test for GetObsFoldersAcl's list. The name must match without case and the inherited
  ''' flag must be equal. If nothing matches, the function returns False.
  ''' </summary>
  Private Shared Function GetObsFoldersAcl(ByVal sName As String, ByVal IsInherited As Boolean, ByVal sArrayList As ArrayList) As Boolean
   Try
    For Each RuleProp As AddRuleProp In sArrayList
     If Not RuleProp.Name.ToLower(CultureInfo.CurrentCulture) = sName.ToLower(CultureInfo.CurrentCulture) Then Continue For
     If Not RuleProp.IsInherited = IsInherited Then Continue For
     Return True
    Next
   Catch ex As Exception
    Dim MyErr As New ErrControl(ex)
    MyErr.FormErCon()
   End Try
  End Function
#End Region

#Region "Explicit"
  'Function search arraylist for all explicit users and return their name.
  Private Shared Function GetObsFoldersExplicit(ByVal sArrayList As ArrayList) As String
   ' Joins the names of non-inherited entries, each preceded by SettingInstringDelimiter, then
   ' removes the first delimiter. Example: A explicit, B inherited, C explicit gives A, delimiter,
   ' C. An empty list gives an empty string.
   Dim Returner As String = String.Empty
   Try
    For Each RuleProp As AddRuleProp In sArrayList
     If RuleProp.IsInherited Then Continue For
     Returner = Returner & Helpers.Delimiters.SettingInstringDelimiter & RuleProp.Name
    Next RuleProp
    If Returner = String.Empty Then Exit Try
    If Not Returner.StartsWith(Helpers.Delimiters.SettingInstringDelimiter) Then Exit Try
    Returner = Replace(Returner, Helpers.Delimiters.SettingInstringDelimiter, String.Empty, 1, 1)
   Catch ex As Exception
    Dim MyErr As New ErrControl(ex)
    MyErr.FormErCon()
   End Try
   Return Returner
  End Function
#End Region

#Region "Inherited"
  'Function search arraylist for all inherited users and return their name.
  Private Shared Function GetObsFoldersInherited(ByVal sArrayList As ArrayList) As String
   ' Mirror of GetObsFoldersExplicit that keeps only inherited entries, with the same
   ' leading-delimiter removal.
   Dim Returner As String = String.Empty
   Try
    For Each RuleProp As AddRuleProp In sArrayList
     If Not RuleProp.IsInherited Then Continue For
     Returner = Returner & Helpers.Delimiters.SettingInstringDelimiter & RuleProp.Name
    Next RuleProp
    If Returner = String.Empty Then Exit Try
    If Not Returner.StartsWith(Helpers.Delimiters.SettingInstringDelimiter) Then Exit Try
    Returner = Replace(Returner, Helpers.Delimiters.SettingInstringDelimiter, String.Empty, 1, 1)
   Catch ex As Exception
    Dim MyErr As New ErrControl(ex)
    MyErr.FormErCon()
   End Try
   Return Returner
  End Function
#End Region

#Region "Allrights"
  'Function search arraylist for all users and return their names.
  Private Shared Function GetObsFoldersAllrights(ByVal sArrayList As ArrayList) As String
   Dim Returner As String = String.Empty
   Try
    For Each RuleProp As AddRuleProp In sArrayList
     ' Repeats are dropped by matching whole delimited entries in the text built so far. This also
     ' collapses an account listed both explicitly and by inheritance.
     If (Returner & Helpers.Delimiters.SettingInstringDelimiter).Contains(Helpers.Delimiters.SettingInstringDelimiter & RuleProp.Name & Helpers.Delimiters.SettingInstringDelimiter) Then Continue For
     Returner = Returner & Helpers.Delimiters.SettingInstringDelimiter & RuleProp.Name
    Next RuleProp
    ' Names keep the order of the rule list. The leading delimiter is removed as in the explicit
    ' and inherited joins.
    If Returner = String.Empty Then Exit Try
    If Not Returner.StartsWith(Helpers.Delimiters.SettingInstringDelimiter) Then Exit Try
    Returner = Replace(Returner, Helpers.Delimiters.SettingInstringDelimiter, String.Empty, 1, 1)
   Catch ex As Exception
    Dim MyErr As New ErrControl(ex)
    MyErr.FormErCon()
   End Try
   Return Returner
  End Function
#End Region
#End Region
#End Region

#Region "Folder data"
#Region "Size"
  Private Shared Function GetObsFoldersSize(ByVal sDir As DirectoryInfo, ByVal Size As Long, ByVal GetThisSize As Boolean) As Long
   Try
    ' When GetThisSize is True, which is CBgetSize checked, no walk happens and the incoming Size
    ' is returned unchanged.
    If GetThisSize Then Exit Try
    For Each item As FileInfo In sDir.GetFiles
     Size += item.Length
    Next
    ' Recurses into subfolders, carrying the running total. Example: files of 100 and 200 bytes
    ' plus a subfolder holding 50 give 350.
    For Each dir As DirectoryInfo In sDir.GetDirectories
     Size = GetObsFoldersSize(dir, Size, GetThisSize)
    Next
   Catch ex As Exception
    ' On an error the total gathered so far is still returned. Only messages containing both the
    ' access and is-denied parts are reported.
    If ex.Message.ToLower(CultureInfo.CurrentCulture).Contains(SecondaryStrings2.AccessPart) _
    AndAlso ex.Message.ToLower(CultureInfo.CurrentCulture).Contains(SecondaryStrings2.IsDeniedPart) Then
     Dim MyErr As New ErrControl(ex)
     MyErr.FormErCon()
    End If
   End Try
   Return Size
  End Function
#End Region
#End Region

#Region "Get String"
#Region "Get size string"
  ''' <summary>
  ''' Defaults to the not-retrieved text. With size retrieval switched off by CBgetSize, a zero size
  ''' keeps that text. Otherwise bytes become megabytes rounded to two places, so 1572864 gives 1.5.
  ''' </summary>
  Private Shared Function GetObsFoldersSize(ByVal sInfo As FormObsoleteDirectories.Info, ByVal slItem As myListViewItem) As String
   Dim Returner As String = InterfaceStrings.strFrInterfaceNotRetrieved
   Try
    'Size wasn't retrieved. Here it's irrelevant
    If (sInfo.CBgetSize.Checked) Then
     If slItem.Size = 0 Then Exit Try
    End If
    Returner = Math.Round(slItem.Size / 1024 ^ 2, 2).ToString & QuaternaryStrings.QuaternaryLowerI
   Catch ex As Exception
    Dim MyErr As New ErrControl(ex)
    MyErr.FormErCon()
   End Try
   Return Returner
  End Function
#End Region
#End Region

#Region " Get SubItem"
#Region "Fill items"
  ''' <summary>
  ''' Adds one subitem per column, in column order, so each subitem sits under its header. Columns
  ''' with an unknown identifier still get an empty subitem to keep that alignment, and the
  ''' folder-name column is skipped because it shows as the item's own Text.
  ''' </summary>
  Private Shared Function FillSubitems(ByVal sItem As myListViewItem, ByVal sListView As myListView) As myListViewItem
   Try
    sItem.Strip()
    For Each myLVCH As myListViewColumnHeader In sListView.Columns
     Dim subItem As New mySubItem
     If myLVCH.PropData.Identifier = LocalizedStrings.strFrUNCFolderPath Then
      subItem.Text = sItem.FolderData.Path
     ElseIf myLVCH.PropData.Identifier = LocalizedStrings.strFrCanbedeleted Then
      subItem.Text = sItem.FolderData.IsDelete.ToString
     ElseIf myLVCH.PropData.Identifier = LocalizedStrings.strFrFolderNameexistsinDomain Then
      subItem.Text = sItem.FolderData.IsDomain.ToString
     ElseIf myLVCH.PropData.Identifier = LocalizedStrings.strFrFolderNameexistsinACL Then
      subItem.Text = sItem.FolderData.IsAcl.ToString
     ElseIf myLVCH.PropData.Identifier = LocalizedStrings.strFrFolderNameisOwner Then
      subItem.Text = sItem.FolderData.IsOwner.ToString
     ElseIf myLVCH.PropData.Identifier = LocalizedStrings.strFrFolderNameasusernameisenabled Then
      subItem.Text = sItem.FolderData.IsEnabled.ToString
     ElseIf myLVCH.PropData.Identifier = LocalizedStrings.strFrFolderNameasusernameisactivenotexpired Then
      subItem.Text = sItem.FolderData.IsActive.ToString
     ElseIf myLVCH.PropData.Identifier = LocalizedStrings.strFrWrittenToSince Then
      subItem.Text = sItem.FolderData.IsTouched.ToString
     ElseIf myLVCH.PropData.Identifier = LocalizedStrings.strFrExplicitRights Then
      subItem.Text = sItem.FolderData.Explicit
     ElseIf myLVCH.PropData.Identifier = LocalizedStrings.strFrInheritedRights Then
      subItem.Text = sItem.FolderData.Inherited
     ElseIf myLVCH.PropData.Identifier = LocalizedStrings.strFrAllRights Then
      subItem.Text = sItem.FolderData.Allrights
     ElseIf myLVCH.PropData.Identifier = LocalizedStrings.strFrLastWriteTime Then
      subItem.Text = sItem.FolderData.Lastwritetime.ToString
     ElseIf myLVCH.PropData.Identifier = LocalizedStrings.strFrCreationTime Then
      subItem.Text = sItem.FolderData.Creationtime.ToString
     ElseIf myLVCH.PropData.Identifier = LocalizedStrings.strFrFolderOwner Then
      subItem.Text = sItem.FolderData.Owner
     ElseIf myLVCH.PropData.Identifier = LocalizedStrings.strFrDomainofFolderNameasusername Then
      subItem.Text = sItem.FolderData.DomainName
     ElseIf myLVCH.PropData.Identifier = LocalizedStrings.strFrFolderSize Then
      subItem.Text = sItem.FolderData.Size
     End If
     'Don't add name because it already exists
     If Not myLVCH.PropData.Identifier = LocalizedStrings.strFrFolderName Then sItem.SubItems.Add(subItem)
    Next myLVCH
   Catch ex As Exception
    Dim MyErr As New ErrControl(ex)
    MyErr.FormErCon()
   End Try
   Return sItem
  End Function
#End Region
#End Region

#Region "Get sum of sizes of folders that can be deleted"
  ''' <summary>
  ''' Sums the raw byte Size of items marked deletable, not the formatted FolderData.Size text.
  ''' </summary>
  Private Shared Function GetDeletableSize(ByVal sarrItems As ArrayList) As Long
   Dim Returner As Long = 0
   Try
    For Each myLV As myListViewItem In sarrItems
     If Not myLV.FolderData.IsDelete Then Continue For
     Returner += myLV.Size
    Next myLV
   Catch ex As Exception
    Dim MyErr As New ErrControl(ex)
    MyErr.FormErCon()
   End Try
   Return Returner
  End Function
#End Region

#Region "Get sum of sizes"
  ''' <summary>
  ''' Sums the byte Size of every item whether shown or not, so the percentage in SetCounters is
  ''' relative to all gathered folders.
  ''' </summary>
  Private Shared Function GetTotalSize(ByVal sarrItems As ArrayList) As Long
   Dim Returner As Long = 0
   Try
    For Each myLV As myListViewItem In sarrItems
     Returner += myLV.Size
    Next myLV
   Catch ex As Exception
    Dim MyErr As New ErrControl(ex)
    MyErr.FormErCon()
   End Try
   Return Returner
  End Function
#End Region
#End Region
#End Region
#End Region
 End Class
End Namespace
