Namespace AducPlus
Partial Module WebLinks
    Friend Const Activate As String = "https://www.example.com/activate"
    Friend Const AdminPage As String = "https://www.example.com/admin"
    Friend Const Buy As String = "https://www.example.com/buy"
    Friend Const Faqs As String = "https://www.example.com/faq"
    Friend Const FileBase As String = "https://www.example.com/files/"
    Friend Const HelpByFeature As String = "https://www.example.com/help/features"
    Friend Const HelpContents As String = "https://www.example.com/help"
    Friend Const History As String = "https://www.example.com/history"
    Friend Const Purchase As String = "https://www.example.com/purchase"
    Friend Const Support As String = "https://www.example.com/support"
End Module

End Namespace
