''' <summary>
''' Options that the forms read; nothing sets them, so they keep their defaults.
''' </summary>
Module ApplicationOptions
    Public TopMostFlag As Boolean = False
End Module
