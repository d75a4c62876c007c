''' <summary>
''' Holds the program-wide constants, the send-state flags and the address-kind enum that the other
''' classes read; as module members they exist once and are shared by every class.
''' </summary>
Module Definitions
    ' Version
    Public Const pcApplication As String = "AddressKit"
    Public Const pcManufacturer As String = "ZalraRen"
    Public Const pcVersion As String = "3.63"

    ' Extras
    Public Const pcPlatzhalterSQL As String = "%"
    ''' <summary>
    ''' Callers append the database path and a semicolon, as clsSql.BuildConnectionString does.
    ''' </summary>
    Public Const pcConnectionStringAccess As String = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source="
    Public Const pcGeschaeftlich As String = "GS"
    Public Const pcPersoenlich As String = "PS"
    Public Const pcFirma As String = "FI"
    Public Const pcPrivat As String = "PR"
    ''' <summary>
    ''' The placeholder in the mail body that each recipient's salutation replaces.
    ''' </summary>
    Public Const pcAnredeformel As String = "%Anredeformel%"

    'Demo
    Public Const pcRegistryKey As String = "Software\ZalraRen\" & pcApplication
    Public Const pcMaxRecordsDemoVersion As Integer = 2

#Region "Variables"
    Public pSendingEmails As Boolean = False
    ''' <summary>
    ''' Send reads this before each row; setting it to True ends its loop before the next mail.
    ''' </summary>
    Public pIsSendingCancelled As Boolean = False
#End Region

#Region "Enums"
    Public Enum enAdressenart
        Firma
        Geschaeftlich
        Persoenlich
        Privat
    End Enum
#End Region
End Module
