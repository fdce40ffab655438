Public Class SRBLExceptionDefaultUserID
    Inherits SRBLException
    'Thrown when trying to save a user with an default id.
End Class
