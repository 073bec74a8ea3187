Namespace AducPlus
Partial Module AdminRights
    Friend Right_IsBulkAdmin As Boolean
    Friend Right_IsPeopleAdmin As Boolean
    Friend Right_IsPeopleCollectAdmin As Boolean
    Friend Right_IsScanAdmin As Boolean
    Friend Right_IsServerHelpdeskAdmin As Boolean
End Module

End Namespace
