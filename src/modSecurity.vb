Imports Microsoft.Win32
Imports System
Imports System.Runtime.CompilerServices
Imports System.Security
Imports System.Security.Cryptography
Imports System.IO

Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.CompilerServices
Imports System.Runtime.InteropServices

''' <summary>
''' Gates the main form's panel behind a registration code or a 60-day trial, and keeps both in the
''' local machine registry as DES-encrypted text. subInitSecurity loads the fixed key and IV into
''' the shared keyEncryptionKey and then asks funIsRegistered and funIsTrialPeriodActive. Those two
''' read registry values through funGetRegistryKey and decrypt them with funDecrypt. Ciphertext is
''' stored as strings of three-digit decimal groups: funByteArrayToString writes them and
''' funStringToByteArray reads them back. A valid registration code equals funCalculateRPN of the
''' assembly name and the device owner name. Each routine catches its own errors, shows a message
''' box and returns its type's default value.
''' </summary>
Module modSecurity
    ''' <summary>
    ''' Shared by every encrypt and decrypt call. subInitSecurity must set its Key and IV first;
    ''' otherwise the provider uses a key it generated itself, and values already stored in the
    ''' registry will not decrypt.
    ''' </summary>
    Public keyEncryptionKey As DESCryptoServiceProvider = New DESCryptoServiceProvider

    ''' <summary>
    ''' Exercises the registry helpers in order: create the parent key, create the application key,
    ''' set a value, then read it back and show it.
    ''' </summary>
    Public Sub DemoRegistry()
        On Error GoTo ERR_DemoRegistry
        Dim strRegistryValue As String

        subUpdateRegistryKey("SOFTWARE\ObbeVik\")
        subUpdateRegistryKey("SOFTWARE\ObbeVik\" & frmMain.GetType().Assembly.GetName().Name)

        subUpdateRegistryKeyValue("SOFTWARE\ObbeVik\" & frmMain.GetType().Assembly.GetName().Name, "Code", "whateverthevalue")

        strRegistryValue = funGetRegistryKey("SOFTWARE\ObbeVik\" & frmMain.GetType().Assembly.GetName().Name, "Code")
        MsgBox(strRegistryValue)
        Exit Sub

ERR_DemoRegistry:
        MsgBox("Error:" & Microsoft.VisualBasic.vbLf & Err.Description)
    End Sub

    ''' <summary>
    ''' Round-trips a sample sentence through funEncrypt and funDecrypt, showing the digit string
    ''' and then the recovered text. subInitSecurity runs first so both directions use the same key.
    ''' </summary>
    Public Sub DemoEncryptionWithDES()
        On Error GoTo ERR_DemoEncryptionWithDES
        Dim strToBeEncrypted As String
        Dim strEncryptedString As String
        Dim strDecryptedString As String
        subInitSecurity()
        strToBeEncrypted = "This is a text that will be encrypted... and then decrypted."
        strEncryptedString = funEncrypt(strToBeEncrypted, keyEncryptionKey)
        MsgBox(strEncryptedString)
        strDecryptedString = funDecrypt(strEncryptedString, keyEncryptionKey)
        MsgBox(strDecryptedString)
        Exit Sub

ERR_DemoEncryptionWithDES:
        MsgBox("Error:" & Microsoft.VisualBasic.vbLf & Err.Description)

    End Sub

    Public Sub subInitSecurity()
        On Error GoTo ERR_subInitSecurity
        Dim strKey As String
        ' Eight values formatted as three digits give a 24-character string. funStringToByteArray
        ' turns that into exactly 8 bytes, the size DES requires for both the key and the IV.
        strKey = Format(11, "000") & Format(22, "000") & Format(33, "000") & Format(44, "000") & Format(55, "000") & Format(66, "000") & Format(77, "000") & Format(88, "000")

        keyEncryptionKey.Key = funStringToByteArray(strKey)
        keyEncryptionKey.IV = funStringToByteArray(strKey)

        ' A registered copy enables the panel, and during an active trial the panel's Enabled
        ' state is left as it is. Only an unregistered copy with an expired trial disables it. On
        ' a first run, funIsTrialPeriodActive also records the start time as a side effect.
        If funIsRegistered() = True Then
            frmMain.pnlMain.Enabled = True
        Else
            If funIsTrialPeriodActive() = True Then
            Else
                frmMain.pnlMain.Enabled = False
            End If
        End If

        Exit Sub

ERR_subInitSecurity:
        MsgBox("Error:" & Microsoft.VisualBasic.vbLf & Err.Description)
    End Sub


    ''' <summary>
    ''' Encrypts the text and returns the ciphertext as a digit string, three characters per byte,
    ''' so it can be stored as a registry string value. On failure it returns Nothing after the
    ''' message box.
    ''' </summary>
    Public Function funEncrypt( _
                                ByVal strTextToEncrypt As String, _
                                ByVal key As SymmetricAlgorithm _
                                ) As String
        On Error GoTo ERR_funEncrypt
        Dim encrypted() As Byte
        encrypted = funEncryptInternal(strTextToEncrypt, key)
        funEncrypt = funByteArrayToString(encrypted)
        Exit Function

