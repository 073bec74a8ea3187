Imports System.Globalization
Imports System.Management
Imports Localization

Namespace AducPlus

''' <summary>Format the list of WMI-data to the ListViewItem for WMI-process output, and hold the
''' marks a refresh of the process list sets on it.</summary>
Public Class AddWmiProcess

#Region "Fields"
    Private checker As ConnChecker
    Private manObj As ManagementObject
    Private strSearchedClass As String
    Private srchItem As myListViewItem
    Private srchItemProps As ArrayList

    ''' <summary>Found in a refresh but not in the list before it.</summary>
    Public IsAdded As Boolean
    ''' <summary>In the list before a refresh but not found in it.</summary>
    Public IsRemoved As Boolean
    ''' <summary>Found new in a refresh but already ended when it was loaded in full.</summary>
    Public IsAddedAndRemoved As Boolean
#End Region

#Region "New"
    Public Sub New(ByVal sChecker As ConnChecker, _
        ByVal sManObj As ManagementObject)
        checker = sChecker
        manObj = sManObj
        strSearchedClass = manObj.ClassPath.ClassName.ToLower(CultureInfo.CurrentCulture)
    End Sub
#End Region

#Region "Functions"

    ''' <summary>Return the instance after loading every property of the process view into the
    ''' item, and the processor time the CPU share is measured from.
    ''' The management object is disposed afterwards.</summary>
    Public Function LoadAll() As AddWmiProcess
        Return Load(WmiProps)
    End Function

    ''' <summary>Return the instance after loading only what a refresh compares and takes over:
    ''' process ID, memory usage, thread count and processor time.
    ''' The management object is disposed afterwards.</summary>
    Public Function LoadUpdate() As AddWmiProcess
        Dim props As New ArrayList
        props.Add(New AddProp(WmiLabels.strFrProcessId))
        props.Add(New AddProp(WmiLabels.strFrMemoryUsage))
        props.Add(New AddProp(WmiLabels.strFrThreads))
        Return Load(props)
    End Function

    Private Function Load(ByVal sProps As ArrayList) As AddWmiProcess
        Try
            For Each sProp As AddProp In sProps
                LoadProp(sProp)
            Next sProp
            LoadCpu()
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        Finally
            DisposeManObj()
        End Try
        Return Me
    End Function

    ''' <summary>Set the value of a loaded AddProp in the item data
    ''' with its identifier and its value as string.</summary>
    Private Sub LoadProp(ByVal sProp As AddProp)
        Try
            Call WmiItem.Data.SetPropValue( _
                sProp.Identifier, New WMIprocessValue(sProp, manObj).DoGetValueToString())

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>Kernel plus user time, read in units of 100 nanoseconds and kept in seconds, so
    ''' the difference between two readings divided by the seconds between them is the share of
    ''' one processor.</summary>
    Private Sub LoadCpu()
        Dim kernelTime As Decimal = CDec(manObj.GetPropertyValue(New AddProp(WmiLabels.strFrKernelModeTime).PropName))
        Dim userTime As Decimal = CDec(manObj.GetPropertyValue(New AddProp(WmiLabels.strFrUserModeTime).PropName))
        WmiItem.Data.CPU = (kernelTime + userTime) / 10000000D
    End Sub

#End Region

#Region "Methods"

    ''' <summary>Clear the marks of the previous refresh.</summary>
    Public Sub ResetBooleans()
        IsAdded = False
        IsRemoved = False
        IsAddedAndRemoved = False
    End Sub

    ''' <summary>Dispose the instance of the management object
    ''' from which the properties were retrieved.</summary>
    Private Sub DisposeManObj()
        If manObj Is Nothing Then Return
        manObj.Dispose()
        manObj = Nothing
    End Sub

#End Region

#Region "Properties"

    ''' <summary>The instance of myListViewItem holding the data returned by AddWmiProcess.</summary>
    Public ReadOnly Property WmiItem() As myListViewItem
        Get
            If srchItem Is Nothing Then
                srchItem = New myListViewItem(manObj, strSearchedClass, checker.AddDomain)
                srchItem.Checker = checker
                srchItem.Computer = checker.Computer
            End If
            Return srchItem
        End Get
    End Property

    ''' <summary>The list of WMI properties defined by AddProp for the process view.</summary>
    Private ReadOnly Property WmiProps() As ArrayList
        Get
            If srchItemProps Is Nothing Then srchItemProps = Arrs.ArrWmiProcessView()
            Return srchItemProps
        End Get
    End Property
#End Region

End Class

End Namespace
