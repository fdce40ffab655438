Public Class SRBLExceptionUserIDContainsSpaces
    Inherits SRBLException
    'Thrown when trying to save a user with an id that is contains space(s)

End Class
