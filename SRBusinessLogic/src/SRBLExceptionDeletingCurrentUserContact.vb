Public Class SRBLExceptionDeletingCurrentUserContact
    Inherits SRBLException
    'Thrown when trying to delete a user who is actually a contact as well.

End Class
