''' <summary>
''' Declares the frmMessage class, whose body here adds no members.
''' </summary>
Public Class frmMessage

End Class