ERR_funEncrypt:
        MsgBox("Error:" & Microsoft.VisualBasic.vbLf & Err.Description)

    End Function

    ''' <summary>
    ''' Streams the plain text through the key's encryptor into memory and returns the raw
    ''' ciphertext bytes.
    ''' </summary>
    Public Function funEncryptInternal( _
                                     ByVal PlainText As String, _
                                     ByVal key As SymmetricAlgorithm _
                                     ) As Byte()
        On Error GoTo ERR_funEncryptInternal
        Dim memOutputStream As New System.IO.MemoryStream
        ' Create the CryptoStream on the MemoryStream so that data written is drawn off into the encryptor object, then to the outputstream.
        Dim encryptor As ICryptoTransform = key.CreateEncryptor
        ' Bytes written to the CryptoStream are encrypted on their way into memOutputStream.
        ' WriteLine below appends a line terminator, which funDecryptInternal's ReadLine later
        ' strips.
        Dim cstream As New CryptoStream(memOutputStream, _
         encryptor, CryptoStreamMode.Write)

        ' Create a stream writer to simplify writing to the crypto stream.
        Dim writer As New IO.StreamWriter(cstream)

        ' Write out the whole string to the writer, which flows all the way through to the MemoryStream.
        writer.WriteLine(PlainText)

        ' Make sure that everything is flushed.
        writer.Close()
        ' Closing the writer and then the CryptoStream pushes the final padded block into the
        ' MemoryStream. ToArray has to come after this step, or the last block would be missing.
        cstream.Close()

        ' Move the encrypted contents of the MemoryStream to a byte array.
        Dim Buffer() As Byte
        Buffer = memOutputStream.ToArray

        ' Close the MemoryStream.
        memOutputStream.Close()

        ' Send back the encrypted buffer.
        Return Buffer

ERR_funEncryptInternal:
        MsgBox("Error:" & Microsoft.VisualBasic.vbLf & Err.Description)

    End Function


    ''' <summary>
    ''' Reverses funEncrypt: it parses the digit string back into bytes and decrypts them. The key
    ''' must hold the same Key and IV that were used for encryption.
    ''' </summary>
    Public Function funDecrypt( _
                                 ByVal strTextToDecrypt As String, _
                                 ByVal key As SymmetricAlgorithm) As String
        On Error GoTo ERR_funDecrypt
        Dim cyphered() As Byte = funStringToByteArray(strTextToDecrypt)
        funDecrypt = funDecryptInternal(cyphered, key)
        Exit Function

