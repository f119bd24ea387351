Imports System.Data.SqlClient

Public Class clsConfig
    ''' <summary>
    ''' Each value is the OptionID key looked up in APP_Config; no member has the value 38.
    ''' </summary>
    Enum eOptionID As Integer
        BarcodeGeneration = 1
        DefaultWebURL = 2
        DefaultRSSFeed = 3
        ClientVersion = 4
        ClientUpdate = 5
        KioskVersion = 6
        KioskUpdate = 7
        GoodsIntakeDelivery = 8
        BarcodeLabelFormat = 9
        BarcodeCustomHeight = 10
        BarcodeCustomWidth = 11
        BarcodeMarginTop = 12
        BarcodeMarginLeft = 13
        BarcodeMarginRight = 14
        BarcodeMarginBottom = 15
        BarcodeLabelOrganicText = 16
        ReportServiceURL = 17
        ReportsURL = 18
        ReportsDirectory = 19
        IntakeConsignmentForce = 20
        HasDataSyncService = 21
        ReportLogoLocation = 22
        DefaultCurrencyID = 23
        PDAFieldQAScreen = 24
        AutoforecastSP = 25
        IntakeCertificateID = 26
        ForceSalesOrderRef = 27
        ProductUnitType = 28
        IncProposedEHD = 29
        DateCodeGeneration = 30
        DefaultConsignmentStatus = 31
        DefaultProductionStatus = 32
        DefaultSalesStatus = 33
        FromProductionMode = 34
        SupplierDisplayMode = 35
        AutoCalcIntakeWeight = 36
        AutoCalcProductionWeight = 37
        LabelPerCrate = 39
    End Enum

    ''' <summary>
    ''' Returns the raw OptionValue object, so callers must convert it themselves. A missing
    ''' APP_Config table, a missing row, a NULL value and any caught exception all give 0. The
    ''' result is therefore ambiguous for a setting whose real value is 0.
    ''' </summary>
    Public Function GetSetting(ByVal pOptionID As eOptionID) As Object
        Dim rdr As SqlDataReader = Nothing
        Try
            If Not PMdb.TableExists("APP_Config") Then Return 0
            Dim strSQL As String = "SELECT * FROM APP_Config WHERE (OptionID = " & CStr(CInt(pOptionID)) & ")"
            Dim cmd As New SqlCommand(strSQL, PMdb.cnn)
            rdr = cmd.ExecuteReader()
            If rdr.HasRows Then
                rdr.Read()
                If IsNull(rdr("OptionValue")) Then Return 0
                Return rdr("OptionValue")
            Else
                Return 0
            End If
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "clsConfig.GetSetting", eErrorLevel.Medium, "", False)
            Return 0
        Finally
            ' Finally runs after each early Return too, so the reader is closed on every path
            ' where it was opened.
            If rdr IsNot Nothing AndAlso Not rdr.IsClosed Then rdr.Close()
        End Try
    End Function
End Class
