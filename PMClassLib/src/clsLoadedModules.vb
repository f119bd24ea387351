' Keeps the set of licensed application modules, each held as a PMModule whose ModuleID is worked
' out from its name. FillFromDataReader decrypts license rows read from the database into PMModule
' objects and hands each one to myModules.Add. Add and AddNew append an entry only when no entry
' with the same ModuleID is present. ModuleInstalled then answers whether a module is both present
' and not yet expired. Both lookups stop at the first entry whose ModuleID matches.
Imports PMDAL
Imports PMValue
Imports AppCrypt2.cryptlib
Imports CryptoTextNET
Imports System.Data.SqlClient

Public Class PMModule
    Public ModuleID As eModule = eModule.Unknown
    Public ModuleName As String
    Public ExpiryDate As Date
    ''' <summary>
    ''' Set to -1 by FillFromDataReader when the AppUsers column is null; ImportUsers follows the
    ''' same rule.
    ''' </summary>
    Public NoUsers As Integer
    Public ImportUsers As Integer
    Public LicenseID As Guid
    Public LicenseName As String
    Public LicenseNo As String

    ''' <summary>
    ''' When bDecrypt is True, pName is decrypted with enc.DecryptW before it is stored and matched
    ''' to an ID.
    ''' </summary>
    Public Sub New(ByVal pName As String, Optional bDecrypt As Boolean = False)

        MyBase.new()
        If bDecrypt = True Then
            ModuleName = enc.DecryptW(encPassword, pName)
        Else
            ModuleName = pName
        End If

        If ModuleID = eModule.Unknown Then
            ' Matching goes through UCase, so "stock" and "Stock" both give StockControl. A name
            ' that matches no case is logged at high level, and the module keeps ModuleID Unknown.
            Select Case UCase(ModuleName)
                Case "SHELL" : ModuleID = eModule.Shell
                Case "DEMAND" : ModuleID = eModule.Demand
                Case "DMS" : ModuleID = eModule.DMS
                Case "SUPPLY" : ModuleID = eModule.Supply
                Case "PROCUREMENT" : ModuleID = eModule.Procurement
                Case "GOODS INTAKE" : ModuleID = eModule.GoodsIntake
                Case "QMS" : ModuleID = eModule.QualityControl
                Case "SALES" : ModuleID = eModule.SalesOrders
                Case "DISPATCH" : ModuleID = eModule.Dispatch
                Case "STOCK" : ModuleID = eModule.StockControl
                Case "FDS" : ModuleID = eModule.FDS
                Case "PRODUCTION" : ModuleID = eModule.Production
                Case "COMPLAINTS" : ModuleID = eModule.Complaints
                Case "DNS" : ModuleID = eModule.DNS
                Case Else
                    ErrLog.WriteToErrLog(Nothing, "PMModule.New", eErrorLevel.High, "Unknown module: " & ModuleName, False)
            End Select
        End If

    End Sub

End Class

