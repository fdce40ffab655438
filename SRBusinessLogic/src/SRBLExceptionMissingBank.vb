Public Class SRBLExceptionMissingBank
    Inherits SRBLException
    'Thrown when trying to save a file move record not specifying a bank.

End Class
