''' <summary>
''' Subclasses Form without adding any members.
''' </summary>
Public Class clsB1MCForm
    Inherits Form

End Class
