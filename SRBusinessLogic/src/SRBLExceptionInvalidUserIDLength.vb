''' <summary>
''' Adds no members to SRBLException; a handler catching SRBLException must test the type to single
''' it out.
''' </summary>
Public Class SRBLExceptionInvalidUserIDLength
    Inherits SRBLException

End Class