ERR_funDecrypt:
        MsgBox("Error:" & Microsoft.VisualBasic.vbLf & Err.Description)
    End Function

    ''' <summary>
    ''' Reads the ciphertext through the key's decryptor and returns the recovered text.
    ''' </summary>
    Public Function funDecryptInternal( _
                                 ByVal CypherText() As Byte, _
                                 ByVal key As SymmetricAlgorithm) As String
        On Error GoTo ERR_funDecryptInternal
        Dim memInputStream As New System.IO.MemoryStream(CypherText)

        'Create the CryptoStream on the MemoryStream so that data read from it is drawn through the decryptor object.
        Dim decryptor As ICryptoTransform = key.CreateDecryptor
        Dim cstream As New CryptoStream(memInputStream, _
            decryptor, CryptoStreamMode.Read)

        ' Create a stream reader to simplify reading from the crypto stream.
        Dim reader As New System.IO.StreamReader(cstream)

        ' Only the first line is read, which drops the terminator added during encryption. Plain
        ' text that contains its own line break would come back cut off at that break.
        Dim plain As String = reader.ReadLine

        ' Clean up.
        reader.Close()
        cstream.Close()
        memInputStream.Close()

        ' Return the plain text result.
        Return plain

ERR_funDecryptInternal:
        MsgBox("Error:" & Microsoft.VisualBasic.vbLf & Err.Description)
    End Function


    ''' <summary>
    ''' Each byte becomes a zero-padded three-digit decimal, so bytes 7 and 200 give "007200" and
    ''' the result is three times the byte count in length.
    ''' </summary>
    Public Function funByteArrayToString(ByVal bytBuffer() As Byte) As String
        ' Returns the specified bytBuffer (bytes) as a String
        ' In Visual Basic this is not directly convertible

        On Error GoTo ERR_funByteArrayToString
        Dim x As Long
        Dim strResult As String = ""
        ' Loop through entire buffer
        For x = LBound(bytBuffer) To UBound(bytBuffer)
            ' Convert to chars & bundle together into a String
            strResult = strResult & Format(bytBuffer(x), "000")
        Next
        Return strResult

ERR_funByteArrayToString:
        MsgBox("Error:" & Microsoft.VisualBasic.vbLf & Err.Description)
    End Function

    ''' <summary>
    ''' Reverses funByteArrayToString by cutting the string into three-character groups and parsing
    ''' each as one byte, so "007200" gives the bytes 7 and 200.
    ''' </summary>
    Public Function funStringToByteArray(ByVal strString As String) As Byte()
        On Error GoTo ERR_funStringToByteArray
        Dim x As Long
        Dim bytBuffer() As Byte
        ' An empty string skips the loop and returns Nothing. The buffer grows by one element per
        ' group.
        For x = 0 To (Len(strString) / 3) - 1
            ReDim Preserve bytBuffer(x)
            ' A group of 256 or more leaves that byte at zero instead of failing. A non-numeric
            ' group raises an error that goes to the handler.
            If CInt(Mid(strString, CInt(((x * 3)) + 1), 3)) < 256 Then
                bytBuffer(x) = Byte.Parse(Mid(strString, ((x * 3)) + 1, 3))
            End If
        Next
        funStringToByteArray = bytBuffer
        Exit Function

ERR_funStringToByteArray:
        MsgBox("Error:" & Microsoft.VisualBasic.vbLf & Err.Description)
    End Function


    ''' <summary>
    ''' Opens or creates the key under HKEY_LOCAL_MACHINE. Callers create the vendor key before the
    ''' application's own subkey.
    ''' </summary>
    Public Sub subUpdateRegistryKey( _
            ByVal strKeyPath As String)
        'Create/update key in the Registry...
        On Error GoTo ERR_subUpdateRegistryKey

        ' Make sure the appropriate registry key exists for our application here...
        Registry.LocalMachine.CreateSubKey(strKeyPath)
        Registry.LocalMachine.Close()
        Registry.LocalMachine.Flush()
        Exit Sub

ERR_subUpdateRegistryKey:
        MsgBox("Error:" & Microsoft.VisualBasic.vbLf & Err.Description)
    End Sub

    Public Sub subUpdateRegistryKeyValue( _
            ByVal strKeyPath As String, _
            ByVal strKeyValueName As String, _
            ByVal strKeyValue As String)

        ' Write/update the specified registry key/value pair . . .
        On Error GoTo ERR_subUpdateRegistryKeyValue

        ' Make sure the appropriate registry key exists for our application here...
        Dim objRegistryKey As Microsoft.Win32.RegistryKey = Nothing
        ' CreateSubKey both opens and creates, so the value is written whether or not the key
        ' existed before.
        objRegistryKey = Registry.LocalMachine.CreateSubKey(strKeyPath)
        objRegistryKey.SetValue(strKeyValueName, strKeyValue)
        objRegistryKey.Close()
        objRegistryKey.Flush()
        Exit Sub

ERR_subUpdateRegistryKeyValue:
        MsgBox("Error:" & Microsoft.VisualBasic.vbLf & Err.Description)

    End Sub

    Public Function funGetRegistryKey( _
     ByVal strKeyPath As String, _
        ByVal strKeyValueName As String) As String

        ' Read the specified registry key value . . .
        On Error GoTo ERR_funGetRegistryKey

        Dim objRegistryKey As Microsoft.Win32.RegistryKey = Nothing
        ' OpenSubKey returns Nothing for a missing key, and that case yields an empty string.
        objRegistryKey = Registry.LocalMachine.OpenSubKey(strKeyPath)
        If Not (objRegistryKey Is Nothing) Then
            ' Open the key
            'and assign the value
            funGetRegistryKey = CStr(objRegistryKey.GetValue(strKeyValueName))
            objRegistryKey.Close()
            objRegistryKey.Flush()
        Else
            funGetRegistryKey = ""
        End If
        Exit Function

ERR_funGetRegistryKey:
        MsgBox("Error:" & Microsoft.VisualBasic.vbLf & Err.Description)
    End Function

    Public Function funIsRegistered() As Boolean
        On Error GoTo ERR_funIsRegistered
        Dim strCode As String
        Dim strDecryptedCode As String

        strCode = funGetRegistryKey("SOFTWARE\ObbeVik\" & frmMain.GetType().Assembly.GetName().Name, "RegistrationCode")

        ' If nothing is stored, the copy is not registered. Otherwise the stored code is decrypted
        ' and must equal the number computed from this assembly's name and the device owner's
        ' name.
        If strCode = vbNullString Or strCode = "" Then
            Return False
        Else
            strDecryptedCode = funDecrypt(strCode, keyEncryptionKey)
            ' Decrypted text that is not numeric makes CDbl fail, so the handler shows the error
            ' and the function returns False.
            If CDbl(strDecryptedCode) = funCalculateRPN(frmMain.GetType().Assembly.GetName().Name, Microsoft.WindowsMobile.Status.SystemState.OwnerName) Then
                Return True
            Else
                Return False
            End If
        End If

ERR_funIsRegistered:
        MsgBox("Error:" & Microsoft.VisualBasic.vbLf & Err.Description)

    End Function
    ''' <summary>
    ''' Takes the code as the user typed it, in plain form. Only a code that matches funCalculateRPN
    ''' is encrypted and stored under RegistrationCode, which is where funIsRegistered looks for it.
    ''' </summary>
    Public Sub subRegisterSoftware(ByVal strDecryptedRegistrationCode As String)
        On Error GoTo ERR_subRegisterSoftware
        Dim strCode As String


        If strDecryptedRegistrationCode = "" Then 'is empty
            MsgBox("Registration code cannot be empty!")
        Else
            If Not IsNumeric(strDecryptedRegistrationCode) Then 'is not numeric
                MsgBox("Registration code has to be a numeric value!")
            Else
                ' For an assembly named "AB" and owner "C", the expected code is 131 + 67 * 4 =
                ' 399.
                If CDbl(strDecryptedRegistrationCode) = funCalculateRPN(frmMain.GetType().Assembly.GetName().Name, Microsoft.WindowsMobile.Status.SystemState.OwnerName) Then
                    'the code matches here..., update registry
                    strCode = funEncrypt(strDecryptedRegistrationCode, keyEncryptionKey)
                    subUpdateRegistryKey("SOFTWARE\ObbeVik\")
                    subUpdateRegistryKey("SOFTWARE\ObbeVik\" & frmMain.GetType().Assembly.GetName().Name)
                    subUpdateRegistryKeyValue("SOFTWARE\ObbeVik\" & frmMain.GetType().Assembly.GetName().Name, "RegistrationCode", strCode)
                    MsgBox("Thank you for registering " & frmMain.GetType().Assembly.GetName().Name)
                Else
                    MsgBox("Registration code is invalid.")
                End If

            End If
        End If


        Exit Sub

ERR_subRegisterSoftware:
        MsgBox("Error:" & Microsoft.VisualBasic.vbLf & Err.Description)

    End Sub

    ''' <summary>
    ''' Relies on the encrypted first-run timestamp in the Run value. If the value is absent, this
    ''' counts as the first run: the timestamp is written now and the trial is reported as active.
    ''' </summary>
    Public Function funIsTrialPeriodActive() As Boolean
        On Error GoTo ERR_funIsTrialPeriodActive
        Dim strCode As String
        Dim strDecryptedCode As String
        Dim dtTrialEndDate, dtFirstExecutionDate As Date


        strCode = funGetRegistryKey("SOFTWARE\ObbeVik\" & frmMain.GetType().Assembly.GetName().Name, "Run")
        If strCode = vbNullString Or strCode = "" Then
            'Seems like first run. Update the registry primary value 
            subUpdateRegistryKey("SOFTWARE\ObbeVik\")
            subUpdateRegistryKey("SOFTWARE\ObbeVik\" & frmMain.GetType().Assembly.GetName().Name)
            ' The fixed pattern lets CDate parse the decrypted text back on later runs.
            strDecryptedCode = Format(DateAndTime.Now, "yyyy/MM/dd HH:mm:ss")
            strCode = funEncrypt(strDecryptedCode, keyEncryptionKey)
            subUpdateRegistryKeyValue("SOFTWARE\ObbeVik\" & frmMain.GetType().Assembly.GetName().Name, "Run", strCode)
            Return True
        Else
            'secondary key found in registry. Decrypt it 
            strDecryptedCode = funDecrypt(strCode, keyEncryptionKey)
            dtFirstExecutionDate = CDate(strDecryptedCode)
            ' The trial lasts 60 days from the first run, so a first run at 10:00 on day 1 stays
            ' active until 10:00 on day 61.
            dtTrialEndDate = DateAdd(DateInterval.Day, 60, dtFirstExecutionDate)

            If dtTrialEndDate > Now Then
                Return True
            Else
                Return False
            End If
        End If

ERR_funIsTrialPeriodActive:
        MsgBox("Error:" & Microsoft.VisualBasic.vbLf & Err.Description)

    End Function

    ''' <summary>
    ''' Sums the character codes of the string. Strings longer than 10 characters are cut to their
    ''' first five and last five characters, so "ABCDEFGHIJKL" is summed as "ABCDEHIJKL".
    ''' </summary>
    Public Function funCalculateRPNKey(ByVal strValue As String) As Double
        On Error GoTo ERR_funCalculateRPNKey
        Dim dblRPN As Double
        Dim lngCounter As Long

        dblRPN = 0
        If strValue.Length > 10 Then 'check to see that the length isn't too big
            strValue = Microsoft.VisualBasic.Left(strValue, 5) & Microsoft.VisualBasic.Right(strValue, 5)
        End If

        For lngCounter = 1 To strValue.Length
            ' Asc gives each character's code; for example, "A" adds 65.
            dblRPN = dblRPN + Asc(Mid(strValue, CInt(lngCounter), 1))
        Next lngCounter
        Return dblRPN

ERR_funCalculateRPNKey:
        MsgBox("Error:" & Microsoft.VisualBasic.vbLf & Err.Description)

    End Function

    ''' <summary>
    ''' Weights the owner name's sum by four and adds the application name's sum. For "AB" and "C"
    ''' this gives 131 + 268 = 399.
    ''' </summary>
    Public Function funCalculateRPN(ByVal strAppName As String, ByVal strOwnerName As String) As Double
        On Error GoTo ERR_funCalculateRPN
        Dim dblOwnerName As Double
        Dim dblAppName As Double

        Dim dblRPN As Double
        dblRPN = 0
        dblAppName = funCalculateRPNKey(strAppName)
        dblOwnerName = funCalculateRPNKey(strOwnerName)

        dblRPN = dblAppName + dblOwnerName * 4

        funCalculateRPN = dblRPN

        Exit Function

ERR_funCalculateRPN:
        MsgBox("Error:" & Microsoft.VisualBasic.vbLf & Err.Description)


    End Function


End Module
