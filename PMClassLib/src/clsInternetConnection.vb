''' <summary>
''' Wraps three WinINet functions to tell whether the machine is online, describe the connection
''' type, and dial or hang up a dial-up connection. Connect stores the handle from InternetDial in
''' mlConnection, and Disconnect hangs up only that handle and then resets it to 0, so the two calls
''' pair up. Failures are logged through ErrLog and reported as False or "Error" rather than thrown.
''' </summary>
Public Class clsInternetConnection
	
    ''' <summary>
    ''' The API fills lpdwFlags by reference with the connection bits listed in eConnectionType.
    ''' </summary>
    Private Declare Function InternetGetConnectedState Lib "wininet.dll" (ByRef lpdwFlags As Integer, ByVal dwReserved As Integer) As Boolean

    Private Declare Function InternetDial Lib "Wininet.dll" (ByVal hwndParent As IntPtr, ByVal lpszConnectoid As String, ByVal dwFlags As Integer, ByRef lpdwConnection As Integer, ByVal dwReserved As Integer) As Integer

    Private Declare Function InternetHangUp Lib "Wininet.dll" (ByVal lpdwConnection As Integer, ByVal dwReserved As Integer) As Integer

    ''' <summary>
    ''' Bit flags that can be set together in one value.
    ''' </summary>
    Private Enum eConnectionType
        INTERNET_CONNECTION_MODEM = &H1
        INTERNET_CONNECTION_LAN = &H2
        INTERNET_CONNECTION_PROXY = &H4
        INTERNET_RAS_INSTALLED = &H10
    End Enum

    Const ERROR_SUCCESS As Integer = 0
    Const ERROR_INVALID_PARAMETER As Integer = 135

    ' Dial-up option values.
    Private Enum eDialUpOptions
        INTERNET_AUTODIAL_FORCE_ONLINE = 1
        INTERNET_AUTODIAL_FORCE_UNATTENDED = 2
        INTERNET_DIAL_UNATTENDED = &H8000
        INTERNET_DIAL_SHOW_OFFLINE = &H4000
        INTERNET_DIAL_FORCE_PROMPT = &H2000
    End Enum

    ''' <summary>
    ''' Zero means no dialled connection is held.
    ''' </summary>
    Private mlConnection As Integer  'tapi connection type returned by InternetDial

    ''' <summary>
    ''' Bits are tested in the order LAN, modem, proxy, and the first set bit decides the text.
    ''' Example: flags 3 (modem and LAN) gives "LAN Connection"; flags &amp;H10 alone gives
    ''' "Connected (unknown)".
    ''' </summary>
    Public Function ConnectionState() As String
        Dim lngFlags As Integer
        Try

            If InternetGetConnectedState(lngFlags, 0) Then

                ' Determine the connection type   
                If lngFlags And eConnectionType.INTERNET_CONNECTION_LAN Then
                    ConnectionState = "LAN Connection"
                ElseIf lngFlags And eConnectionType.INTERNET_CONNECTION_MODEM Then
                    ConnectionState = "Modem connection"
                ElseIf lngFlags And eConnectionType.INTERNET_CONNECTION_PROXY Then
                    ConnectionState = "Proxy connection"
                Else
                    ConnectionState = "Connected (unknown)"
                End If
            Else
                ConnectionState = "Not connected"
            End If

        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "clsInternetConnection.ConnectionState", eErrorLevel.Low)
            ConnectionState = "Error"
        End Try
    End Function

    ''' <summary>
    ''' Uses only the API's Boolean result; the returned flags are ignored.
    ''' </summary>
    Public Function IsConnected() As Boolean
        Dim lngFlags As Integer
        Try
            If InternetGetConnectedState(lngFlags, 0) Then
                IsConnected = True
            Else
                IsConnected = False
            End If
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "clsInternetConnection.ConnectionState", eErrorLevel.Low)
            IsConnected = False
        End Try

    End Function

    ''' <summary>
    ''' pHandle is the parent window for any dial dialog. A return code of ERROR_SUCCESS (0) means
    ''' success; any other code is logged at Medium level and gives False.
    ''' </summary>
    Public Function Connect(ByVal pHandle As System.IntPtr, ByVal pConnectionName As String) As Boolean
        Dim ret As Integer
        Try
            ret = InternetDial(pHandle, pConnectionName, eDialUpOptions.INTERNET_AUTODIAL_FORCE_ONLINE, mlConnection, 0)
            If ret = ERROR_SUCCESS Then
                Connect = True
            Else
                ErrLog.WriteToErrLog(Nothing, "clsInternetConnection.Connect", eErrorLevel.Medium, "Error code: " & ret)
                Connect = False
            End If
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "clsInternetConnection.Connect", eErrorLevel.Medium)
            Connect = False
        End Try
    End Function

    Public Function Disconnect() As Boolean
        Dim ret As Integer
        Try
            ' Any nonzero handle counts as True. With no earlier dial the API is not called and
            ' the result is True. A failed hang-up keeps the handle, so the call can be retried.
            If mlConnection Then
                ret = InternetHangUp(mlConnection, 0)
                If ret = ERROR_SUCCESS Then
                    mlConnection = 0
                    Disconnect = True
                Else
                    Disconnect = False
                End If
            Else
                Disconnect = True
            End If
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "clsInternetConnection.Disconnect", eErrorLevel.Medium)
            Disconnect = False
        End Try
    End Function
End Class
