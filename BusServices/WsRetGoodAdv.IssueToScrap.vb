Namespace WsRetGoodAdv

    ''' <summary>Sales return services (the sales returns area holds their members); the issue-to-scrap tax step only creates one.</summary>
    Partial Public Class WsRetGoodAdv
    End Class

End Namespace
