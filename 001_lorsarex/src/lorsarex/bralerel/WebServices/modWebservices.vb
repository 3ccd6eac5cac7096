' Receives the completion callbacks of two asynchronous promotion requests made through the
' generated svcBRALEREL proxy, and offers two ways to test connectivity. Each callback copies the
' call's Result into oGlobal.ActivePromotion. If reading Result throws, the callback stores
' Nothing instead. IsConnectionAvailable sends a real request to oWebService.Url.
' CheckInternetConnection asks wininet for the connected-state flags and records a label for the
' kind of connection in ConnectionStateString.
Imports System.Web.Services
Imports System.Net
Imports System.IO

Namespace lorsarex.bralerel.WebServices
Module modWebServices
    ''' <summary>
    ''' Returns whether any connection exists and passes the connection-type bits back through the
    ''' first argument.
    ''' </summary>
    Private Declare Function InternetGetConnectedState Lib "wininet.dll" (ByRef lpSFlags As Integer, ByVal dwReserved As Integer) As Boolean
    ''' <summary>
    ''' Set only by CheckInternetConnection, and only on a successful wininet call, so it keeps its
    ''' previous label when that call fails.
    ''' </summary>
    Private ConnectionStateString As String


    ''' <summary>
    ''' Bit flags tested with And, so one flags value can carry several of them at once.
    ''' </summary>
    Enum InetConnState As Integer
        modem = &H1
        lan = &H2
        proxy = &H4
        ras = &H10
        offline = &H20
        configured = &H40
    End Enum

    Public Sub GetPa81PromotionComplete(sender As Object, completed As svcBRALEREL.GetPa81PromotionCompletedEventArgs)
        Dim s As String = Nothing
        Dim d As Date = Nothing

        Try
            ' Result throws when the asynchronous call failed or was cancelled, which the Catch
            ' turns into no active promotion.
            oGlobal.ActivePromotion = completed.Result
        Catch ex As Exception
            oGlobal.ActivePromotion = Nothing
        End Try
    End Sub

    Public Sub GetPa82PromotionComplete(sender As Object, completed As svcBRALEREL.GetPa82PromotionCompletedEventArgs)
        Dim s As String = Nothing
        Dim d As Date = Nothing

        Try
            oGlobal.ActivePromotion = completed.Result
        Catch ex As Exception
            oGlobal.ActivePromotion = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' A full web request to the service's address (the ServicesUrl setting) is made; any
    ''' exception, including a timeout or an error status, counts as no connection.
    ''' </summary>
    Public Function IsConnectionAvailable() As Boolean
        ' The Uri and the WebRequest are built outside the Try, so a malformed Url raises to the
        ' caller instead of returning False.
        Dim pingSite As New Uri(oWebService.Url)
        Dim request As WebRequest = WebRequest.Create(pingSite)
        Dim response As WebResponse

        Try
            response = request.GetResponse
            ' Closing the response releases the connection it holds.
            response.Close()
            request = Nothing
            Return True
        Catch ex As Exception
            request = Nothing
            Return False
        End Try

    End Function

    Public Function CheckInternetConnection() As Boolean
        Dim connectionFlags As Long
        Dim success As Boolean = False

        If InternetGetConnectedState(connectionFlags, 0) Then
            success = True

            ' Offline is tested first, so it wins over any other bit. For example, flags &H22 (lan
            ' plus offline) give "Offline." and False, while &H42 gives "LAN.".
            If (connectionFlags And InetConnState.offline) = InetConnState.offline Then
                ConnectionStateString = "Offline."
                success = False
            ElseIf (connectionFlags And InetConnState.lan) = InetConnState.lan Then
                ConnectionStateString = "LAN."
            ElseIf (connectionFlags And InetConnState.modem) = InetConnState.modem Then
                ConnectionStateString = "Modem."
            ElseIf (connectionFlags And InetConnState.configured) = InetConnState.configured Then
                ConnectionStateString = "Configured."
            ElseIf (connectionFlags And InetConnState.proxy) = InetConnState.proxy Then
                ConnectionStateString = "Proxy"
            ElseIf (connectionFlags And InetConnState.ras) = InetConnState.ras Then
                ConnectionStateString = "RAS."
            End If
        Else
            success = False
        End If

        ' Only the offline bit turns a successful wininet call into False, so True comes back even
        ' if none of the listed bits matched.
        Return success

    End Function
End Module
End Namespace
