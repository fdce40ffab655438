''' <summary>
''' Empty ApplicationException subclass; catching it also catches the four exception types below
''' that inherit it.
''' </summary>
Public Class SRBLException
    Inherits ApplicationException

End Class
