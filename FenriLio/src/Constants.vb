''' <summary>
''' Const values are compiled into every assembly that uses them, so changing one needs those
''' assemblies rebuilt.
''' </summary>
Public Class Constants
    Public Const COMPANYNAME As String = "TalneVio LLC"                            'name of developed company
    Public Const APPLICATIONNAME As String = "TalneVio"                             'name of application
    Public Const APPLICATIONDISPLAYNAME As String = "TalneVio"                     'name that is displayed in applicaiton

    Public Const DEFAULTDATABASENAME As String = "RealEstate2002"                       'database name is also the connection string
    Public Const DEFAULTCONNECTIONSTRING As String = "RealEstate2002"                   'name of default connection string

    ''' <summary>
    ''' These are bare file and folder names with no directory part.
    ''' </summary>
    Public Const ERRORLOGNAME As String = "SRErrLog.log"                                      'error log name
    Public Const IMPORTEDDOCUMENTFOLDERNAME As String = "ImportedDocs"                        'imported document folder name
    Public Const SAVEDEMAILSDOCUMENTFOLDERNAME As String = "SavedEmails"                      'save email folder name
    Public Const SAVEDREPORTFOLDERNAME As String = "Reports"

    Public Const MAINPROGRESSBARINCREMENT As Integer = 15                               'amount to increment the progress bar during application load
End Class
