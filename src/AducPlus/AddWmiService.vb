Imports System.Globalization
Imports System.Management
Imports System.ComponentModel


Namespace AducPlus

''' <summary>Format the list of WMI-data to the ListViewItem for WMI-services output.</summary>
Public Class AddWmiService

#Region "Fields"
    Private checker As ConnChecker
    Private manObj As ManagementObject
    Private strSearchedClass As String
    Private srchItem As myListViewItem
    Private srchItemProps As ArrayList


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

    ''' <summary>Return the instance of the AddWmiService class after
    ''' enumerating through the list of properties and loading each of them into the item.
    ''' The management object is disposed afterwards.</summary>
    Public Function LoadAll() As AddWmiService
        Try
            For Each sProp As AddProp In WmiProps
                LoadProp(sProp)
            Next sProp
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
                sProp.Identifier, New WMIserviceValue(sProp, manObj.GetPropertyValue(sProp.PropName)).DoGetValueToString())

        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "Methods"

    ''' <summary>Dispose the instance of the management object
    ''' from which the properties were retrieved.</summary>
    Private Sub DisposeManObj()
        If manObj Is Nothing Then Return
        manObj.Dispose()
        manObj = Nothing
    End Sub

#End Region

#Region "Properties"

    ''' <summary>The instance of myListViewItem holding the data returned by AddWmiService.</summary>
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

    ''' <summary>An array list that returns the list of WMI properties defined by AddProp for a formatting
    ''' of the output into the ListViewItem.</summary>
    Public ReadOnly Property WmiProps() As ArrayList
        Get
            If srchItemProps Is Nothing Then srchItemProps = Arrs.ArrWmiServiceView()
            Return srchItemProps
        End Get
    End Property
#End Region

End Class

End Namespace
