Imports System.Data.SqlClient
Imports System.Windows.Forms
Public Module SystemFunctions

    Public Enum eQAScore
        Green = 1
        Amber = 2
        Red = 3
        Unknown = 4
        ' Other names callers use for the scores above.
        FailedContinue = Amber
        Fail = Red
    End Enum

    Public Sub Hourglass(ByVal bShow As Boolean)
        If bShow Then
            Cursor.Current = Cursors.WaitCursor
        Else
            Cursor.Current = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' An empty string counts as null, but a string of only spaces does not.
    ''' </summary>
    Public Function IsNull(ByVal val As Object) As Boolean
        Try

            If val Is Nothing Then
                Return True
            ElseIf val.Equals(DBNull.Value) Then
                Return True
            ElseIf val.ToString = "" Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            AppGlobals.errorLog.WriteToErrLog(ex, "SystemFunctions IsNull", eErrorLevel.Low)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Text that is not numeric also gives 0, so callers cannot tell 0 apart from text that could
    ''' not be parsed.
    ''' </summary>
    Public Function NullToZero(ByVal val As Object) As Single
        Try
            If val Is Nothing Then
                Return 0
            ElseIf val.Equals(DBNull.Value) Then
                Return 0
            ElseIf IsNumeric(val) Then
                Return CSng(val)
            Else
                Return 0
            End If

        Catch ex As Exception
            AppGlobals.errorLog.WriteToErrLog(ex, "SystemFunctions NullToZero", eErrorLevel.Low)
            Return 0
        End Try
    End Function


    Public Function ZeroLenToNull(ByVal str As String) As Object
        Try
            ' A string that is Nothing, empty or only spaces becomes DBNull. Any other string is
            ' returned as it was given, without trimming.
            If Len(Trim(str)) = 0 Or str = "" Or IsNull(str) Then
                Return DBNull.Value
            Else
                Return str
            End If

        Catch ex As Exception
            AppGlobals.errorLog.WriteToErrLog(ex, "SystemFunctions ZeroLenToNull", eErrorLevel.Low)
            Return DBNull.Value
        End Try
    End Function

    Public Function SQLDate(ByVal ConvertDate As Date, Optional bIncludeConvert As Boolean = True) As String
        ' Each part is zero-padded by hand so the text does not depend on regional settings. Month
        ' 3 and day 5 become 03 and 05.
        SQLDate = "'" & Format(ConvertDate.Year, "0000") & "-" & Format(ConvertDate.Month, "00") & "-" & Format(ConvertDate.Day, "00") & " " & _
            Format(ConvertDate.Hour, "00") & ":" & Format(ConvertDate.Minute, "00") & ":" & Format(ConvertDate.Second, "00") & "'"
        ' Pass False when the literal goes straight into a function call, as GetWeekNo and
        ' GetISOYear do.
        If bIncludeConvert Then
            SQLDate = "CONVERT(DATETIME, " & SQLDate & ", 102)"
        End If
    End Function

    Public Function DBDate(ByVal ConvertDate As Date) As String
        '    Converts a variant to a date that can be used to select sql records.
        '    ***********************************************************************
        '     NOTES:
        '     (1) The date value must be converted to the a tring on the format
        '         mm/dd/yyyy to meet the sql requirement.  This requirement is not
        '         effected by regional settings.  The UK format of dd/mm/yyyy will
        '         still result in the sql statemetn failing.
        '     (2) The day and month values must be unpadded as 09 will result in the
        '         sql statement failing.  0 should also be handled by this function
        '         (but 0 dates will be stopped in editing.
        '   ***********************************************************************
        DBDate = "#" & CStr(ConvertDate.Month) & "/" & CStr(ConvertDate.Day) & "/" & CStr(ConvertDate.Year) & "#"

    End Function

    ''' <summary>
    ''' Searches depth first and returns the first node with a matching ID, or Nothing if none
    ''' matches. Every node in the tree must be a SystemClasses.TreeNodeID, because the loop casts
    ''' each node to that type.
    ''' </summary>
    Public Function FindTreeNodeID(ByVal nodes As TreeNodeCollection, ByVal ID As Integer) As SystemClasses.TreeNodeID
        Dim Node As SystemClasses.TreeNodeID
        Dim FoundNode As SystemClasses.TreeNodeID = Nothing

        For Each Node In nodes
            If Node.ID = ID Then
                FoundNode = Node
                Exit For
            End If
            If Node.Nodes.Count > 0 Then
                FoundNode = FindTreeNodeID(Node.Nodes, ID)
                If FoundNode IsNot Nothing Then
                    Exit For
                End If
            End If
        Next
        Return FoundNode

    End Function

    Public Function GetCheckedNodes(ByVal nodes As TreeNodeCollection, Optional ByVal ClearData As Boolean = True) As Integer
        Try
            ' The table is only cleared on the top-level call. If the delete fails, it is logged
            ' and the new rows are still added to whatever this user already had.
            If ClearData Then
                Dim cmd As SqlClient.SqlCommand
                ' Clear table
                Dim sqlStr As String = "DELETE FROM TEMP_SelectedNodes WHERE (UserID = " & gUserID & ")"
                cmd = New SqlClient.SqlCommand(sqlStr, PMdb.cnn)
                cmd.ExecuteNonQuery()
            End If
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "modGlobals GetCheckedNodes ClearData", eErrorLevel.Low)
        End Try

        Dim Node As SystemClasses.TreeNodeID
        Try
            ' If an error occurs partway through, the walk stops and the count so far is returned.
            For Each Node In nodes
                If Node.Checked = True Then
                    Dim clsTable As New clsColumnList("TEMP_SelectedNodes")
                    With clsTable
                        .AddFieldValue("UserID", gUserID)
                        .AddFieldValue("SelectedID", (Node.ID))
                        .AddFieldValue("SelectedText", (Node.Text))
                        ' The count only goes up for rows that ExecuteAppend reports as added, so
                        ' the result is the number of rows saved, not the number of ticked nodes.
                        If .ExecuteAppend(PMdb.cnn, "SelectedID") > 0 Then
                            GetCheckedNodes = GetCheckedNodes + 1
                        End If
                    End With
                End If
                If Node.Nodes.Count > 0 Then
                    ' Child calls pass False so rows saved higher up the tree are kept. Children
                    ' of unticked nodes are still searched, so a ticked child under an unticked
                    ' parent is saved.
                    GetCheckedNodes = GetCheckedNodes + GetCheckedNodes(Node.Nodes, False)
                End If
            Next
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "modGlobals GetCheckedNodes Get data", eErrorLevel.Low)
        End Try

    End Function

    Public Sub FillTempWeekNo()
        Dim sqlstr As String

        ' Clear any existing data
        sqlstr = "DELETE FROM TEMP_WeekNos WHERE (UserID = " & gUserID & ")"
        Dim cmd As New SqlClient.SqlCommand(sqlstr, PMdb.cnn)
        cmd.ExecuteNonQuery()


        ' One row is added for each possible week number, since an ISO year has at most 53 weeks.
        ' All rows start with Selected set to 0.
        For i As Integer = 1 To 53
            Dim clsTable As New clsColumnList("TEMP_WeekNos")
            With clsTable
                .AddFieldValue("UserID", gUserID)
                .AddFieldValue("WeekNo", i)
                .AddFieldValue("Selected", CInt(0))
                sqlstr = .BuildInsertCommand
                cmd = New SqlCommand(sqlstr, PMdb.cnn)
                cmd.ExecuteNonQuery()
            End With
        Next

    End Sub

    Public Function GetWeekStart(ByVal intWeek As Integer, ByVal intYear As Integer) As Date

        Try
            Dim cmd As SqlCommand
            Dim result As Object
            Dim sqlstr As String
            sqlstr = "SELECT dbo.FNC_ISOWeekStart (" & intWeek & "," & intYear & ")"
            cmd = New SqlCommand(sqlstr, PMdb.cnn)
            result = cmd.ExecuteScalar()
            ' When the database returns no date, the default Date value is returned. The same
            ' default is returned when an error is logged.
            If IsDate(result) Then
                GetWeekStart = CDate(result)
            Else
                GetWeekStart = Nothing
            End If
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "modGLobals GetWeekStart", eErrorLevel.Medium)
        End Try

    End Function
    Public Function GetWeekStartDate(ByVal pDate As DateTime) As DateTime
        Try
            'Return the start date based on the supplied input date
            Dim intWeek As Integer = GetWeekNo(pDate)
            Dim intYear As Integer

            ' ISO week 1 can start in late December and ISO week 52 or 53 can run into early January, so
            ' the ISO year is moved by one in those two cases before the start date is looked up.
            If intWeek = 1 And pDate.Month = 12 Then
                intYear = pDate.Year + 1
            ElseIf intWeek >= 52 And pDate.Month = 1 Then
                intYear = pDate.Year - 1
            Else
                intYear = pDate.Year
            End If
            Return GetWeekStart(intWeek, intYear)

        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "modGLobals GetWeekStartDate", eErrorLevel.Medium)
        End Try

    End Function
    Public Function GetWeekNo(ByVal pDate As DateTime) As Integer
        Try
            Dim cmd As SqlCommand
            Dim sqlstr As String = "SELECT dbo.FNC_ISOWeek (" & SQLDate(pDate, False) & ")"
            cmd = New SqlCommand(sqlstr, PMdb.cnn)
            Return CInt(cmd.ExecuteScalar())
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "PMClassLib modGlobals GetWeekNo", eErrorLevel.Low)
            ' On error this returns week 1 rather than failing, so a failed lookup cannot be told
            ' apart from a real week 1.
            Return 1
        End Try
    End Function
    Public Function GetISOYear(ByVal pDate As DateTime) As Integer
        Try
            Dim cmd As SqlCommand
            Dim sqlstr As String = "SELECT dbo.FNC_ISOYear (" & SQLDate(pDate, False) & ")"
            cmd = New SqlCommand(sqlstr, PMdb.cnn)
            Return CInt(cmd.ExecuteScalar())
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "PMClassLib modGlobals GetISOYear", eErrorLevel.Low)
            ' On error this falls back to the calendar year of today, not the year of pDate.
            Return Today.Year
        End Try
    End Function
  
    ''' <summary>
    ''' The caption keys run in the opposite order to the enum: Green uses Q_03 and Red uses Q_01.
    ''' Unknown, and any value outside 1 to 3, uses Q_04.
    ''' </summary>
    Public Function QAScoreText(iQAScore As eQAScore) As String
        Select Case iQAScore
            Case eQAScore.Green
                Return myCaptions.ReadCaption("Q_03")
            Case eQAScore.Amber
                Return myCaptions.ReadCaption("Q_02")
            Case eQAScore.Red
                Return myCaptions.ReadCaption("Q_01")
            Case Else
                Return myCaptions.ReadCaption("Q_04")
        End Select
    End Function
    ''' <summary>
    ''' Unknown and any value outside 1 to 3 are shown as Beige.
    ''' </summary>
    Public Function QAScoreColour(iQAScore As eQAScore) As System.Drawing.Color
        Select Case iQAScore
            Case eQAScore.Green
                Return Drawing.Color.LimeGreen
            Case eQAScore.Amber
                Return Drawing.Color.Orange
            Case eQAScore.Red
                Return Drawing.Color.Red
            Case Else
                Return Drawing.Color.Beige
        End Select
    End Function
  
    Public Sub FillComboSQL(ByVal cbo As RentaRio.FlatComboBox, ByVal SelectSQL As String, Optional ByVal bIncAllOption As Boolean = False, Optional ByVal SelID As Integer = 0)
        Dim cmd As New System.Data.SqlClient.SqlCommand(SelectSQL, PMdb.cnn)
        FillComboCmd(cbo, cmd, bIncAllOption, SelID)
    End Sub

    Public Sub FillComboCmd(ByVal cbo As RentaRio.FlatComboBox, ByVal cmd As System.Data.SqlClient.SqlCommand, Optional ByVal bIncAllOption As Boolean = False, Optional ByVal SelID As Integer = 0)
        Dim rdr As SqlClient.SqlDataReader = Nothing
        Dim ComboItem As RentaRio.FlatComboBoxItem
        Dim SelectedItem As RentaRio.FlatComboBoxItem = Nothing
        Try
            With cbo
                ' The query runs before the list is cleared, so if it fails the combo keeps its
                ' old items.
                rdr = cmd.ExecuteReader()
                ClearCombo(cbo, True)

                .BeginUpdate()
                If bIncAllOption Then
                    ComboItem = New RentaRio.FlatComboBoxItem(myCaptions.ReadCaption(CStr(31)), "", "", "", 0)
                    .Items.Add(ComboItem)
                End If

                Do While rdr.Read

                    ' With one column, every item gets ID 0 and SelID can never match. With two or
                    ' more columns, column 0 must convert to Integer and column 1 is the display
                    ' text.
                    If rdr.FieldCount = 1 Then
                        ComboItem = New RentaRio.FlatComboBoxItem(ConvString(rdr(0)), "", "", "", 0)
                    Else
                        ComboItem = New RentaRio.FlatComboBoxItem(ConvString(rdr(1)), "", "", "", CInt(rdr(0)))
                        ' No Exit is taken, so if several rows have this ID, the last one is
                        ' selected.
                        If rdr(0) = SelID Then
                            SelectedItem = ComboItem
                        End If
                    End If
                    .Items.Add(ComboItem)
                Loop

                .EndUpdate()
                rdr.Close()
                ' A matching SelID is selected first. If none matches, the "All" entry at index 0
                ' is selected when it was added. Otherwise nothing is selected.
                If Not SelectedItem Is Nothing Then
                    .SelectedItem = SelectedItem
                ElseIf bIncAllOption Then
                    If .Items.Count > 0 Then
                        .SelectedIndex = 0
                    End If
                End If

            End With
            Return

        Catch sqlex As SqlException
            ErrLog.WriteToErrLog(sqlex, "PMClassLib.modGlobals FillComboSQL SqlException", eErrorLevel.Low)

        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "PMClassLib.modGlobals FillComboSQL", eErrorLevel.Low)

        Finally
            ' The reader is closed on every exit. An open reader on the shared connection would
            ' block the next command run on it.
            If Not rdr Is Nothing Then
                If rdr.IsClosed = False Then rdr.Close()
            End If

            cbo.EndUpdate()
            Hourglass(False)
        End Try

    End Sub

    Public Sub SelectComboItem(ByVal cbo As RentaRio.FlatComboBox, ByVal pSelectedID As Integer, Optional pResetNotFound As Boolean = True)
        'Return with selected ID in combo if found

        Dim ComboItem As RentaRio.FlatComboBoxItem
        Try
            If pResetNotFound Then
                ' With pResetNotFound True, the selection is cleared first, so if no item matches,
                ' nothing is left selected. With False, the previous selection stays. The first
                ' matching item wins.
                ClearCombo(cbo)
            End If

            For Each ComboItem In cbo.Items
                If ComboItem.ID = pSelectedID Then
                    cbo.SelectedItem = ComboItem
                    Exit For
                End If
            Next

        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "modGlobals SelectComboItem", eErrorLevel.Low)
        End Try

    End Sub

    ''' <summary>
    ''' Unlike FillComboCmd, this does not clear the list, so new items are added after any that are
    ''' already there.
    ''' </summary>
    Public Sub FillWinComboSQL(ByVal cbo As System.Windows.Forms.ComboBox, ByVal SelectSQL As String, Optional ByVal bIncAllOption As Boolean = False, Optional ByVal SelID As Integer = 0)
        Dim rdr As SqlClient.SqlDataReader = Nothing
        Dim ComboItem As SystemClasses.ComboBoxItem
        Dim SelectedItem As SystemClasses.ComboBoxItem = Nothing
        Try
            Dim cmd As New System.Data.SqlClient.SqlCommand(SelectSQL, PMdb.cnn)
            rdr = cmd.ExecuteReader()

            With cbo
                .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                .AutoCompleteSource = AutoCompleteSource.ListItems
                .BeginUpdate()
                If bIncAllOption Then
                    ComboItem = New SystemClasses.ComboBoxItem(myCaptions.ReadCaption(CStr(31)), 0)
                    .Items.Add(ComboItem)
                End If

                Do While rdr.Read
                    If rdr.FieldCount = 1 Then
                        ComboItem = New SystemClasses.ComboBoxItem(CStr(rdr(0)), 0)
                    Else
                        ComboItem = New SystemClasses.ComboBoxItem(CStr(rdr(1)), CInt(rdr(0)))
                        ' As in FillComboCmd, the last row with a matching ID is the one selected.
                        If rdr(0) = SelID Then
                            SelectedItem = ComboItem
                        End If
                    End If
                    .Items.Add(ComboItem)
                Loop

                .EndUpdate()
                rdr.Close()
                If Not SelectedItem Is Nothing Then
                    .SelectedItem = SelectedItem
                ElseIf bIncAllOption Then
                    If .Items.Count > 0 Then
                        .SelectedIndex = 0
                    End If
                End If

            End With
            Return

        Catch sqlex As SqlException
            ErrLog.WriteToErrLog(sqlex, "PMClassLib.modGlobals FillWinComboSQL SqlException", eErrorLevel.Low)

        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "PMClassLib.modGlobals FillWinComboSQL", eErrorLevel.Low)

        Finally
            If Not rdr Is Nothing Then
                If rdr.IsClosed = False Then rdr.Close()
            End If

            Hourglass(False)
        End Try

    End Sub

    Public Sub FillStockCodeCombo(ByVal cbo As RentaRio.FlatComboBox, Optional ByVal bIncAllOption As Boolean = False, Optional ByVal pStockTypeID As Integer = 1)

        Try
            'Populate a flat combobox with stock codes
            Dim SelectSQL As String
            ' A pStockTypeID of 0 lists every stock type. The item matching gStockCodeID is
            ' selected if it is found.
            If pStockTypeID = 0 Then
                SelectSQL = "SELECT StockCodeID, DisplayText FROM VW_StockCode ORDER BY DisplayText"
            Else
                SelectSQL = "SELECT StockCodeID, DisplayText FROM VW_StockCode WHERE (StockTypeID = " & pStockTypeID & ") ORDER BY DisplayText"
            End If

            FillComboSQL(cbo, SelectSQL, bIncAllOption, gStockCodeID)

        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "PMClassLib.modGlobals FillStockCodeCombo", eErrorLevel.Low)
        End Try
    End Sub
    Public Sub FillSupplierCombo(ByVal cbo As RentaRio.FlatComboBox, Optional ByVal bIncAllOption As Boolean = False, Optional ByVal SupplierTypeID As Integer = 1)

        Try
            'Populate a flat combobox with suppliers
            Dim SelectSQL As String
            Dim strWhere As String = ""
            ' Hidden suppliers are always left out. A SupplierTypeID of 0 or less lists every
            ' type.
            If SupplierTypeID > 0 Then
                strWhere = " AND SupplierTypeID = " & SupplierTypeID
            End If

            SelectSQL = "SELECT SupplierID, DisplayText FROM VW_Supplier WHERE (Hide = 0" & strWhere & ") ORDER BY DisplayText"

            FillComboSQL(cbo, SelectSQL, bIncAllOption, gSupplierID)

        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "PMClassLib.modGlobals FillSupplierCombo", eErrorLevel.Low)
        End Try
    End Sub
   
    Public Sub FillCustomerCombo(ByVal cbo As RentaRio.FlatComboBox, Optional ByVal bParentOnly As Boolean = False, Optional ByVal bIncAllOption As Boolean = False)

        Try
            ' Show customers
            Dim SelectSQL As String
            ' The list is ordered by CustomerName although DisplayText is shown, and no customer
            ' is selected.
            If bParentOnly Then
                SelectSQL = "SELECT CustomerID, DisplayText FROM VW_Customer WHERE (ParentCustomerID IS NULL) ORDER BY CustomerName"
            Else
                SelectSQL = "SELECT CustomerID, DisplayText FROM VW_Customer ORDER BY CustomerName"
            End If

            FillComboSQL(cbo, SelectSQL, bIncAllOption)
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "PMClassLib.modGlobals FillCustomerCombo", eErrorLevel.Low)
        End Try

    End Sub

    Public Function OpenDataTable(ByVal cmd As SqlClient.SqlCommand) As DataTable
        ' Return datatable based on SQL command
        ' Developers responsibility to dispose of the dataset when they are
        ' done with it.
        Try
            Dim da As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmd)
            Dim ds As DataSet = New DataSet()
            da.Fill(ds)
            ' Only the first result table is returned. Nothing is returned when there is no table
            ' or when an error is logged.
            If ds.Tables.Count > 0 Then
                Return ds.Tables(0)
            End If
        Catch sqlex As SqlException
            ErrLog.WriteToErrLog(sqlex, "PMClassLib.modGlobals OpenDataTable SqlException", eErrorLevel.Low)

        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "PMClassLib.modGlobals OpenDataTable", eErrorLevel.Low)

        End Try
    End Function
    Public Function OpenDataSet(ByVal cmd As SqlClient.SqlCommand) As DataSet
        Try
            Dim da As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmd)
            Dim ds As DataSet = New DataSet()
            da.Fill(ds)
            ' Nothing is returned when the command gives no result set or an error is logged.
            If ds.Tables.Count > 0 Then
                Return ds
            Else
                Return Nothing
            End If

        Catch sqlex As SqlException
            ErrLog.WriteToErrLog(sqlex, "PMClassLib.modGlobals OpenDataSet SqlException", eErrorLevel.Low)

        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "PMClassLib.modGlobals OpenDataSet", eErrorLevel.Low)

        End Try
    End Function

    Public Function GetUserDomain() As String
        If TypeOf My.User.CurrentPrincipal Is System.Security.Principal.WindowsPrincipal Then
            Dim strAry() As String
            strAry = Split(My.User.Name, "\")
            GetUserDomain = strAry(0)

        Else
            GetUserDomain = ""

        End If

    End Function

    Public Function ConvString(ByVal Obj As Object) As String
        ' Convert a object to a string dealing with dbnull and nothing
        Try
            ' A value that cannot be converted gives "" without being logged.
            If Obj Is DBNull.Value Then
                Return ""
            ElseIf Obj Is Nothing Then
                Return ""
            Else
                Return CStr(Obj)
            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Public Sub ClearCombo(ByVal cbo As RentaRio.FlatComboBox, Optional ByVal ClearList As Boolean = False)
        'Clear the flat combo box 
        With cbo
            .BeginUpdate()
            .SelectedIndex = -1
            .Text = ""
            ' With ClearList False, only the text and selection are cleared and the items are
            ' kept.
            If ClearList Then
                .Items.Clear()
            End If
            .EndUpdate()
        End With

    End Sub

    Public Sub ClearControls(ByVal ctrlParent As Control)
        Dim ctl As Control
        For Each ctl In ctrlParent.Controls
            ' Only controls with a Tag set are reset. Children are still searched whatever the
            ' parent's Tag is. Date pickers are set to today rather than left blank.
            If Not ctl.Tag Is Nothing Then
                If TypeOf (ctl) Is TextBox Then
                    ctl.Text = ""
                ElseIf TypeOf (ctl) Is RentaRio.FlatComboBox Then
                    With DirectCast(ctl, RentaRio.FlatComboBox)
                        .Text = ""
                        .SelectedIndex = -1
                    End With
                ElseIf TypeOf (ctl) Is DateTimePicker Then
                    With DirectCast(ctl, DateTimePicker)
                        .Value = Date.Today
                    End With
                ElseIf TypeOf (ctl) Is CheckBox Then
                    With DirectCast(ctl, CheckBox)
                        .Checked = False
                    End With
                End If
            End If
            If ctl.HasChildren Then
                Call ClearControls(ctl)
            End If
        Next
    End Sub

    Public Function GetWeightFromScalesJadever(ByVal ScaleCOMPort As String) As Single
        'Return a single with the value of the last receipt from the scales
        GetWeightFromScalesJadever = 0

        Dim sp As New System.IO.Ports.SerialPort

        Try
            Dim sData As String = ""
            Dim decimalPointInStringHere As Integer = 0
            Dim decimalPointInStringAfter As Integer = 0
            Dim decPointChar As String
            Dim groupChar As String
            Dim iCount As Integer = 0

            'check to make sure you're getting the correct culture specified decimal point character
            decPointChar = gCurrentCulture.NumberFormat.NumberDecimalSeparator
            groupChar = gCurrentCulture.NumberFormat.NumberGroupSeparator

            With sp
                If Not .IsOpen() Then
                    ' set up communication settings
                    .PortName = ScaleCOMPort
                    .BaudRate = 9600 ' typically this is 9600

                    ' This scale uses 7 data bits with even parity and ASCII text. The other two
                    ' readers use 8 data bits with no parity.
                    .Parity = System.IO.Ports.Parity.Even
                    .DataBits = 7
                    .StopBits = System.IO.Ports.StopBits.One
                    .Encoding = System.Text.Encoding.ASCII

                    .ReadBufferSize = 1024
                    .DtrEnable = True    ' important or else port won't open correctly
                    .ReadTimeout = 100   ' depending on the speed of your devices readable output
                    '                     increase or decrease this setting.  If it's a high
                    '     speed machine that spews out results fast you can decrease this

                    ' amount (normally set at 300)
                    .NewLine = Chr(2)   ' how will the incoming data be broken up to be 'read'
                    ' 13 = carriage return (Chr(13)) and line feed (Chr(10)
                    '.ReadLine is based on what ever character you put into .NewLine
                    .Open()             ' open up the communications port
                End If
            End With

            ' With a 100 ms timeout, a scale that sends nothing makes the first ReadLine throw.
            ' The loop stops once more than 100 characters are held or after 50001 reads.
            Try
                Do
                    iCount = iCount + 1
                    sData = sData & sp.ReadLine()
                Loop Until (Len(sData) > 100) Or (iCount > 50000)
            Catch exRead As Exception
                ' read line will error if it can't find a line to read,
                'so assume there is no data to read and just continue
                ErrLog.WriteToErrLog(exRead, "GetWeightFromScales.ReadLine", eErrorLevel.Medium)
                GetWeightFromScalesJadever = -1
            End Try

            ' need to return sdata to a value of $0.00 only grab the value and not the caption

            If sData <> "" Then
                ' The scale sends readings in a stream, so the first reading may be cut off. The
                ' value between the spaces around the second decimal point (or the only one) is used. Example: "1.25
                ' kg 2.50 kg " gives "2.50". If there is no decimal point, the raw text goes to
                ' NullToZero, and any text that is not a number becomes 0.
                If InStr(1, sData, ".") > 0 Then
                    'find the first decimal point in the string received from the scales
                    decimalPointInStringHere = InStr(1, sData, ".")
                    'find the next decimal point in the string
                    If InStr(decimalPointInStringHere + 1, sData, ".") > 0 Then decimalPointInStringHere = InStr(decimalPointInStringHere + 1, sData, ".")
                    'find the first space before that decimal
                    decimalPointInStringHere = InStrRev(sData, " ", decimalPointInStringHere)
                    'find the first space after it
                    decimalPointInStringAfter = InStr(decimalPointInStringHere + 1, sData, " ")
                    'set the sData variable to the value between those two spaces (which should be the value)
                    sData = Trim(Mid(sData, decimalPointInStringHere + 1, decimalPointInStringAfter - decimalPointInStringHere - 1))
                    ' The scale always sends "." as the decimal point. Swapping it for the culture
                    ' separator lets CSng parse the value in cultures that use a comma.
                    sData = Replace(sData, ".", decPointChar)
                End If

                ' Any text read before a timeout is still parsed here, so the -1 set by the failed
                ' read only stands when nothing at all arrived.
                GetWeightFromScalesJadever = NullToZero(sData)
            End If

        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "GetWeightFromScales", eErrorLevel.Medium)
            Return -1
        Finally
            If sp.IsOpen Then sp.Close()
            sp.Dispose()
        End Try

    End Function
    Public Function GetWeightFromScales(ByVal ScaleCOMPort As String) As Single
        'Return a single with the value of the last receipt from the scales
        GetWeightFromScales = 0
        ' default comm settings for this particular scale
        ');N81B ; N = none parity, 8 = 8 bits, 1 = 1 stop bit, B = 9600 baud

        Dim sp As New System.IO.Ports.SerialPort

        Try
            Dim sData As String = ""
            Dim decimalPointInStringHere As Integer = 0
            Dim decimalPointInStringAfter As Integer = 0
            Dim decPointChar As String
            Dim groupChar As String
            Dim iCount As Integer = 0

            'check to make sure you're getting the correct culture specified decimal point character
            decPointChar = gCurrentCulture.NumberFormat.NumberDecimalSeparator
            groupChar = gCurrentCulture.NumberFormat.NumberGroupSeparator

            With sp
                If Not .IsOpen() Then
                    ' set up communication settings
                    .PortName = ScaleCOMPort
                    .BaudRate = 9600 ' typically this is 9600
                    .Parity = System.IO.Ports.Parity.None
                    .DataBits = 8
                    .StopBits = System.IO.Ports.StopBits.One
                    .ReadBufferSize = 1024
                    .DtrEnable = True    ' important or else port won't open correctly
                    .ReadTimeout = 100   ' depending on the speed of your devices readable output
                    '                     increase or decrease this setting.  If it's a high
                    '     speed machine that spews out results fast you can decrease this

                    ' amount (normally set at 300)
                    .NewLine = Chr(2)   ' how will the incoming data be broken up to be 'read'
                    ' 13 = carriage return (Chr(13)) and line feed (Chr(10)
                    '.ReadLine is based on what ever character you put into .NewLine
                    .Open()             ' open up the communications port
                End If
            End With

            Try
                Do
                    iCount = iCount + 1
                    sData = sData & sp.ReadLine()
                Loop Until (Len(sData) > 100) Or (iCount > 50000)
            Catch exRead As Exception
                ' read line will error if it can't find a line to read,
                'so assume there is no data to read and just continue
                ErrLog.WriteToErrLog(exRead, "GetWeightFromScales.ReadLine", eErrorLevel.Medium)
                GetWeightFromScales = -1
            End Try

            ' need to return sdata to a value of $0.00 only grab the value and not the caption

            If sData <> "" Then
                ' Same parsing rule as the Jadever reader: the number between the spaces around
                ' the second decimal point (or the only one) is used, so "1.25 kg 2.50 kg " gives 2.50.
                If InStr(1, sData, ".") > 0 Then
                    'find the first decimal point in the string received from the scales
                    decimalPointInStringHere = InStr(1, sData, ".")
                    'find the next decimal point in the string
                    If InStr(decimalPointInStringHere + 1, sData, ".") > 0 Then decimalPointInStringHere = InStr(decimalPointInStringHere + 1, sData, ".")
                    'find the first space before that decimal
                    decimalPointInStringHere = InStrRev(sData, " ", decimalPointInStringHere)
                    'find the first space after it
                    decimalPointInStringAfter = InStr(decimalPointInStringHere + 1, sData, " ")
                    'set the sData variable to the value between those two spaces (which should be the value)
                    sData = Trim(Mid(sData, decimalPointInStringHere + 1, decimalPointInStringAfter - decimalPointInStringHere - 1))
                    sData = Replace(sData, ".", decPointChar)
                End If

                ' As in the Jadever reader, -1 only stands when no text was read before the
                ' timeout. Any text that was read replaces it here.
                GetWeightFromScales = NullToZero(sData)
            End If

        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "GetWeightFromScales", eErrorLevel.Medium)
            Return -1
        Finally
            If sp.IsOpen Then sp.Close()
            sp.Dispose()
        End Try

    End Function
    Public Function GetWeightFromScalesAveryWT(ByVal ScaleCOMPort As String) As Single
        GetWeightFromScalesAveryWT = 0

        Dim sp As New System.IO.Ports.SerialPort
        Dim i As Integer

        Try
            Dim sData As String
            Dim decimalPointInStringHere As Integer
            Dim decimalPointInStringAfter As Integer
            Dim decPointChar As String

            With sp
                If .IsOpen Then .Close()

                If Not .IsOpen() Then
                    ' set up communication settings
                    .PortName = ScaleCOMPort
                    .BaudRate = 9600 ' typically this is 9600
                    .Parity = System.IO.Ports.Parity.None
                    .DataBits = 8
                    .StopBits = System.IO.Ports.StopBits.One
                    .ReadBufferSize = 1024
                    .DtrEnable = True    ' important or else port won't open correctly
                    .ReadTimeout = 1000   ' depending on the speed of your devices readable output
                    '                     increase or decrease this setting.  If it's a high
                    '     speed machine that spews out results fast you can decrease this

                    ' amount (normally set at 300)
                    .NewLine = Chr(2)   ' how will the incoming data be broken up to be 'read'
                    ' 13 = carriage return (Chr(13)) and line feed (Chr(10)
                    '.ReadLine is based on what ever character you put into .NewLine

                    .Open()             ' open up the communications port
                End If
            End With

            sData = ""

            ' This loop has no inner Try, so a read timeout here goes straight to the outer
            ' handler and the function returns -1. The loop stops once more than 2 characters are
            ' held or after 101 reads.
            Do
                i = i + 1
                sData = sData & sp.ReadLine()
            Loop Until (Len(sData) > 2) Or (i > 100)

            ' need to return sdata to a value of $0.00 only grab the value and not the caption
            decPointChar = System.Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator.ToString()
            ' The separator comes from the thread's current culture here, while the other two
            ' readers use gCurrentCulture.
            If sData <> "" Then
                If InStr(1, sData, ".") > 0 Then
                    ' Walks back from the first decimal point over numeric characters to find
                    ' where the number starts. The result keeps those digits plus exactly one
                    ' digit after the point. Example: "ST 12.35kg" gives "12.3".
                    decimalPointInStringHere = InStr(1, sData, ".")
                    decimalPointInStringAfter = decimalPointInStringHere + 1
                    i = decimalPointInStringHere - 1
                    Do
                        i = i - 1
                        If i < 0 Then Exit Do
                    Loop While IsNumeric(sData.Substring(i, 1)) = True
                    decimalPointInStringHere = i + 1
                    sData = sData.Substring(decimalPointInStringHere, decimalPointInStringAfter - decimalPointInStringHere)
                    sData = Replace(sData, ".", decPointChar)
                End If

                Return NullToZero(sData)

            Else
                Return 0
            End If

        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "GetWeightFromScalesAveryWT", eErrorLevel.Medium)
            Return -1
        Finally
            If sp.IsOpen Then sp.Close()
            sp.Dispose()
        End Try

    End Function

    Public Function AddNotification(ByVal pFrom As String, ByVal pTo As String, ByVal pSubject As String, ByVal pMessage As String, Optional pAttachFile As String = Nothing) As Boolean
        ' The attachment is written with parameters. The row itself is saved through
        ' clsColumnList.
        Try
            AddNotification = False
            Dim clsTable As clsColumnList
            Dim iReadID As Integer
            Dim Content As Byte()
            Dim cmd As SqlClient.SqlCommand

            ' The connection must already be open. If it is not, nothing is written and the
            ' function returns False.
            If PMdb.cnn.State = ConnectionState.Open Then
                clsTable = New clsColumnList("PM_Notification")
                With clsTable
                    .AddFieldValue("SendFrom", pFrom)
                    .AddFieldValue("SendTo", pTo)
                    .AddFieldValue("Subject", pSubject)
                    .AddFieldValue("MessageBody", pMessage)

                    iReadID = .ExecuteAppend(PMdb.cnn, "NotificationID")
                    If iReadID > 0 Then
                        ' True is set as soon as the row exists. If the attachment step fails
                        ' after this, the error is logged and the function still returns True.
                        AddNotification = True
                        ' File.Exists returns False for Nothing or a missing path, so when no file
                        ' is given the notification is saved without an attachment.
                        If IO.File.Exists(pAttachFile) Then
                            ' Add attachment
                            Dim fsUpload As IO.FileInfo = New IO.FileInfo(pAttachFile)

                            ' The whole file is held in memory. CInt limits the length to the
                            ' Int32 range, and a larger file throws here, which is logged after
                            ' the row is already saved.
                            Content = New Byte(CInt(fsUpload.Length) - 1) {}
                            With fsUpload.OpenRead()
                                .Read(Content, 0, Content.Length)
                                .Close()
                            End With
                            Dim sqlstr As String = "UPDATE PM_Notification SET AttachmentTitle = @FileName, Attachment = @FileContent WHERE (NotificationID = @NotificationID)"
                            cmd = New SqlClient.SqlCommand(sqlstr, PMdb.cnn)
                            cmd.Parameters.AddWithValue("@NotificationID", iReadID)
                            ' Only the file name is stored, not the folder path.
                            cmd.Parameters.AddWithValue("@FileName", fsUpload.Name)
                            cmd.Parameters.AddWithValue("@FileContent", Content)
                            cmd.ExecuteNonQuery()


                        End If
                    End If
                End With
            End If

        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "AddNotification", eErrorLevel.Medium)

        End Try
    End Function
    Public Function RoundEx(ByVal Value As Double) As Single
        ' This truncates down to 2 decimals rather than rounding. Example: 2.679 gives 2.67, and
        ' -2.671 gives -2.68.
        Return System.Convert.ToSingle(System.Math.Floor(System.Convert.ToDecimal(Value) * 100) / 100)
    End Function

    Public Function CountInString(ByVal pString As String, ByVal pSearch As String) As Integer
        If pString.Length = 0 Then Return 0
        If pSearch.Length = 0 Then Return 0
        Dim i As Integer = 0
        ' Matches that overlap are each counted: "aaaa" searched for "aa" gives 3. If the search
        ' text is longer than the string, the loop does not run and 0 is returned.
        For x As Integer = 0 To pString.Length - pSearch.Length
            If pString.Substring(x, pSearch.Length) = pSearch Then
                i = i + 1
            End If
        Next
        Return i
    End Function

End Module
