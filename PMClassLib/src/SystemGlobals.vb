' Holds application-wide state shared across the library. This covers the database, error log,
' settings, captions and loaded-modules objects, and the current stock code, supplier,
' consignment, sales order and production IDs. It also holds the culture, machine and session
' identity, startup action and data, the forms collection and an encoder with its password.
Imports System.Globalization
Imports TMGDevelopment.Security.CryptoText

Public Module SystemGlobals
    Public AppPath As String    'Holds the application path for Settings management

    Public WithEvents PMdb As clsDatabase
    Public blnDebug As Boolean
    Public ErrLog As clsErrorLog
    Public mySettings As clsSettings
    Public myCaptions As clsCaptions
    Public myModules As clsLoadedModules

    Public gStockCodeID As Integer
    Public gSupplierID As Integer
    Public gConsignmentID As Integer
    Public gSalesOrderID As Integer
    Public gProductionID As Integer
    Public gCurrentCulture As CultureInfo

    Public IsService As Boolean = False
    Public gMachineID As String
    Public SessionID As Integer
    Public gStartupAction As String
    Public gStartupData As String
    Public Forms As New PMClassLib.MyFormCollection

    Public enc As New Encoder
    Public encPassword As String = "<encryption-password>"
End Module
