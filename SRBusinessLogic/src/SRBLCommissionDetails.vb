' Declares an empty public class with no members, so it adds no behavior.
Imports ZallaLix

Public Class SRBLCommissionDetails

End Class
