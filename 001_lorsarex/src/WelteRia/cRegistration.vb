' Tracks trial-period and license state, saving each value through a Settings object and caching
' it in a field. The constructor checks the stored user name and key with CheckCode. When that
' fails, it calls IncrementDates, which seeds the install and last-used dates, adds one to the day
' count on each new calendar day and raises the usage count. CheckCode first rejects listed codes
' through IsOutOfDate. It then checks the code's segments, a trailing checksum of character codes
' and two five-character slices of an MD5 hash of the user name.
Imports System.Security.Cryptography
Imports System.Text

Namespace WelteRia
Public Class cRegistration
    Public Const TRIAL_DAYS As Integer = 30
    Dim _bIsRegistered As Boolean = False
    Dim _sUserName As String = ""
    Dim _sLicenseKey As String = ""
    Dim _nUsageCount As Integer = 0
    Dim _bVerified As Boolean = False
    Dim _oSettings As Settings
    Dim _dInstallDate As Date = Nothing
    Dim _dLastDateUsed As Date = Nothing
    Dim _nDaysUsed As Integer = 0
    ''' <summary>
    ''' Codes that IsOutOfDate always rejects, filled in by the constructor.
    ''' </summary>
    Dim _BadCodes() As String
    Dim _Expires As Boolean = False
    Dim _ExpDate As Date = Nothing
#Region " Constructors "
    Public Sub New(ByVal pSettings As Settings)
        MyBase.New()
        'add known bad codes
        ReDim _BadCodes(6)
        _BadCodes(0) = "PA3526635-0000"
        _BadCodes(1) = "PA3526635-8060"
        _BadCodes(2) = "BTKA% Z"
        _BadCodes(3) = "PA75-01-12BD9-1-6CC49-1166"
        _BadCodes(4) = "PA75-01-3F178-0-66C4B-1103"
        _BadCodes(5) = "PA75-01-3F178-0-66C4B-1103"
        _BadCodes(6) = "PA75-01-1C2C7-1-DD04A-1168"
        ' Settings must be assigned before Verified runs, because UserName and LicenseKey read
        ' from it the first time they are used.
        _oSettings = pSettings
        _bIsRegistered = Me.Verified
        If Not _bIsRegistered Then Me.IncrementDates()
    End Sub
#End Region

#Region " Public Properties "

    Public Property Expires() As Boolean
        Get
            Return _Expires
        End Get
        Set(ByVal Value As Boolean)
            _Expires = Value
        End Set
    End Property
    Public Property ExpirationDate() As Date
        Get
            Return _ExpDate
        End Get
        Set(ByVal Value As Date)
            _ExpDate = Value
        End Set
    End Property
    Public ReadOnly Property IsExpired As Boolean
        Get
            Dim ret As Boolean = False
            ' True only when Expires is set and the current time is later than ExpDate. If ExpDate
            ' is left at its default minimum value, any enabled expiry has already passed.
            If _Expires And Date.Compare(Date.Now, _ExpDate) > 0 Then
                ret = True
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property MessageUsageCount As String
        Get
            Dim msg As String
            ' Reads the field directly, so it shows whatever UsageCount or IncrementDates last
            ' loaded. For example, 5 uses over 1 day gives "5 times in 1 day".
            Select Case _nUsageCount
                Case 0
                    msg = "This is the first time you have used this software."
                Case 1
                    msg = "You have used this software 1 time."
                Case Else
                    msg = "You have used this software {0} times in {1} {2}."
                    msg = String.Format(msg, _nUsageCount, _nDaysUsed, IIf(_nDaysUsed = 1, "day", "days"))
            End Select
            Return msg
        End Get
    End Property

    Public ReadOnly Property MessageDaysLeft As String
        Get
            Dim msg As String = ""
            Dim days As Integer = DaysLeft
            Dim dpast As Integer = 0
            ' Zero or negative days use the past-trial wording. DaysLeft -3 gives "It is 3 days
            ' past your 30 day trial period", and exactly 0 gives "0 days past".
            If days > 0 Then
                msg = "There are {0} day{1} left in your {2} day trial period."
                msg = String.Format(msg, days, IIf(days = 1, "", "s"), TRIAL_DAYS)
            Else
                dpast = Math.Abs(days)
                msg = "It is {0} day{1} past your {2} day trial period."
                msg = String.Format(msg, dpast, IIf(dpast = 1, "", "s"), TRIAL_DAYS)
            End If
            Return msg
        End Get
    End Property

    Public Property IsRegistered() As Boolean
        Get
            Return _bIsRegistered
        End Get
        Set(ByVal Value As Boolean)
            _bIsRegistered = Value
        End Set
    End Property

    Public ReadOnly Property Verified() As Boolean
        Get
            ' Runs CheckCode again on every read, using the cached or stored name and key. The
            ' result is never cached.
            Return CheckCode(UserName, LicenseKey)
        End Get
    End Property
    Public Property Settings() As Settings
        Get
            Return _oSettings
        End Get
        Set(ByVal Value As Settings)
            _oSettings = Value
        End Set
    End Property
    Public Property UserName() As String
        Get
            If _sUserName.Length = 0 Then
                _sUserName = _oSettings.GetString(AdminSettingKey.UserName)
            End If
            Return _sUserName
        End Get
        Set(ByVal Value As String)
            _oSettings.SetValue(AdminSettingKey.UserName, Value)
            _sUserName = Value
        End Set
    End Property
    Public Property LicenseKey() As String
        Get
            If _sLicenseKey.Length = 0 Then
                _sLicenseKey = _oSettings.GetString(AdminSettingKey.LicenseKey)
                ' The stored key is uppercased when loaded, to match the uppercase prefixes and
                ' hash text that CheckCode compares against. The setter stores the value as given.
                _sLicenseKey = _sLicenseKey.ToUpper
            End If
            Return _sLicenseKey
        End Get
        Set(ByVal Value As String)
            _oSettings.SetValue(AdminSettingKey.LicenseKey, Value)
            _sLicenseKey = Value
        End Set
    End Property
    Public Property UsageCount() As Integer
        Get
            If _nUsageCount = 0 Then
                _nUsageCount = _oSettings.GetInt(AdminSettingKey.UsageCount, 0)
            End If
            Return _nUsageCount
        End Get
        Set(ByVal Value As Integer)
            _oSettings.SetValue(AdminSettingKey.UsageCount, Value)
            _nUsageCount = Value
        End Set
    End Property
    Public Property InstallDate() As Date
        Get
            ' Year 1 is the default Date and means "not loaded". A failed settings read leaves
            ' that default in place, so IncrementDates will seed the date.
            If IsNothing(_dInstallDate) Or _dInstallDate.Year = 1 Then
                Try
                    _dInstallDate = _oSettings.GetDate(AdminSettingKey.InstallDate, Nothing)
                Catch ex As Exception
                    _dInstallDate = Nothing
                End Try
            End If
            Return _dInstallDate
        End Get
        Set(ByVal value As Date)
            _oSettings.SetValue(AdminSettingKey.InstallDate, value)
            _dInstallDate = value
        End Set
    End Property

    Public Property LastDateUsed() As Date
        Get
            If IsNothing(_dLastDateUsed) Or _dLastDateUsed.Year = 1 Then
                Try
                    ' Passes the current time as GetDate's fallback argument, where InstallDate
                    ' passes Nothing.
                    _dLastDateUsed = _oSettings.GetDate(AdminSettingKey.LastDateUsed, Now)
                Catch ex As Exception
                    _dLastDateUsed = Nothing
                End Try
            End If
            Return _dLastDateUsed
        End Get
        Set(ByVal value As Date)
            _oSettings.SetValue(AdminSettingKey.LastDateUsed, value)
            _dLastDateUsed = value
        End Set
    End Property

    Public Property DaysUsed() As Integer
        Get
            If _nDaysUsed = 0 Then
                _nDaysUsed = _oSettings.GetInt(AdminSettingKey.DaysUsed, 0)
            End If
            Return _nDaysUsed
        End Get
        Set(ByVal value As Integer)
            _oSettings.SetValue(AdminSettingKey.DaysUsed, value)
            _nDaysUsed = value
        End Set
    End Property

    Public ReadOnly Property DaysLeft() As Object
        Get
            ' Uses the field rather than DaysUsed, so DaysUsed must have been read or set first.
            ' With 12 days used it returns 18, and after the trial it goes negative.
            Dim nLeft As Integer = TRIAL_DAYS - _nDaysUsed
            Return nLeft
        End Get
    End Property

    Public ReadOnly Property IsTrialOver() As Boolean
        Get
            Return DaysUsed > TRIAL_DAYS
        End Get
    End Property


    ''' <summary>
    ''' This is the default property, so indexing an instance with a code string calls it. The
    ''' comparison is case-sensitive against the uppercased list, so callers must pass an uppercase
    ''' code.
    ''' </summary>
    Default Public ReadOnly Property IsOutOfDate(ByVal pCode As String)
        Get
            If pCode.Length = 0 Then Return False
            Dim ret As Boolean = False
            Dim i As Integer
            For i = LBound(_BadCodes) To UBound(_BadCodes)
                If pCode = UCase(_BadCodes(i)) Then
                    ret = True
                    Exit For
                End If
            Next
            'added so code can be used with "Split" functions
            If pCode.Length > 9 And ret = False Then
                ' Don't change, otherwise new software won't work with older codes!
                If Left(pCode, 9) = "PA3526635" Then
                    ret = True
                End If
            End If
            ' A code that contains "-CORE-" anywhere after its first character is also rejected. A
            ' match at position 0 does not count.
            If pCode.Length > 0 And ret = False Then
                'mark this code as a mass-generated code
                ret = (pCode.IndexOf("-CORE-") > 0)
            End If
            Return ret
        End Get
    End Property
