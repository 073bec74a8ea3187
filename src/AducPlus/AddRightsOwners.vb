Namespace AducPlus
Public Class AddRightsOwners
End Class
End Namespace
