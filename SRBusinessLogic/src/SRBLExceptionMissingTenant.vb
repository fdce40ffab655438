Public Class SRBLExceptionMissingTenant
    Inherits SRBLException
    'Thrown when trying to save a file move record not specifying a tenant.
End Class
