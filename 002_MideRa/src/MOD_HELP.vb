Module MOD_HELP
    Public hReturnStr As String
End Module
