''' <summary>
''' Adds no members to SRBLException; it carries no data beyond what ApplicationException already
''' provides.
''' </summary>
Public Class SRBLExceptionMissingBidInfo
    Inherits SRBLException

End Class
