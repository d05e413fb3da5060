' Helper routines for a device app: a per-device serial string built from the native
' GetDeviceUniqueID call, a 16-bit code computed from a string, string values under
' HKEY_CURRENT_USER, whole-file text read and write, and a stateful tokenizer. GetDeviceId passes
' the raw ID bytes through ComputeInt32XORHash before formatting them. UpdateRegKey and
' getStrRegSubKey depend on GetRegKey, which returns Nothing instead of throwing when a key is
' missing, so in that case they do nothing or return an empty string. StrTok keeps the unscanned
' remainder in a Static local, so successive calls on one instance continue the same scan.
Imports System
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.IO
Imports Microsoft.Win32

Namespace Zenlerio.WMCommon
Class General
    Private Declare Function GetDeviceUniqueID Lib "coredll.dll" (ByVal appdata() As Byte, _
       ByVal cbApplictionData As Integer, ByVal dwDeviceIDVersion As Integer, ByVal deviceIDOuput() As Byte, _
       ByRef pcbDeviceIDOutput As Integer) As Integer

    Private Shared METHOD_BUFFERED As Integer = 0 '&H00000000
    Private Shared FILE_ANY_ACCESS As Integer = 0 '&H00000000
    Private Shared FILE_DEVICE_HAL As Integer = 257 '&H00000101
    Private Const ERROR_NOT_SUPPORTED As Integer = 50
    Private Const ERROR_INSUFFICIENT_BUFFER As Integer = 122
    ''' <summary>
    ''' Packs the device type into the upper word, the access bits at bit 14 and &amp;H54 into the
    ''' low bits: 257 * &amp;H10000 = &amp;H1010000, Or &amp;H54 gives &amp;H1010054.
    ''' </summary>
    Private Shared IOCTL_HAL_GET_DEVICEID As Integer = ((&H10000 * FILE_DEVICE_HAL) Or (&H4000 * FILE_ANY_ACCESS) Or _
                                                &H54 Or METHOD_BUFFERED)
    Public Function GetDeviceId() As String
        'This function retrieves the unique device serial number.
        Dim nStep As Integer
        Dim strComputerName As String
        Dim hashKey, cbDeviceIDOutput, hResult As Integer
        Dim appData() As Byte
        Dim deviceIDOutput() As Byte
        nStep = 0
        Try

            ' The ASCII bytes of this string are passed as application data, so the returned ID
            ' depends on both the device and this string, and changing the string changes every
            ' serial.
            strComputerName = "Zenlerio"
            nStep = nStep + 1
            appData = Encoding.ASCII.GetBytes(strComputerName)
            ' The output size goes in ByRef and matches the 20-byte buffer allocated next.
            cbDeviceIDOutput = 20

            deviceIDOutput = New Byte(19) {}
            nStep = nStep + 1

            hResult = GetDeviceUniqueID(appData, _
            appData.Length, 1, deviceIDOutput, cbDeviceIDOutput)
            nStep = nStep + 1
            ' Fixed seed 1110 folds the 20 ID bytes into one Integer, 4 bytes at a time.
            hashKey = ComputeInt32XORHash(1110, deviceIDOutput, 0, deviceIDOutput.Length)
            nStep = nStep + 1

            Dim strSerial As String = String.Format("{0:X8}", hashKey)
            ' The first hex digit is replaced by "C", so the serial is always 8 characters, for
            ' example hashKey &H1234ABCD gives "1234ABCD" and then "C234ABCD".
            strSerial = "C" + strSerial.Substring(1, 7)
            Return strSerial
        Catch ex As Exception
            ' Errors come back as text instead of an exception, and nStep shows how many steps
            ' finished before the failure.
            Return ex.Message & " " & nStep
        End Try
    End Function
    Private Shared Function ComputeInt32XORHash( _
ByVal Seed As Integer, _
ByVal Buffer() As Byte, _
ByVal Index As Integer, _
ByVal Length As Integer) _
      As Integer

        'Purpose: Computes an exclusive-OR (XOR) hash of a byte array at
        'the specified index and for the specified length.

        Dim Simple() As Byte
        Dim i As Integer

        ' The loop only takes complete 4-byte groups, which are read in machine byte order. When
        ' it ends, Index is the first unread byte, and the block below handles any leftover bytes.
        For Index = Index To Length - 4 Step 4
            'XOR the data with successive sets of 4 bytes
            Seed = Seed Xor System.BitConverter.ToInt32( _
              Buffer, Index)
        Next Index

        'Has a set of 4 sub-bytes been started but not completed yet?
        If Index < Length Then
            'Yes, some bytes of the last set of 4 remain to be checked.
            ReDim Simple(3)

            'Copy the remaining bytes
            For i = 0 To Length - Index - 1
                ' Leftover bytes go to the front of a zeroed 4-byte array, for example with Length
                ' 6, bytes 4 and 5 fill Simple(0) and Simple(1), and the last two stay zero.
                Simple(i) = Buffer(i + Index)
            Next
            'Now, XOR the zero-padded last set of 4 bytes.
            Seed = Seed Xor System.BitConverter.ToInt32( _
              Simple, 0)
        End If

        Return Seed
    End Function
    Public Function CalculateRPNCodeHG(ByVal sIn As String, ByVal nID As Integer) As Integer
        Dim nTmp As Integer = 0
        Dim nTmpCalc As Integer = 0
        Dim nResult As Integer
        Dim i As Integer, c As Integer
        Dim ch As Char

        For i = 0 To sIn.Length - 1
            ch = sIn.Chars(i)
            c = AscW(ch)
            ' Each step mixes in the character code times its position, so the first character (i
            ' = 0) adds nothing by itself. Example with "AB" and nID 3: step 0 gives 0, step 1
            ' gives (66*1+0)*3 = 198.
            nTmp = ((c * (i) + nResult) * nID) Mod 100571
            nResult = nTmp
        Next
        ' Keeps only the low 16 bits, so the result is in the range 0 to 65535. In the "AB"
        ' example, 198 stays 198.
        nTmpCalc = nResult And 65535
        Return nTmpCalc
    End Function
    Public Function GetRegKey(ByVal keyName As String, ByVal regPath As String) As RegistryKey
        Dim key As RegistryKey
        Dim fullKeyName As String
        fullKeyName = regPath
        ' An empty keyName opens regPath itself.
        If (Not keyName = String.Empty) Then
            fullKeyName = regPath + "\" + keyName
        End If

        key = Nothing
        Try
            ' The key is opened writable. The caller must Close it.
            key = Registry.CurrentUser.OpenSubKey(fullKeyName, True)
            If (key Is Nothing) Then
                ' This exception is caught right below, so a missing key simply makes the function
                ' return Nothing.
                Throw New Exception("Registry Sub Key '" + fullKeyName + _
               " does not exist.  Please create first before performing this task.")

            End If
        Catch ex As Exception

        End Try

        Return key
    End Function
    Public Sub CreateRegKey(ByVal subKeyName As String, ByVal name As String, _
                           ByVal value As String, ByVal regPath As String)
        Dim key, checkKey As RegistryKey
        key = Nothing
        checkKey = Nothing
        Try
            key = Registry.CurrentUser.OpenSubKey(regPath, True)
            ' If regPath is missing, key is Nothing and this call throws, which ends up in the
            ' error message box.
            checkKey = key.OpenSubKey(subKeyName, True)
            If (checkKey Is Nothing) Then
                checkKey = key.CreateSubKey(subKeyName)
            End If
            ' An empty name only makes sure the subkey exists, without writing any value.
            If (Not name = String.Empty) Then
                checkKey.SetValue(name, value)
            End If
        Catch ex As Exception
            MessageBox.Show("Error: " + ex.Message)
        Finally
            ' Both keys are closed here, on success and on failure alike.
            If key IsNot Nothing Then
                key.Close()
            End If
            If checkKey IsNot Nothing Then
                checkKey.Close()
            End If
        End Try

    End Sub
    Public Sub UpdateRegKey(ByVal subKeyName As String, ByVal name As String, _
                            ByVal value As String, ByVal regPath As String)
        Dim key As RegistryKey = GetRegKey(subKeyName, regPath)
        ' A missing key makes this a silent no-op, and no key is created.
        If (Not key Is Nothing) Then
            key.SetValue(name, value)
            key.Close()
        End If

    End Sub
    Public Function getStrRegSubKey(ByRef sKey As String, ByRef sSubKeyname As String, ByRef regPath As String) As String
        ' This function reads from registry tree.
        ' regPath is registry tree.
        Dim key As RegistryKey = GetRegKey(sKey, regPath)
        Dim sRet As String = New String("")
        If (Not key Is Nothing) Then
            Try
                ' GetValue returns Nothing for a missing value, and CType turns a non-string value
                ' into text where a conversion exists. A failed conversion is caught below,
                ' leaving the empty default.
                sRet = CType(key.GetValue(sSubKeyname), String)
                If sRet Is Nothing Then
                    sRet = ""
                End If
                key.Close()
            Catch ex As UnauthorizedAccessException

            Catch ex As Exception

            End Try
        End If
        getStrRegSubKey = sRet
    End Function
    Function GetFileContents(ByVal FullPath As String, _
                           Optional ByRef ErrInfo As String = "") As String

        ' Opens a file and returns it as a string.

        Dim strContents As String
        Dim objReader As StreamReader

        strContents = ""

        Try

            ' StreamReader detects the encoding from a byte order mark if there is one. On any
            ' failure ErrInfo gets the message and the result is an empty string.
            objReader = New StreamReader(FullPath)

            strContents = objReader.ReadToEnd()

            objReader.Close()

            Return strContents

        Catch Ex As Exception

            ErrInfo = Ex.Message

        End Try

        Return strContents

    End Function
    Function SaveTextToFile(ByVal strData As String, _
    ByVal FullPath As String, _
    Optional ByRef ErrInfo As String = "") As Boolean
        SaveTextToFile = False
        Try

            Dim objWriter As StreamWriter
            ' An existing file is overwritten. The function returns True only after the writer has
            ' closed without error.
            objWriter = New StreamWriter(FullPath)
            objWriter.Write(strData)
            objWriter.Close()
            SaveTextToFile = True
        Catch Ex As Exception

            ErrInfo = Ex.Message

        End Try

    End Function
    Public Function StrTok(Optional ByVal ScanString As String = "", Optional ByVal Token As String = _
    "", Optional ByVal SyncTok As Boolean = False, Optional ByVal SkipQuotes As Boolean = _
    False, Optional ByVal QuoteChar As String = """", Optional ByVal EscapeChar As String = _
    "\") As String

        ' Errors do not stop the routine: a statement that throws is skipped and execution
        ' continues with the next one.
        On Error Resume Next

        Dim realEscape As String
        Dim i As Long
        Dim InQuote As Boolean
        Dim working As String
        Dim current As String
        Static inString As String
        Dim quoteChr As String

        If QuoteChar = "" Then
            quoteChr = """"
        Else
            quoteChr = QuoteChar
        End If
        realEscape = EscapeChar

        ' With SyncTok set, a non-empty ScanString just loads new state, and an empty one returns
        ' the unscanned remainder.
        If SyncTok Then

            ' return current sString

            If ScanString = "" Then
                Return inString
            Else
                inString = ScanString
                Exit Function
            End If

        End If

        If Token = "" Then

            Exit Function

        End If

        ' Passing a non-empty ScanString starts a new scan. Passing "" continues from the stored
        ' remainder.
        If ScanString <> vbNullString Then

            inString = ScanString

        End If

        ' In VB an empty string also equals vbNullString, so a finished scan returns Nothing.
        If inString = vbNullString Then
            Exit Function
        End If

        If inString.Length >= Token.Length Then
            If inString.Substring(0, Token.Length - 1) = Token Then
                inString = inString.Substring(Token.Length - 1)
                Return ""
            End If
        End If

        For i = 0 To inString.Length - 1

            ' Look for the start of the token.

            current = inString.Substring(CInt(i), Len(Token))
            ' With SkipQuotes, a delimiter inside a quoted run does not split the string.
            If (current = Token) And (Not InQuote Or Not SkipQuotes) Then

                ' the length of the Token might go beyond the end of the string, in
                ' which case we're at the end of the string and we quit the loop

                If (i + Len(Token)) <= inString.Length - 1 Then

                    StrTok = working
                    inString = inString.Substring(CInt(i + Len(Token)))
                    Exit Function

                Else

                    Exit For

                End If

            End If

            ' Look for quote characters...

            current = inString.Substring(CInt(i), 1)

            ' Only characters that are not part of a delimiter are added to the token.
            working += current

            ' Make sure it's a quote and we are looking for quotes, otherwise it's normal text

            If (current = quoteChr) And SkipQuotes Then

                ' Toggle being inside a quote character block...

                InQuote = Not InQuote

                If i > 0 Then

                    current = inString.Substring(CInt(i - 1), 1)

                    ' A quote after the escape character toggles twice, so the quoted state does
                    ' not change.
                    If current = realEscape Then
                        InQuote = Not InQuote
                    End If

                End If

            End If

        Next i

        StrTok = working
        ' With no further delimiter, the rest of the string is the last token, and the state is
        ' cleared so the next continuing call returns Nothing.
        inString = vbNullString

    End Function
End Class
End Namespace
