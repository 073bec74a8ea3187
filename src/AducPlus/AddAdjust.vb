' Records one pending change to a directory object: what kind of change it is, the property data
' or list item it concerns, old and new values, and a set of flags describing what was done. Each
' constructor sets AdjustType to a different value and leaves the members it does not use at their
' defaults. Readers should therefore check AdjustType before relying on any other member.
' Everything else is plain read-write state filled in by the code that carries out the change.
Imports Localization
Namespace AducPlus
Public Class AddAdjust
    '**********************this class holds the information about and change just being started 
    Public NewAdsPath As String = String.Empty
    Public ShareProps As AddShareProps
    ''' <summary>
    ''' The string fields start as empty strings rather than Nothing, so comparing them with
    ''' String.Empty works before they are set. strImageKey and strADJtype have no initializer and
    ''' start as Nothing.
    ''' </summary>
    Private strCachedValue As String = String.Empty
    Private strNewValue As String = String.Empty
    Private myItem As myListViewItem
    Private MyPropData As AddProp
    ''' <summary>
    ''' Each flag backs one Is property and starts as False. Nothing in this class sets these flags
    ''' together or checks them against each other.
    ''' </summary>
    Private BoRen As Boolean
    Private BoRes As Boolean
    Private BoDel As Boolean
    Private BoMov As Boolean
    Private BoEna As Boolean
    Private BoAtt As Boolean
    Private BoCre As Boolean
    Private BoDon As Boolean
    Private BoAdd As Boolean
    Private BoPro As Boolean
    Private BoMem As Boolean
    Private strSID As String = String.Empty
    Private strAdsPath As String = String.Empty
    Private strParentAdsPath As String = String.Empty
    Private strComputer As String = String.Empty
    Private strName As String = String.Empty
    Private strNewname As String = String.Empty
    Private strImageKey As String
    Private strADJtype As String
    ''' <summary>
    ''' Tagged MiscTextFive, with the two flags marking the change as a delete or an add.
    ''' </summary>
    Public Sub New(ByVal sShareProps As AddShareProps, ByVal sIsDeleted As Boolean, ByVal sIsAdd As Boolean)
        Me.ShareProps = sShareProps
        Me.IsDeleted = sIsDeleted
        Me.IsAdd = sIsAdd
        Me.AdjustType = MiscTexts.MiscTextFive
    End Sub
    ''' <summary>
    ''' A value change on a property, tagged MiscTextThree. The parameter has the same name as the
    ''' field, so Me.strNewValue is needed to reach the field; without Me, the argument would be
    ''' assigned to itself.
    ''' </summary>
    Public Sub New(ByVal sPropData As AddProp, ByVal strNewValue As String)
        Me.AdjustType = MiscTexts.MiscTextThree
        Me.PropData = sPropData
        Me.strNewValue = strNewValue
    End Sub
    ''' <summary>
    ''' A change tied to a list item, whose kind comes from the caller rather than from a MiscTexts
    ''' constant.
    ''' </summary>
    Public Sub New(ByVal slItem As myListViewItem, ByVal sAdjustType As String)
        myItem = slItem
        Me.AdjustType = sAdjustType
    End Sub
    ''' <summary>
    ''' Tagged MiscTextFour, with strText stored as Name. The strComputer parameter shadows the
    ''' field, but the assignment goes through the Computer property, so the field is still set.
    ''' </summary>
    Public Sub New(ByVal sPropData As AddProp, ByVal strText As String, ByVal strComputer As String)
        Me.Name = strText
        Me.PropData = sPropData
        Me.Computer = strComputer
        Me.AdjustType = MiscTexts.MiscTextFour
    End Sub

    Public Property PropData() As AddProp
        Get
            Return MyPropData
        End Get
        Set(ByVal Value As AddProp)
            MyPropData = Value
        End Set
    End Property
    Public Property NewValue() As String
        Get
            Return strNewValue
        End Get
        Set(ByVal Value As String)
            strNewValue = Value
        End Set
    End Property
    Public Property CachedValue() As String
        Get
            Return strCachedValue
        End Get
        Set(ByVal Value As String)
            strCachedValue = Value
        End Set
    End Property
    Public Property AdsPath() As String
        Get
            Return strAdsPath
        End Get
        Set(ByVal Value As String)
            strAdsPath = Value
        End Set
    End Property
    Public Property ParentAdsPath() As String
        Get
            Return strParentAdsPath
        End Get
        Set(ByVal Value As String)
            strParentAdsPath = Value
        End Set
    End Property

    Public Property IsAdd() As Boolean
        Get
            Return BoAdd
        End Get
        Set(ByVal Value As Boolean)
            BoAdd = Value
        End Set
    End Property
    Public Property AdjustType() As String
        Get
            Return strADJtype
        End Get
        Set(ByVal Value As String)
            strADJtype = Value
        End Set
    End Property
    Public Property IsDone() As Boolean
        Get
            Return BoDon
        End Get
        Set(ByVal Value As Boolean)
            BoDon = Value
        End Set
    End Property
    Public Property IsRenamed() As Boolean
        Get
            Return BoRen
        End Get
        Set(ByVal Value As Boolean)
            BoRen = Value
        End Set
    End Property

    Public Property IsReStored() As Boolean
        Get
            Return BoRes
        End Get
        Set(ByVal Value As Boolean)
            BoRes = Value
        End Set
    End Property
    Public Property IsDeleted() As Boolean
        Get
            Return BoDel
        End Get
        Set(ByVal Value As Boolean)
            BoDel = Value
        End Set
    End Property
    Public Property IsMoved() As Boolean
        Get
            Return BoMov
        End Get
        Set(ByVal Value As Boolean)
            BoMov = Value
        End Set
    End Property
    Public Property IsEnaDis() As Boolean
        Get
            Return BoEna
        End Get
        Set(ByVal Value As Boolean)
            BoEna = Value
        End Set
    End Property
    Public Property IsAttribute() As Boolean
        Get
            Return BoAtt
        End Get
        Set(ByVal Value As Boolean)
            BoAtt = Value
        End Set
    End Property
    Public Property IsCreated() As Boolean
        Get
            Return BoCre
        End Get
        Set(ByVal Value As Boolean)
            BoCre = Value
        End Set
    End Property
    Public Property IsProfile() As Boolean
        Get
            Return BoPro
        End Get
        Set(ByVal Value As Boolean)
            BoPro = Value
        End Set
    End Property
    Public Property IsMembership() As Boolean
        Get
            Return BoMem
        End Get

        Set(ByVal Value As Boolean)
            BoMem = Value
        End Set
    End Property
    Public Property Computer() As String
        Get
            Return strComputer
        End Get
        Set(ByVal Value As String)
            strComputer = Value
        End Set
    End Property
    Public Property Name() As String
        Get
            Return strName
        End Get
        Set(ByVal Value As String)
            strName = Value
        End Set
    End Property
    Public Property Newname() As String
        Get
            Return strNewname
        End Get
        Set(ByVal Value As String)
            strNewname = Value
        End Set
    End Property
    Public Property ImageKey() As String
        Get
            Return strImageKey
        End Get
        Set(ByVal value As String)
            strImageKey = value
        End Set
    End Property
    Public Property lItem() As myListViewItem
        Get
            Return myItem
        End Get
        Set(ByVal Value As myListViewItem)
            myItem = Value
        End Set
    End Property
    Public Property SID() As String
        Get
            Return strSID
        End Get
        Set(ByVal Value As String)
            strSID = Value
        End Set
    End Property
    ''' <summary>
    ''' Auto-implemented, so it starts as Nothing, unlike the string fields above.
    ''' </summary>
    Public Property ObjCategory As String
    ''' <summary>
    ''' Has no declared return type, so it returns Object. The value is whatever PropData holds,
    ''' which is Nothing for the constructors that do not set it.
    ''' </summary>
    Public Function RetArray()
        Return PropData
    End Function
End Class
End Namespace
