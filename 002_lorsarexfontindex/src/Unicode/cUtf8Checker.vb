' Decides whether bytes form well-formed UTF-8, either from a file path or from a seekable stream.
' Check opens the file buffered and passes it to the stream overload. That overload reads the
' whole content into one buffer and hands it to the shared buffer overload. The buffer overload
' walks one encoded character at a time, with IsValid accepting the sequence at the current
' position and returning its byte count through the ByRef argument.
Imports System.IO

Namespace Unicode

Public Class cUtf8Checker
    ' Reads a file and checks if it is UTF-8 compliant.
    Function Check(ByVal fileName As String) As Boolean
        Using fs As New BufferedStream(File.OpenRead(fileName))
            Return IsUtf8(fs)
        End Using
    End Function

    Function IsUtf8(ByVal [stream] As Stream) As Boolean
        Dim blockSize As Integer = 4096

        ' Each pass rereads from offset 0 with a buffer twice as large, so the stream must support
        ' seeking. For a 5000-byte file, the first 4096-byte read fills the buffer and the size
        ' doubles to 8192. The second read then returns 5000, which ends the loop.
        Do While (True)
            Dim buffer(blockSize - 1) As Byte

            stream.Seek(0, SeekOrigin.Begin)

            Dim length As Integer = [stream].Read(buffer, 0, blockSize)

            ' A read shorter than the buffer is taken as the whole content. A file exactly the
            ' buffer's size costs one more doubling, and an empty file yields length 0, which is
            ' reported valid.
            If length < blockSize Then ' End of stream.
                Return IsUtf8(buffer, length)
            End If

            buffer = Nothing
            blockSize *= 2
        Loop
    End Function

    ' Check that a file is UTF-8 compliant.
    Public Shared Function IsUtf8(ByVal buffer As Byte(), ByVal length As Integer) As Boolean
        Dim position As Integer = 0
        Dim bytes As Integer = 0

        ' IsValid reports at least one byte whenever it succeeds below length, so position always
        ' advances. The first bad or truncated sequence fails the whole buffer.
        While position < length
            If Not IsValid(buffer, position, length, bytes) Then
                Return False
            End If

            position += bytes
        End While

        Return True
    End Function

    ' Check a buffer for zero bytes
    Public Shared Function HasZeroBytes(ByVal buffer As Byte(), ByVal length As Integer) As Boolean

        For i As Integer = 0 To length - 1 Step i + 1
            If buffer(i) = 0 Then
                Return True
            End If
        Next
        Return False
    End Function

    ' Is this the start of a valid UTF-8 character ?
    Public Shared Function IsValid(ByVal buffer As Byte(), ByVal position As Integer, ByVal length As Integer, ByRef bytes As Integer) As Boolean
        If length > buffer.Length Then
            Throw New ArgumentException("Invalid length")
        End If

        ' A position at or past length counts as a valid empty tail of 0 bytes.
        If position > length - 1 Then
            bytes = 0
            Return True
        End If

        'Check for validity of first byte of any potential UTF-8 character
        'Just go pass the zeros

        Dim byte1 As Byte = buffer(position)

        ' 00 - 7F : 0xxxxxxx
        If byte1 <= &H7F Then
            bytes = 1
            Return True
        End If

        ' C2 - DF : 110xxxxx
        If byte1 >= &HC2 AndAlso byte1 <= &HDF Then
            ' Each multi-byte branch first checks that all its continuation bytes fall within
            ' length, so a sequence cut off at the end is rejected instead of read past length.
            If position >= length - 1 Then
                bytes = 0
                Return False
            End If

            If buffer(position + 1) < &H80 OrElse buffer(position + 1) > &HBF Then
                bytes = 0
                Return False
            End If

            bytes = 2
            Return True
        End If

        ' E0 needs a second byte of A0 or more, because E0 80 to 9F would overlong-encode a code
        ' point below U+0800.
        If byte1 = &HE0 Then
            If position >= length - 2 Then
                bytes = 0
                Return False
            End If

            ' E0 A0 - BF 80 - BF : 11100000 101xxxxx 10xxxxxx
            If buffer(position + 1) < &HA0 OrElse buffer(position + 1) > &HBF OrElse buffer(position + 2) < &H80 OrElse buffer(position + 2) > &HBF Then
                bytes = 0
                Return False
            End If

            bytes = 3
            Return True
        End If

        ' E2 82 AC passes here with bytes set to 3. ED A0 80 fails because ED limits the second
        ' byte to 80 to 9F, excluding the surrogate range.
        If byte1 >= &HE1 AndAlso byte1 <= &HEF Then
            If position >= length - 2 Then
                bytes = 0
                Return False
            End If

            ' E1 80 - BF 80 - BF : 1110xxxx 10xxxxxx 10xxxxxx (ED allows only 80 - 9F as second byte)
            If buffer(position + 1) < &H80 OrElse buffer(position + 1) > &HBF OrElse (byte1 = &HED AndAlso buffer(position + 1) > &H9F) OrElse buffer(position + 2) < &H80 OrElse buffer(position + 2) > &HBF Then
                bytes = 0
                Return False
            End If

            bytes = 3
            Return True
        End If

        If byte1 = &HF0 Then
            If position >= length - 3 Then
                bytes = 0
                Return False
            End If

            ' F0 90 - BF 80 - BF 80 - BF : 11110000 1001xxxx 10xxxxxx 10xxxxxx
            If buffer(position + 1) < &H90 OrElse buffer(position + 1) > &HBF OrElse buffer(position + 2) < &H80 OrElse buffer(position + 2) > &HBF OrElse buffer(position + 3) < &H80 OrElse buffer(position + 3) > &HBF Then
                bytes = 0
                Return False
            End If

            bytes = 4
            Return True
        End If

        ' Capping the second byte at 8F keeps the decoded value at or below U+10FFFF.
        If byte1 = &HF4 Then
            If position >= length - 3 Then
                bytes = 0
                Return False
            End If

            ' F4 80 - 8F 80 - BF 80 - BF : 11110100 100xxxxx 10xxxxxx 10xxxxxx
            If buffer(position + 1) < &H80 OrElse buffer(position + 1) > &H8F OrElse buffer(position + 2) < &H80 OrElse buffer(position + 2) > &HBF OrElse buffer(position + 3) < &H80 OrElse buffer(position + 3) > &HBF Then
                bytes = 0
                Return False
            End If

            bytes = 4
            Return True
        End If

        If byte1 >= &HF1 AndAlso byte1 <= &HF3 Then
            If position >= length - 3 Then
                bytes = 0
                Return False
            End If

            ' F1 80 - BF 80 - BF 80 - BF : 111100xx 10xxxxxx 10xxxxxx 10xxxxxx
            If buffer(position + 1) < &H80 OrElse buffer(position + 1) > &HBF OrElse buffer(position + 2) < &H80 OrElse buffer(position + 2) > &HBF OrElse buffer(position + 3) < &H80 OrElse buffer(position + 3) > &HBF Then
                bytes = 0
                Return False
            End If

            bytes = 4
            Return True
        End If

        ' Stray continuation bytes 80 to BF, C0, C1 and F5 to FF end here, and bytes keeps
        ' whatever value the caller passed in.
        Return False
    End Function
End Class
End Namespace
