Public Class SRBLExceptionUserNameAlreadyExists
    Inherits SRBLException
    'Thrown when trying to save a user with a username that already exists.

End Class
