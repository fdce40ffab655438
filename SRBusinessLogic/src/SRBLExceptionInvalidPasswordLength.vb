''' <summary>
''' Adds no members to SRBLException; its type is the only thing that identifies it when caught.
''' </summary>
Public Class SRBLExceptionInvalidPasswordLength
    Inherits SRBLException

End Class
