Imports System.Globalization
Imports Microsoft.Win32

Namespace lorsarex
''' <summary>
''' Named settings kept as text: the defaults handed to New, overlaid by the values stored before.
''' They are stored in the current user's registry under Software\(product name)\(ConfigType), one
''' value per key name. User settings are stored by Write, or at each SetValue while AutoWrite is on.
''' Admin settings (licence and trial state) are stored at each SetValue, as nothing writes them
''' later.
''' </summary>
Public Class Settings

    Public Enum ConfigType
        User
        Admin
    End Enum

    Private _Values As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Private _AutoWrite As Boolean
    Private _ConfigType As ConfigType

    Public Sub New(ByVal pDefaults As String()(), ByVal pAutoWrite As Boolean, ByVal pConfigType As ConfigType)
        _AutoWrite = pAutoWrite
        _ConfigType = pConfigType
        For Each aPair As String() In pDefaults
            _Values(aPair(0)) = aPair(1)
        Next
        Using oKey As RegistryKey = Registry.CurrentUser.OpenSubKey(KeyPath)
            If oKey IsNot Nothing Then
                For Each sName As String In oKey.GetValueNames()
                    _Values(sName) = CStr(oKey.GetValue(sName, ""))
                Next
            End If
        End Using
    End Sub

    Private ReadOnly Property KeyPath() As String
        Get
            Return "Software\" & Application.ProductName & "\" & _ConfigType.ToString
        End Get
    End Property

    Public Property AutoWrite() As Boolean
        Get
            Return _AutoWrite
        End Get
        Set(ByVal value As Boolean)
            _AutoWrite = value
        End Set
    End Property

    ''' <summary>
    ''' A key with neither a stored value nor a default gives an empty string.
    ''' </summary>
    Public Function GetString(ByVal pKey As [Enum]) As String
        Dim sValue As String = Nothing
        If _Values.TryGetValue(pKey.ToString, sValue) AndAlso sValue IsNot Nothing Then Return sValue
        Return ""
    End Function

    ''' <summary>
    ''' Text that is not a whole number, such as an empty value, gives pDefault.
    ''' </summary>
    Public Function GetInt(ByVal pKey As [Enum], Optional ByVal pDefault As Integer = 0) As Integer
        Dim nValue As Integer
        If Integer.TryParse(GetString(pKey), NumberStyles.Integer, CultureInfo.InvariantCulture, nValue) Then Return nValue
        Return pDefault
    End Function

    ''' <summary>
    ''' Reads "True"/"False" as written by SetValue and numbers as the defaults give them, where
    ''' anything but 0 is True. Other text gives pDefault.
    ''' </summary>
    Public Function GetBool(ByVal pKey As [Enum], Optional ByVal pDefault As Boolean = False) As Boolean
        Dim sValue As String = GetString(pKey)
        Dim bValue As Boolean
        Dim nValue As Integer
        If Boolean.TryParse(sValue, bValue) Then Return bValue
        If Integer.TryParse(sValue, nValue) Then Return nValue <> 0
        Return pDefault
    End Function

    Public Function GetDate(ByVal pKey As [Enum], ByVal pDefault As Date) As Date
        Dim dValue As Date
        If Date.TryParse(GetString(pKey), CultureInfo.InvariantCulture, DateTimeStyles.RoundtripKind, dValue) Then Return dValue
        Return pDefault
    End Function

    ''' <summary>
    ''' Dates are kept in the round-trip form; anything else as CStr gives it, so an enum value is
    ''' kept as its number.
    ''' </summary>
    Public Sub SetValue(ByVal pKey As [Enum], ByVal pValue As Object)
        Dim sValue As String = ""
        If TypeOf pValue Is Date Then
            sValue = CDate(pValue).ToString("o", CultureInfo.InvariantCulture)
        ElseIf pValue IsNot Nothing Then
            sValue = CStr(pValue)
        End If
        _Values(pKey.ToString) = sValue
        If _AutoWrite OrElse _ConfigType = ConfigType.Admin Then
            Using oKey As RegistryKey = Registry.CurrentUser.CreateSubKey(KeyPath)
                oKey.SetValue(pKey.ToString, sValue)
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Stores every setting, defaults included.
    ''' </summary>
    Public Sub Write()
        Using oKey As RegistryKey = Registry.CurrentUser.CreateSubKey(KeyPath)
            For Each oPair As KeyValuePair(Of String, String) In _Values
                oKey.SetValue(oPair.Key, oPair.Value)
            Next
        End Using
    End Sub

End Class
End Namespace
