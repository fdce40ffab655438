Public Class SRBLExceptionLastISAdmin
    Inherits SRBLException
    'Thrown when trying to remove the last ISAdmin

End Class