#End Region

#Region " Public Methods "
    ''' <summary>
    ''' Writes the install date, last-used date, days used and usage count back to Settings on each
    ''' call.
    ''' </summary>
    Public Sub IncrementDates()
        Dim dInst As Date = InstallDate
        Dim dLast As Date = LastDateUsed
        Dim nDays As Integer = DaysUsed
        ' Missing dates are set to today, so on a first run both dates are equal.
        If IsNothing(dInst) Or dInst.Year = 1 Then
            InstallDate = Now.Date
            dInst = Now.Date
        End If
        If IsNothing(dLast) Or dLast.Year = 1 Then
            LastDateUsed = Now.Date
            dLast = Now.Date
        End If
        If dInst.Date = dLast.Date And nDays = 0 Then
            'brand new install
            DaysUsed = 1
        End If
        ' A new calendar day adds one to the count loaded at the start. For example, if the
        ' program was last used yesterday with 4 days stored, the count becomes 5. Further runs on
        ' the same day leave it unchanged.
        If dLast.Date <> Now.Date Then
            'increment daysUsed
            nDays += 1
            DaysUsed = nDays
        ElseIf nDays = 0 Then
            nDays = 1
        End If
        LastDateUsed = Now.Date
        UsageCount = UsageCount + 1
    End Sub
    ''' <summary>
    ''' Returns True only when both values have the same non-zero length and the same character code
    ''' at every position, so an empty value never matches.
    ''' </summary>
    Private Function BitCopy(ByVal pBitA As Object, ByVal pBitB As Object) As Boolean
        Dim equals As Integer
        If Len(pBitA) = 0 Or Len(pBitB) = 0 Or Len(pBitA) <> Len(pBitB) Then
            Return False
        Else
            Dim i, nA, nB As Integer
            For i = 1 To Len(pBitA)
                nA = Asc(Mid(pBitA, i, 1))
                nB = Asc(Mid(pBitB, i, 1))
                If nA = nB Then equals += 1
            Next i
            Return (equals = Len(pBitA))
        End If
    End Function
    Public Function CheckCode(ByVal pUserName As String, ByVal pCode As String) As Boolean
        Dim bSplit() As String
        Dim sHash As String = ""
        Dim sHashLast5 As String = ""
        Dim sHashFirst5 As String = ""
        Dim nCheckSum As Integer
        Dim nSum As Integer
        Dim nLast As Integer
        Dim i As Integer
        ' Any runtime error jumps to Fail and returns False, for example a checksum that is not a
        ' number or a code with fewer than five segments.
        On Error GoTo Fail
        'get outta here if no code
        If pCode.Length = 0 Then Exit Function
        'get outta here if bad code
        If Me.IsOutOfDate(pCode) Then GoTo Fail
        ' The code is split on hyphens. The checks below read segments 0, 1, 2 and 4, and take the
        ' text after the last hyphen as the checksum.
        bSplit = Split(pCode, "-")
        If UBound(bSplit) = 0 Then GoTo Fail
        pUserName = pUserName.Trim
        If Len(bSplit(0)) = 4 Then
            If bSplit(0) <> "PA80" Then
                GoTo Fail
            End If
        Else
            GoTo Fail
        End If
        If Len(bSplit(1)) = 2 Then
            If bSplit(1) <> "08" Then
                GoTo Fail
            End If
        Else
            GoTo Fail
        End If
        ' get the last "-"; the number after it must equal the sum of the character codes before it
        nLast = InStrRev(pCode, "-")
        ' Mid with no length returns everything after the last hyphen. CInt throws if that text is
        ' not a number, and On Error sends this to Fail.
        nCheckSum = CInt(Mid(pCode, nLast + 1))
        nSum = 0
        ' Adds up the character code at each position before the last hyphen, including the
        ' earlier hyphens. Asc reads only the first character of each slice, so for the text "AB"
        ' the sum is 65 + 66 = 131.
        For i = 1 To nLast - 1
            nSum += Asc(Mid(pCode, i))
        Next
        If nSum <> nCheckSum Then
            GoTo Fail
        End If
        If Not BitCopy(bSplit(0), "PA80") Then
            GoTo Fail
        End If
        If Not BitCopy(bSplit(1), "08") Then
            GoTo Fail
        End If
        sHash = GenerateHash(pUserName)
        sHashLast5 = Right(sHash, 5)
        sHashFirst5 = Left(sHash, 5)
        'bSplit(2) is the last five chars of the hash
        If Not BitCopy(bSplit(2), sHashLast5) Then
            GoTo Fail
        End If
        'bSplit(4) is the first five chars of the hash
        If Not BitCopy(bSplit(4), sHashFirst5) Then
            GoTo Fail
        End If
        Return True
Fail:
        'return false if there is no valid code
        On Error Resume Next
        Return False
    End Function

    ''' <summary>
    ''' Returns the MD5 digest of the text, in the system default encoding, as 32 uppercase hex
    ''' characters. A byte below 16 gets a leading zero, so byte 10 becomes "0A".
    ''' </summary>
    Private Function GenerateHash(ByVal pText As String) As String
        Dim asciiBytes() As Byte = System.Text.Encoding.Default.GetBytes(pText)
        Dim md5 As New MD5CryptoServiceProvider
        Dim md5Bytes() As Byte = md5.ComputeHash(asciiBytes)
        Dim sbBinary As New StringBuilder(32)
        Dim i As Integer
        For i = 0 To md5Bytes.Length - 1
            If md5Bytes(i) < 16 Then sbBinary.Append("0")
            sbBinary.Append(Convert.ToString(md5Bytes(i), 16))
        Next
        Return sbBinary.ToString.ToUpper
    End Function
#End Region


End Class
End Namespace
