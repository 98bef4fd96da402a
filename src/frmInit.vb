' Declares the class frmInit, whose body here adds no members or behavior.
Imports DevComponents.DotNetBar

Public Class frmInit

End Class
