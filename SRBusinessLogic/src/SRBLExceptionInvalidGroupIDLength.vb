''' <summary>
''' Adds no members to SRBLException, so handlers can tell it apart only by its type.
''' </summary>
Public Class SRBLExceptionInvalidGroupIDLength
    Inherits SRBLException


End Class
