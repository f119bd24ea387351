''' <summary>
''' Shared state and helpers for the whole analyser: the captions reader, the settings object, a
''' scratch SQL string and the application folder. InitialiseClass must run before anything relies
''' on them, since WriteToErrLog and AppSettings both build file paths from AppPath and AppSettings
''' may prompt with a caption. The other routines are independent helpers for grid styling, the wait
''' cursor, error logging, date masks, SQL date literals, null tests and Excel column letters.
''' </summary>
Module ClassGlobals

    Public blnInitialised As Boolean = False
    Public myCaptions As clsCaptions
    Public mySettings As AppSettings
    Public myDBCaptions As clsCaptions
    Public gMultiSelect As New MultiSelect
    Public SQL As String
    Public AppPath As String


    Public Sub InitialiseClass()
        ' The flag is set only after every step succeeds, so a failed start leaves it False and a
        ' later call tries again.
        If blnInitialised Then Exit Sub

        Try
            ' A fixed title first gives the error box below a caption even if the resources fail;
            ' caption 1 then replaces it.
            MyApp = "RentaRio Data Analyser"
            AppPath = System.Reflection.Assembly.GetExecutingAssembly.Location
            ' Keeps the folder with its trailing backslash, so file names can be appended
            ' directly. For example "...\bin\Analyser.dll" gives "...\bin\" (the system's own
            ' separator, so a "/" path under Mono keeps its folder too).
            AppPath = Mid(AppPath, 1, InStrRev(AppPath, IO.Path.DirectorySeparatorChar))

            myCaptions = New clsCaptions
            MyApp = myCaptions.ReadCaption("1")
            ' Must follow AppPath and myCaptions, because the settings constructor builds its path
            ' from AppPath and may show a caption.
            mySettings = New AppSettings
            blnInitialised = True
        Catch ex As Exception
            MsgBox("Error initialising Data Analyser!", MsgBoxStyle.Critical, MyApp)
            WriteToErrLog(ex, "DataAnalyser ClassGlobals InitialiseClass")
        End Try
    End Sub

    Public Sub FormatGrid(ByVal flex As C1.Win.C1FlexGrid.C1FlexGrid, ByVal blnCanEdit As Boolean, _
                          ByVal blnCanAdd As Boolean, Optional ByVal AlternateBackColor As Boolean = True)
        With flex
            .AllowEditing = blnCanEdit
            .AllowAddNew = blnCanAdd
            .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
            .VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
            .KeyActionTab = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcrossOut

            If blnCanEdit Then
                .SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Cell
            Else
                'make the cursor really obvious
                .SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
                .Styles.Focus.BackColor = Color.MidnightBlue
                .Styles.Focus.ForeColor = SystemColors.HighlightText
            End If

            If AlternateBackColor Then
                .Styles.Alternate.BackColor = Color.FromArgb(&HD8, &HE7, &HFC)
            End If
            'format the empty area of the grid
            If blnCanAdd Then
                .Styles.EmptyArea.BackColor = SystemColors.AppWorkspace
            Else
                .Styles.EmptyArea.BackColor = SystemColors.Control
            End If
            'bold headers
            Dim ft As Single = .Font.Size
            .Styles.Fixed.Font = New Font("Verdana", ft, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
            .Styles.Highlight.BackColor = Color.MidnightBlue

            .ShowThemedHeaders = C1.Win.C1FlexGrid.ShowThemedHeadersEnum.Both
        End With

    End Sub

    Public Sub Hourglass(ByVal bShow As Boolean)

        If bShow Then
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Else
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End If

    End Sub

    ''' <summary>
    ''' Appends one tab-separated line of time, source, message and stack trace per call, creating
    ''' the file if absent.
    ''' </summary>
    Public Sub WriteToErrLog(ByVal err As Exception, ByVal sSource As String)
        Dim sFile As String = AppPath & "ErrorLog.log"
        Dim oWriter As IO.StreamWriter

        'open the file
        oWriter = New IO.StreamWriter(sFile, True)
        oWriter.WriteLine(Now.ToString & vbTab & sSource & vbTab & err.Message & vbTab & err.StackTrace)
        oWriter.Close()
    End Sub

    ''' <summary>
    ''' Widens one-letter day or month fields to two digits: M/d/yyyy becomes M/##/yyyy, then
    ''' ##/##/yyyy, then ##/##/####; dd/MM/yyyy gives the same mask.
    ''' </summary>
    Public Function DateMask() As String
        'get a date mask in the current regional format

        Dim sMask As String

        sMask = System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortDatePattern
        If CountInString(sMask, "d") = 1 Then
            sMask = Replace(sMask, "d", "##")
        Else
            sMask = Replace(sMask, "d", "#")
        End If
        If CountInString(sMask, "M") = 1 Then
            sMask = Replace(sMask, "M", "##")
        Else
            sMask = Replace(sMask, "M", "#")
        End If

        'There is no such thing as a 1-digit year, is there ?
        sMask = Replace(sMask, "y", "#")

        Return sMask

    End Function

    ''' <summary>
    ''' Tests every start position, so overlapping matches count (aa occurs twice in aaa); a search
    ''' longer than the string gives 0.
    ''' </summary>
    Public Function CountInString(ByVal pString As String, ByVal pSearch As String) As Integer

        'see how many times, pSearch exists, and is repeated in the string
        Dim n As Integer, lReturn As Integer
        lReturn = 0
        If pString.Length = 0 Then Return 0
        If pSearch.Length = 0 Then Return 0
        For n = 0 To pString.Length - pSearch.Length
            If pString.Substring(n, pSearch.Length) = pSearch Then
                lReturn = lReturn + 1
            End If
        Next
        Return lReturn

    End Function

    ''' <summary>
    ''' Uses a 24-hour time and drops fractions of a second: 16 Dec 1980 at 3:05:09 PM gives
    ''' CONVERT(DATETIME, '1980-12-16 15:05:09', 102).
    ''' </summary>
    Public Function SQLDate(ByVal ConvertDate As Date) As String

        'convert the date into ANSI SQL standard format e.g.
        '	CONVERT(DATETIME, '1980-12-16 00:00:00', 102) 

        SQLDate = "CONVERT(DATETIME, '" & Format(ConvertDate.Year, "0000") _
                                & "-" & Format(ConvertDate.Month, "00") _
                                & "-" & Format(ConvertDate.Day, "00") _
                                & " " & Format(ConvertDate.Hour, "00") _
                                & ":" & Format(ConvertDate.Minute, "00") _
                                & ":" & Format(ConvertDate.Second, "00") _
                                & "', 102)"

    End Function

    ''' <summary>
    ''' An empty string counts as null but 0 does not; an error during the checks returns False.
    ''' </summary>
    Public Function IsNull(ByVal val As Object) As Boolean

        On Error GoTo L0

        'is this value null?
        If val Is Nothing Then Return True
        'hack for the reckless
        If val.Equals(DBNull.Value) Then Return True
        If val.ToString = "" Then Return True

        'nope
        Return False
L0:
        Return False

    End Function

    ''' <summary>
    ''' Both 0 and 1 give A, 26 gives Z and 27 to 52 give AA to AZ; anything above 52 gives an empty
    ''' string.
    ''' </summary>
    Public Function GetExcelColName(ByVal ColNumber As Long) As String

        Dim sReturn As String = ""

        'converts 1 to A etc.
        If ColNumber = 0 Then
            sReturn = "A"
        ElseIf ColNumber <= 26 Then
            sReturn = Mid("ABCDEFGHIJKLMNOPQRSTUVWXYZ", ColNumber, 1)
        ElseIf ColNumber > 26 And ColNumber <= 52 Then
            'continue the loop for AA,AB,AC etc.
            ColNumber = (ColNumber - 26) * 2
            'alternating As and Bs
            sReturn = Mid("AAABACADAEAFAGAHAIAJAKALAMANAOAPAQARASATAUAVAWAXAYAZ", ColNumber - 1, 2)
        End If


        Return sReturn

    End Function


End Module
