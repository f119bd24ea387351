' Builds culture-dependent date, time and number format strings and '#'-based input masks, and
' turns numbers into text SQL can read. SetCurrentCulture stores the culture in gCurrentCulture,
' and most of the other functions read that value. As a result, the masks and formats always
' follow whatever culture was stored last. The mask functions rewrite the culture's short date and
' time patterns letter by letter. The format functions return .NET format strings.
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports System.Windows.Forms


Public Module LocalizationFunctions


#Region " Structures "

#End Region

#Region " Enumerations "

#End Region

#Region " Variables "

#End Region

#Region " Date & Time Formatting "

    ''' <summary>
    ''' With a culture name, a new CultureInfo is built. Otherwise the thread's current culture is
    ''' reused. Either way, only the UI culture is changed. An invalid name throws; the error is
    ''' caught and logged, and both gCurrentCulture and the UI culture are left as they were.
    ''' </summary>
    Public Sub SetCurrentCulture(Optional ByVal strOverrideCulture As String = "")

        Try
            If strOverrideCulture <> "" Then
                gCurrentCulture = New Globalization.CultureInfo(strOverrideCulture)
            Else
                gCurrentCulture = System.Threading.Thread.CurrentThread.CurrentCulture
            End If
            System.Threading.Thread.CurrentThread.CurrentUICulture = gCurrentCulture
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "PMClassLib.modGlobals SetCurrentCulture", eErrorLevel.Medium, "", False)
        End Try

    End Sub

    ''' <summary>
    ''' Day and month always become two '#' digits. For example, "dd.MM.yyyy" becomes "##.##.####",
    ''' because each letter is replaced one for one. The single-digit pattern "d.M.yyyy" gives the
    ''' same mask, because a lone "d" or "M" becomes "##". Each "y" becomes one '#'.
    ''' </summary>
    Public Function DateMask() As String

        Dim str As String = gCurrentCulture.DateTimeFormat.ShortDatePattern

        'Fix for de-DE date format
        If CountInString(str, "d") = 1 Then
            str = Replace(str, "d", "##", 1, , CompareMethod.Binary)
        Else
            str = Replace(str, "d", "#", 1, , CompareMethod.Binary)
        End If
        If CountInString(str, "M") = 1 Then
            str = Replace(str, "M", "##", 1, , CompareMethod.Binary)
        Else
            str = Replace(str, "M", "#", 1, , CompareMethod.Binary)
        End If
        str = Replace(str, "y", "#", 1, , CompareMethod.Binary)

        Return str

    End Function

    Public Function TimeMask() As String

        Dim str As String = gCurrentCulture.DateTimeFormat.ShortTimePattern

        ' Twelve-hour "h" is turned into "H" first so both clock styles mask alike. For example,
        ' "h:mm tt" gives "##:## ", with the space before the designator kept.
        str = Replace(str, "h", "H", 1, , CompareMethod.Binary)
        If CountInString(str, "H") = 1 Then
            str = Replace(str, "H", "##", 1, , CompareMethod.Binary)
        Else
            str = Replace(str, "H", "#", 1, , CompareMethod.Binary)
        End If
        str = Replace(str, "m", "#", 1, , CompareMethod.Binary)
        str = Replace(str, "t", "", 1, , CompareMethod.Binary)

        Return str

    End Function

    ''' <summary>
    ''' Joins the date mask and the time mask with a space. For a 12-hour pattern the time part
    ''' keeps its trailing space, so "M/d/yyyy" with "h:mm tt" gives "##/##/#### ##:## ".
    ''' </summary>
    Public Function DateTimeMask() As String

        Return DateMask() & " " & TimeMask()

    End Function

    Public Function ShortDateFormat() As String

        Return gCurrentCulture.DateTimeFormat.ShortDatePattern

    End Function

    Public Function DateTimeFormat() As String

        Return ShortDateFormat() & " " & TimeFormat()

    End Function

    ''' <summary>
    ''' Converts the short time pattern to a 24-hour format. For example, "h:mm tt" becomes "H:mm "
    ''' and then "HH:mm ", with the space kept. A pattern already in "HH:mm" form passes through
    ''' unchanged.
    ''' </summary>
    Public Function TimeFormat() As String

        Dim str As String = gCurrentCulture.DateTimeFormat.ShortTimePattern

        str = Replace(str, "h", "H", 1, , CompareMethod.Binary)
        If CountInString(str, "H") = 1 Then
            str = Replace(str, "H", "HH", 1, , CompareMethod.Binary)
        End If
        str = Replace(str, "t", "", 1, , CompareMethod.Binary)

        Return str

    End Function

    ''' <summary>
    ''' Passing -1 means the culture's default decimal digits are used. Zero or any other value
    ''' below 1 gives no decimal part. For example, 2 gives "#,##0.00". Here the "," and "." are
    ''' custom-format placeholders, so the real separators come from the culture when the string is
    ''' applied.
    ''' </summary>
    Public Function NumberFormat(Optional ByVal intDecimalPlaces As Integer = -1) As String

        Dim str As String = "#,##0"
        If intDecimalPlaces = -1 Then intDecimalPlaces = gCurrentCulture.NumberFormat.NumberDecimalDigits
        If intDecimalPlaces > 0 Then
            str = str & "."
            For i As Integer = 1 To intDecimalPlaces
                str = str & "0"
            Next
        End If

        Return str

    End Function

    ''' <summary>
    ''' DateSerial drops the time of day, and 23:59:59 is then added. For example, 5 March 14:20
    ''' becomes 5 March 23:59:59. StartOfDate below returns midnight of the same day.
    ''' </summary>
    Public Function EndOfDate(ByVal pDate As Date) As Date

        Dim dt As Date = DateSerial(pDate.Year, pDate.Month, pDate.Day)
        dt = dt.AddHours(23)
        dt = dt.AddMinutes(59)
        dt = dt.AddSeconds(59)

        Return dt

    End Function

    Public Function StartOfDate(ByVal pDate As Date) As Date

        Dim dt As Date = DateSerial(pDate.Year, pDate.Month, pDate.Day)
        Return dt

    End Function

#End Region

#Region " SQL Functions "

    ''' <summary>
    ''' For example, in de-DE 1234.5 formats as "1234,5", and the decimal comma is then swapped to
    ''' give "1234.5". Group separators are removed only when they are ",", and this step runs
    ''' before the decimal swap.
    ''' </summary>
    Public Function DBNumber(ByVal pNumber As Double) As String

        'Strip out the locale specific formattings that will cause errors in SQL
        Dim str As String = pNumber.ToString(gCurrentCulture)
        If gCurrentCulture.NumberFormat.NumberGroupSeparator = "," Then
            str = Replace(str, gCurrentCulture.NumberFormat.NumberGroupSeparator, "")
        End If
        If gCurrentCulture.NumberFormat.NumberDecimalSeparator <> "." Then
            str = Replace(str, gCurrentCulture.NumberFormat.NumberDecimalSeparator, ".")
        End If
        Return str

    End Function

#End Region

End Module
