Option Explicit On
Imports System.Text
Imports System.Security.Cryptography
#Region "Namespace Wrapper"
Namespace lorsarex
#End Region
''' <summary>
''' Holds trial counters and license state cached from Settings. An empty string, zero or year 1 in
''' a field means "not loaded yet".
''' </summary>
Public Class cRegistration
  Public Const TRIAL_DAYS As Integer = 30
  Public Const USAGE_GRACE As Integer = 1
  Private _bIsRegistered As Boolean = False
  Private _sUserName As String = ""
  Private _sLicenseKey As String = ""
  Private _nUsageCount As Integer = 0
  Private _bVerified As Boolean = False
  Private _oSettings As Settings
  Private _dInstallDate As Date = New Date
  Private _dLastDateUsed As Date = New Date
  Private _nDaysUsed As Integer = 0
  Private _BadCodes() As String
  Private _Expires As Boolean = False
  Private _ExpDate As Date = New Date

  Public Sub New(ByVal pSettings As Settings)
    ReDim _BadCodes(7)
    _BadCodes(0) = "PA3526635-0000"
    _BadCodes(1) = "PA3526635-8060"
    _BadCodes(2) = "BTKA% Z"
    _BadCodes(3) = "PA75-01-12BD9-1-6CC49-1166"
    _BadCodes(4) = "PA75-01-3F178-0-66C4B-1103"
    _BadCodes(5) = "PA75-01-3F178-0-66C4B-1103"
    _BadCodes(6) = "PA75-01-1C2C7-1-DD04A-1168"
    _BadCodes(7) = "PA80-08-788BA-94756-F3D02-1389"
    ReDim Preserve _BadCodes(10)
    _BadCodes(8) = "PA80-08-78DE5-14108015-50625-1496"
    _BadCodes(9) = "PA80-08-8E884-14052021-389DC-1520"
    _BadCodes(10) = "PA80-08-94E2F-14052021-0F76D-1525"
    ' Settings must be assigned before Verified, which reads the user name and key through it.
    _oSettings = pSettings
    _bIsRegistered = Me.Verified
    ' Registered copies never advance the trial counters.
    If Not _bIsRegistered Then IncrementDates()
  End Sub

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

  Public ReadOnly Property IsExpired() As Boolean
    Get
      Dim bExpired As Boolean = False

      ' True only when Expires is set and the current time is past ExpirationDate.
      If _Expires And Date.Compare(Date.Now, _ExpDate) > 0 Then
        bExpired = True
      End If

      Return bExpired
    End Get
  End Property

  Public ReadOnly Property InInitialGracePeriod() As Boolean
    Get
      ' True for usage counts 0 and 1. Reads the field, so it reflects settings only after
      ' UsageCount has been read.
      Return (_nUsageCount <= USAGE_GRACE)
    End Get
  End Property

  Public ReadOnly Property MessageUsageCount() As String
    Get
      Dim sMessage As String = ""

      Select Case _nUsageCount
        Case 0
          sMessage = "This is the first time you have used this software."
        Case 1
          sMessage = "You have used this software 1 time."
        Case Else
          sMessage = "You have used this software {0} times in {1} {2}."
          sMessage = String.Format(sMessage, _nUsageCount, _
          _nDaysUsed, IIf(_nDaysUsed = 1, "day", "days"))
      End Select

      Return sMessage
    End Get
  End Property

  Public ReadOnly Property MessageDaysLeft() As String
    Get
      Dim nDaysLeft As Integer = CInt(Me.DaysLeft)
      Dim sMessage As String = ""
      Dim nPastDays As Integer = 0

      ' Zero or negative days left use the past-trial wording, e.g. -3 reads "3 days past your 30
      ' day trial period".
      If nDaysLeft > 0 Then
        sMessage = "There are {0} day{1} left in your {2} day trial period."
        sMessage = _
          String.Format(sMessage, nDaysLeft, _
                         IIf(nDaysLeft = 1, "", "s"), TRIAL_DAYS)
      Else
        nPastDays = Math.Abs(nDaysLeft)
        sMessage = "It is {0} day{1} past your {2} day trial period."
        sMessage = _
          String.Format(sMessage, nPastDays, IIf(nPastDays = 1, "", "s"), _
          TRIAL_DAYS)
      End If

      Return sMessage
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
      Return CheckCode(UserName, LicenseKey)
    End Get
  End Property

  Public Property Settings() As Settings
    Get
      Settings = _oSettings
    End Get
    Set(ByVal value As Settings)
      _oSettings = value
    End Set
  End Property

  Public Property UserName() As String
    Get
      If _sUserName.Length = 0 Then
        _sUserName = _oSettings.GetString(AdminSettingKey.UserName)
      End If

      UserName = _sUserName
    End Get
    Set(ByVal value As String)
      _oSettings.SetValue(AdminSettingKey.UserName, value)
      _sUserName = value
    End Set
  End Property

  Public Property LicenseKey() As String
    Get
      If _sLicenseKey.Length = 0 Then
        _sLicenseKey = _oSettings.GetString(AdminSettingKey.LicenseKey)
        _sLicenseKey = _sLicenseKey.ToUpper
      End If

      LicenseKey = _sLicenseKey
    End Get
    Set(ByVal value As String)
      _oSettings.SetValue(AdminSettingKey.LicenseKey, value)
      _sLicenseKey = value
    End Set
  End Property

  Public Property UsageCount() As Integer
    Get
      ' Zero counts as not loaded, so a stored zero is reread from settings on every get.
      If _nUsageCount = 0 Then
        _nUsageCount = _oSettings.GetInt(AdminSettingKey.UsageCount, 0)
      End If
      Return _nUsageCount
    End Get
    Set(ByVal value As Integer)
      _oSettings.SetValue(AdminSettingKey.UsageCount, value)
      _nUsageCount = value
    End Set
  End Property

  Public Property InstallDate() As Date
    Get
      ' Year 1 is the default Date value and stands for "never stored".
      If IsNothing(_dInstallDate) Or _dInstallDate.Year = 1 Then
        '
        ' Since _dInstallDate is a structure, it cannot be null.
        ' Thus if it is not set to data from the settings there is
        ' no way to tell whether or not it has been set to data
        '
        Try
          _dInstallDate = _oSettings.GetDate(AdminSettingKey.InstallDate, Nothing)
        Catch ex As Exception
          _dInstallDate = New Date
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
          _dLastDateUsed = _oSettings.GetDate(AdminSettingKey.LastDateUsed, Now)
        Catch ex As Exception
          _dLastDateUsed = New Date()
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

  Public ReadOnly Property DaysLeft()
    Get
      ' Reads the field, not DaysUsed. For example, 12 days used gives 18 and 33 gives -3. Returns
      ' Object, so callers convert it.
      Dim nDaysLeft As Integer = TRIAL_DAYS - _nDaysUsed

      Return nDaysLeft
    End Get
  End Property

  Public ReadOnly Property IsTrialOver() As Boolean
    Get
      ' Day 30 is still inside the trial; it ends once DaysUsed reaches 31.
      Return (DaysUsed > TRIAL_DAYS)
    End Get
  End Property

  Public ReadOnly Property IsOutOfDate(ByVal pCode As String)
    Get
      ' An empty code is never out of date.
      If pCode.Length = 0 Then Return False
      Dim i As Integer
      Dim bResult As Boolean = False
      '
      ' Is this a code that we have found to be bad?
      '
      For i = LBound(_BadCodes) To UBound(_BadCodes)
        If pCode = UCase(_BadCodes(i)) Then
          bResult = True
          Exit For
        End If
      Next
      '
      ' If it is not, is it an old code?
      '
      If pCode.Length > 9 And (Not bResult) Then
        ' Any code longer than 9 characters that starts with this prefix counts as out of date.
        If Left(pCode, 9) = "PA3526635" Then bResult = True
      End If

      If (pCode.Length > 0) And (Not bResult) Then
        bResult = pCode.IndexOf("-CORE-") > 0
      End If

      Return bResult
    End Get
  End Property

  ''' <summary>
  ''' Call once per launch. Counts calendar days with use, not elapsed days, so use on the 1st and
  ''' the 4th gives DaysUsed 2. UsageCount rises on every call.
  ''' </summary>
  Public Sub IncrementDates()
    ' Read through the properties so stored values are loaded before they are compared or
    ' incremented.
    Dim dInstallDate As Date = Me.InstallDate
    Dim dLastDateUsed As Date = Me.LastDateUsed
    Dim nDaysUsed As Integer = Me.DaysUsed

    If IsNothing(dInstallDate) Or dInstallDate.Year = 1 Then
      Me.InstallDate = Now.Date
      dInstallDate = Now.Date
    End If

    If IsNothing(dLastDateUsed) Or dLastDateUsed.Year = 1 Then
      Me.LastDateUsed = Now.Date
      dLastDateUsed = Now.Date
    End If
    '
    ' First day usage, the days used count (nDaysUsed) must be 1.
    '
    If Date.Compare(dInstallDate.Date, dLastDateUsed.Date) = 0 And nDaysUsed = 0 Then
      Me.DaysUsed = 1
    End If
    '
    ' If prior last date used is not today, increment the days used counter
    '
    If Date.Compare(dLastDateUsed.Date, Now.Date) <> 0 Then
      nDaysUsed = nDaysUsed + 1
      Me.DaysUsed = nDaysUsed
    Else
      If nDaysUsed = 0 Then nDaysUsed = 1
    End If
    '
    ' Bump last date used to today and increment usage count
    '
    Me.LastDateUsed = Now.Date
    Me.UsageCount = Me.UsageCount + 1

  End Sub

  Private Function BitCopy(ByVal pBitA As Object, ByVal pBitB As Object) As Boolean
    Dim i, nValueA, nValueB, nCount As Integer
    If Len(pBitA) = 0 Or Len(pBitB) = 0 Then Return False
    For i = 1 To Len(pBitA)
      nValueA = Asc(Mid(CStr(pBitA), 1, 1))
      nValueB = Asc(Mid(CStr(pBitB), 1, 1))
      If nValueA = nValueB Then
        nCount = nCount + 1
      End If
    Next
    BitCopy = (nCount = Len(pBitA))
  End Function

  Public Function CheckCode(ByVal pUserName As String, ByVal pCode As String) As Boolean
    Dim i, nTotal, nCheck As Integer
    Dim aSplit() As String
    Dim nCheckSum As Integer
    Dim sHash, sReplstr, sExtension As String
    sHash = "" : sReplstr = "" : sExtension = ""
    ' Any runtime error below ends in a False result. This covers a missing segment and a
    ' non-numeric last segment passed to CInt.
    On Error GoTo GoTo_False_Return
    If pCode.Length = 0 Then Exit Function
    '
    ' Is pCode an out-of-date code? Those we know about?
    '
    If Me.IsOutOfDate(pCode) Then GoTo GoTo_False_Return
    '
    ' Split the code into its segments
    '
    aSplit = Split(pCode, "-")
    ' A code without any dash is rejected.
    If UBound(aSplit) = 0 Then GoTo GoTo_False_Return

    ' Leading and trailing spaces in the user name do not change the hash.
    pUserName = pUserName.Trim
    '
    ' Check that first two segments match the application codes
    '
    If Len(aSplit(0)) = 4 Then
      If aSplit(0) <> "PA80" Then GoTo GoTo_False_Return
    Else
      GoTo GoTo_False_Return
    End If
    If Len(aSplit(1)) = 2 Then
      If aSplit(1) <> "08" Then GoTo GoTo_False_Return
    Else
      GoTo GoTo_False_Return
    End If

    '
    ' Verify the checksum below is correct.
    '
    nCheckSum = InStrRev(pCode, "-")
    ' get the numeric portion of the last code segment
    nCheck = CInt(Mid(pCode, nCheckSum + 1))
    ' nCheckSum holds the position of the last dash. The last segment must equal the sum of
    ' character codes before it, dashes included. For "AB-C-243": 65+66+45+67 = 243.
    nTotal = 0
    For i = 1 To nCheckSum - 1
      nTotal = nTotal + Asc(Mid(pCode, i, 1))
    Next
    ' total is the sum of the character values in front of the last dash
    ' now, total can be compared with nCheck
    If Not (nTotal = nCheck) Then GoTo GoTo_False_Return

    ' if we get to this point then it means that the code passes at least these
    ' checks:
    ' 1) code length
    ' 2) code format
    ' 3) numeric hash check
    ' 4) 80-08 static match
    ' Now all what is left to do is to just check whether or not
    ' some letters from the code match some letters from the hash computed
    ' from the user name

    If Not BitCopy(aSplit(0), "PA80") Then GoTo GoTo_False_Return ' pass through
    If Not BitCopy(aSplit(1), "08") Then GoTo GoTo_False_Return ' pass through
    ' The hash is always 32 characters, so the first and last 5 always exist.
    sHash = GenerateHash(pUserName)
    sReplstr = Right(sHash, 5) ' get the last 5 hex characters
    sExtension = Left(sHash, 5) ' get the first 5 hex characters

    ' Check for segment match
    If Not BitCopy(aSplit(2), sReplstr) Then GoTo GoTo_False_Return

    ' Check for segment match
    If Not BitCopy(aSplit(4), sExtension) Then GoTo GoTo_False_Return

    CheckCode = True
    Exit Function
GoTo_False_Return:
    On Error Resume Next
    CheckCode = False
    Exit Function
  End Function

  Private Function GenerateHash(ByVal pText As String) As String
    Dim bOut() As Byte
    ' Encoding.Default is the system ANSI code page, so for non-ASCII user names the hash depends
    ' on that machine setting.
    Dim bIn() As Byte = System.Text.Encoding.Default.GetBytes(pText)
    Dim oMD5 As New MD5CryptoServiceProvider()
    Dim i As Integer

    bOut = oMD5.ComputeHash(bIn)
    ' convert the hash to a string of 32 hex characters
    Dim oSB As New StringBuilder(32)
    For i = 0 To bOut.Length - 1
      ' Pads bytes below 16 with a leading zero so every byte gives two hex digits.
      If bOut(i) < 16 Then oSB.Append("0")
      oSB.Append(Convert.ToString(bOut(i), 16))
    Next
    Return oSB.ToString.ToUpper

  End Function

End Class
#Region "Namespace Wrapper"
End Namespace
#End Region
