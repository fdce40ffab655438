Public Class SRBLExceptionUserNameAndPasswordMismatch
    Inherits SRBLException
    'Thrown when the username and passwords do not match.
End Class
