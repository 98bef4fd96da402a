''' <summary>
''' Declares the frmStopService class, which has no members of its own.
''' </summary>
Public Class frmStopService

End Class