Public Class clsLoadedModules
    Inherits System.Collections.CollectionBase

    ''' <summary>
    ''' Entries are unique by ModuleID, and a module whose ID is already present is dropped without
    ''' notice. Every unmatched name maps to Unknown, so only the first unknown module is kept.
    ''' </summary>
    Public Sub Add(ByVal pModule As PMModule)

        If Not IsLoaded(pModule.ModuleID) Then
            Try
                List.Add(pModule)
            Catch ex As System.Exception
                ErrLog.WriteToErrLog(ex, "LoadedModules.Add", eErrorLevel.Low, "", False)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The duplicate check uses the ID derived from pName. ModuleID is then set from pModID, which
    ''' defaults to Unknown when the caller omits it.
    ''' </summary>
    Public Sub AddNew(ByVal pName As String, ByVal pExpiry As Date, ByVal pUsers As Integer, Optional ByVal pModID As eModule = eModule.Unknown)
        Dim p As PMModule

        p = New PMModule(pName)
        If Not IsLoaded(p.ModuleID) Then
            Try
                With p
                    .ModuleID = pModID
                    .ModuleName = pName
                    .ExpiryDate = pExpiry
                    .NoUsers = pUsers
                End With
                List.Add(p)
            Catch ex As System.Exception
                ErrLog.WriteToErrLog(ex, "LoadedModules.AddNew", eErrorLevel.Low, "", False)
            End Try
        Else
            p = Nothing
        End If
    End Sub

    Public Sub FillFromDataReader(ByVal drMod As SqlClient.SqlDataReader)
        Dim pModule As PMModule
        Dim sName As String
        Dim iDays As Int32
        Dim pLic As PMModule
        Dim guidLic As Guid

        If drMod.HasRows Then
            While drMod.Read
                ' Each column is stored encrypted. The name is decrypted first so that the
                ' PMModule constructor can map it to a ModuleID.
                sName = enc.DecryptW(encPassword, drMod("ModuleName"))
                pModule = New PMModule(sName)

                With pModule
                    pLic = pModule
                    pLic.LicenseID = drMod("LicenseID")
                    pLic.LicenseNo = enc.DecryptW(encPassword, drMod("LicenseNumber"))
                    pLic.LicenseName = enc.DecryptW(encPassword, drMod("LicenseName"))

                    ' ExpiryDate is stored as an encrypted day count from DateSerial(1899, 12,
                    ' 30), the same origin as OLE Automation dates. A count of 0 gives that base
                    ' day, and each unit adds one day.
                    iDays = CInt(enc.DecryptW(encPassword, drMod("ExpiryDate")))
                    pLic.ExpiryDate = DateAdd(DateInterval.Day, iDays, DateSerial(1899, 12, 30))

                    ' A null column becomes -1. Otherwise the decrypted text is converted
                    ' implicitly to Integer, so non-numeric text raises an error that this method
                    ' does not catch.
                    If IsNull(drMod("AppUsers")) = False Then
                        pLic.NoUsers = enc.DecryptW(encPassword, drMod("AppUsers"))
                    Else
                        pLic.NoUsers = -1
                    End If

                    If IsNull(drMod("ImportUsers")) = False Then
                        pLic.ImportUsers = enc.DecryptW(encPassword, drMod("ImportUsers"))
                    Else
                        pLic.ImportUsers = -1
                    End If

                End With

                myModules.Add(pModule)
            End While
        End If
        ' The reader is closed here even when it had no rows, so callers cannot read from it
        ' afterwards.
        drMod.Close()
    End Sub

    ''' <summary>
    ''' Returns True only when the first entry with pModID has an ExpiryDate of today or later. The
    ''' comparison uses Now.Date, so an entry expiring today still counts. An expired match is
    ''' logged at high level and returns False without searching further.
    ''' </summary>
    Public Function ModuleInstalled(ByVal pModID As eModule) As Boolean
        Dim pModule As PMModule
        Dim i As Integer

        ModuleInstalled = False

        If Me.List.Count > 0 Then
            For i = 0 To List.Count - 1
                pModule = CType(List.Item(i), PMModule)
                If pModule.ModuleID = pModID Then
                    If pModule.ExpiryDate >= Now.Date Then
                        ModuleInstalled = True
                    Else
                        ErrLog.WriteToErrLog(Nothing, "clsLoadedModules.ModuleInstalled", eErrorLevel.High, pModule.ModuleName & " has expired!", False)
                    End If
                    Exit For
                End If
            Next
        End If
    End Function

    ''' <summary>
    ''' Linear scan by ModuleID that Add and AddNew use to keep IDs unique.
    ''' </summary>
    Private Function IsLoaded(ByVal pModID As eModule) As Boolean
        Dim pModule As PMModule
        Dim i As Integer

        IsLoaded = False

        If Me.List.Count > 0 Then
            For i = 0 To Me.List.Count - 1
                pModule = CType(Me.List.Item(i), PMModule)
                If pModule.ModuleID = pModID Then
                    IsLoaded = True
                    Exit For
                End If
            Next
        End If
    End Function

End Class
