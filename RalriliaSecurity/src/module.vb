Imports System.Text.RegularExpressions
Imports System.Text
Imports System.Security.Cryptography
Imports System.IO

#Region " Interfaces"

''' <summary>
''' Contract for issuing and reading two license codes. A serial number carries a drive serial and
''' two day counts. A serial key is derived from it and adds a user name and a new expiry date. Both
''' are twelve groups of four hex digits.
''' </summary>
Interface IQuadaNixModel

#Region " Methods"

	Sub GetSerialNumberInformation(ByVal SerialNumber As String, ByRef DriveSerial As Integer, ByRef DateOnClientMachine As DateTime, ByRef ExpiredDate As DateTime)

	Sub GetSerialKeyInformation(ByVal SerialKey As String, ByRef UserName As String, ByRef DriveSerial As Integer, ByRef NextExpiredDate As DateTime)

	Function CreateSerialNumber(ByVal DriveSerial As Integer, ByVal ExpiredDate As DateTime) As String

	Function CreateSerialKey(ByVal UserName As String, ByVal SerialNumber As String, ByVal NextExpiredDate As DateTime) As String

	Function IsValidSerialNumber(ByVal SerialNumber As String) As Boolean

	Function IsValidSerialKey(ByVal SerialKey As String) As Boolean

	Function CompareUserName(ByVal UserName1 As String, ByVal UserName2 As String) As Boolean

#End Region

End Interface


#End Region

#Region " Classes"

''' <summary>
''' Builds every code as a short fixed-width hex plaintext, then encrypts it, hex-encodes it and
''' splits it into hyphenated groups. Reading reverses those steps with the same key and IV.
''' </summary>
Friend MustInherit Class SymmetricAlgorithmModel(Of T As SymmetricAlgorithm)
	Implements IQuadaNixModel

#Region " Class Member Declarations"
	''' <summary>
	''' Set once by the constructor. Derived classes then assign its IV and Key, and the same
	''' instance serves every Encrypt and Decrypt call.
	''' </summary>
	Private _Provider As T
#End Region

#Region " Constructors"

	Friend Sub New(ByVal Provider As T)
		_Provider = Provider
	End Sub

#End Region

#Region " Methods"

	Friend ReadOnly Property Provider() As T
		Get
			Return _Provider
		End Get
	End Property

	''' <summary>
	''' Only the first entry of LegalBlockSizes is read. The derived constructors compare these bit
	''' sizes with byte array lengths times eight.
	''' </summary>
	Friend ReadOnly Property MinRequiredBlockLength() As Integer
		Get
			Return _Provider.LegalBlockSizes(0).MinSize
		End Get
	End Property

	Friend ReadOnly Property MaxRequiredBlockLength() As Integer
		Get
			Return _Provider.LegalBlockSizes(0).MaxSize
		End Get
	End Property

	Friend ReadOnly Property MinRequiredKeyLength() As Integer
		Get
			Return _Provider.LegalKeySizes(0).MinSize
		End Get
	End Property

	Friend ReadOnly Property MaxRequiredKeyLength() As Integer
		Get
			Return _Provider.LegalKeySizes(0).MaxSize
		End Get
	End Property

	Friend Function CompareUserName(ByVal UserName1 As String, ByVal UserName2 As String) As Boolean Implements IQuadaNixModel.CompareUserName
		' Both names are first cut or padded to the same eight characters, and case is ignored. So
		' "Bob" matches "  bob", and two long names that share their last eight characters also
		' match.
		Return String.Compare(FormatUserName(UserName1), FormatUserName(UserName2), True) = 0
	End Function

	Friend Function IsValidSerialNumber(ByVal SerialNumber As String) As Boolean Implements IQuadaNixModel.IsValidSerialNumber
		' Twelve hyphen-separated groups of four hex digits in either case: the 48 hex characters
		' of a 24-byte cipher text.
		Return Regex.Match(SerialNumber, "^[0-9a-fA-F]{4}-[0-9a-fA-F]{4}-[0-9a-fA-F]{4}-[0-9a-fA-F]{4}-[0-9a-fA-F]{4}-[0-9a-fA-F]{4}-[0-9a-fA-F]{4}-[0-9a-fA-F]{4}-[0-9a-fA-F]{4}-[0-9a-fA-F]{4}-[0-9a-fA-F]{4}-[0-9a-fA-F]{4}$").Success
	End Function

	Friend Function IsValidSerialKey(ByVal SerialKey As String) As Boolean Implements IQuadaNixModel.IsValidSerialKey
		Return Regex.Match(SerialKey, "^[0-9a-fA-F]{4}-[0-9a-fA-F]{4}-[0-9a-fA-F]{4}-[0-9a-fA-F]{4}-[0-9a-fA-F]{4}-[0-9a-fA-F]{4}-[0-9a-fA-F]{4}-[0-9a-fA-F]{4}-[0-9a-fA-F]{4}-[0-9a-fA-F]{4}-[0-9a-fA-F]{4}-[0-9a-fA-F]{4}$").Success
	End Function

	Friend Function CreateSerialNumber(ByVal DriveSerial As Integer, ByVal ExpiredDate As DateTime) As String Implements IQuadaNixModel.CreateSerialNumber
		Dim SerialNumber, strDriveSerial, strDateOnClientMachine, strExpiredDate As String
		' The plaintext is 16 characters: 8 hex digits of drive serial, then 4 for today and 4 for
		' expiry, each counted as days since 1900-01-01. For example, 2000-01-01 is 36524 days,
		' written 8EAC. A negative drive serial is written as eight two's-complement digits and
		' parses back to the same value.
		strDriveSerial = DriveSerial.ToString("X").PadLeft(8, "0"c)
		strDateOnClientMachine = Today.Subtract(New DateTime(1900, 1, 1)).Days.ToString("X").PadLeft(4, "0"c)
		' DateTime.MinValue means no expiry was given, so the expiry field repeats today's day
		' count.
		If ExpiredDate = DateTime.MinValue Then
			strExpiredDate = strDateOnClientMachine
		Else
			strExpiredDate = ExpiredDate.Subtract(New DateTime(1900, 1, 1)).Days.ToString("X").PadLeft(4, "0"c)
		End If
		SerialNumber = Encrypt(strDriveSerial & strDateOnClientMachine & strExpiredDate, CType(_Provider, SymmetricAlgorithm))
		' Encrypt adds a line terminator, and the result pads to 24 bytes in an 8-byte block. That
		' gives exactly the 48 characters sliced here.
		Return SerialNumber.Substring(0, 4) & "-" & SerialNumber.Substring(4, 4) & "-" & SerialNumber.Substring(8, 4) & "-" & SerialNumber.Substring(12, 4) & "-" & SerialNumber.Substring(16, 4) & "-" & SerialNumber.Substring(20, 4) & "-" & SerialNumber.Substring(24, 4) & "-" & SerialNumber.Substring(28, 4) & "-" & SerialNumber.Substring(32, 4) & "-" & SerialNumber.Substring(36, 4) & "-" & SerialNumber.Substring(40, 4) & "-" & SerialNumber.Substring(44, 4)
	End Function

	Friend Sub GetSerialNumberInformation(ByVal SerialNumber As String, ByRef DriveSerial As Integer, ByRef DateOnClientMachine As DateTime, ByRef ExpiredDate As DateTime) Implements IQuadaNixModel.GetSerialNumberInformation
		' Throws ArgumentException before any decryption when the text does not match the
		' twelve-group format.
		If Not IsValidSerialNumber(SerialNumber) Then Throw New ArgumentException("Serial number is invalid format.")
		Dim strSerialNumber, strDriveSerial, strDateOnClientMachine, strExpiredDate As String
		strSerialNumber = Decrypt(SerialNumber.Replace("-", ""), CType(_Provider, SymmetricAlgorithm))
		strExpiredDate = strSerialNumber.Substring(12, 4)
		strDateOnClientMachine = strSerialNumber.Substring(8, 4)
		strDriveSerial = strSerialNumber.Substring(0, 8)
		DriveSerial = Convert.ToInt32(strDriveSerial, 16)
		DateOnClientMachine = New DateTime(1900, 1, 1).AddDays(Convert.ToInt32(strDateOnClientMachine, 16))
		ExpiredDate = New DateTime(1900, 1, 1).AddDays(Convert.ToInt32(strExpiredDate, 16))
	End Sub

	Friend Function CreateSerialKey(ByVal UserName As String, ByVal SerialNumber As String, ByVal NextExpiredDate As DateTime) As String Implements IQuadaNixModel.CreateSerialKey
		Dim SerialKey, strUserName, strDriveSerial, strNextExpiredDate As String
		Dim DriveSerial As Integer, DateOnClientMachine, ExpiredDate As DateTime
		' This call checks the serial number's format and recovers its drive serial. The two dates
		' it returns are not copied into the key.
		GetSerialNumberInformation(SerialNumber, DriveSerial, DateOnClientMachine, ExpiredDate)
		strUserName = FormatUserName(UserName)
		strDriveSerial = DriveSerial.ToString("X").PadLeft(8, "0"c)
		strNextExpiredDate = NextExpiredDate.Subtract(New DateTime(1900, 1, 1)).Days.ToString("X").PadLeft(4, "0"c)
		' The plaintext is 8 name characters, 8 hex digits of drive serial and 4 of next expiry,
		' 20 in all. For an ASCII name this still encrypts to 24 bytes and 48 hex characters.
		SerialKey = Encrypt(strUserName & strDriveSerial & strNextExpiredDate, CType(_Provider, SymmetricAlgorithm))
		Return SerialKey.Substring(0, 4) & "-" & SerialKey.Substring(4, 4) & "-" & SerialKey.Substring(8, 4) & "-" & SerialKey.Substring(12, 4) & "-" & SerialKey.Substring(16, 4) & "-" & SerialKey.Substring(20, 4) & "-" & SerialKey.Substring(24, 4) & "-" & SerialKey.Substring(28, 4) & "-" & SerialKey.Substring(32, 4) & "-" & SerialKey.Substring(36, 4) & "-" & SerialKey.Substring(40, 4) & "-" & SerialKey.Substring(44, 4)
	End Function

	Friend Sub GetSerialKeyInformation(ByVal SerialKey As String, ByRef UserName As String, ByRef DriveSerial As Integer, ByRef NextExpiredDate As DateTime) Implements IQuadaNixModel.GetSerialKeyInformation
		If Not IsValidSerialKey(SerialKey) Then Throw New ArgumentException("Serial key is invalid format.")
		Dim strSerialKey, strUserName, strDriveSerial, strNextExpiredDate As String
		strSerialKey = Decrypt(SerialKey.Replace("-", ""), CType(_Provider, SymmetricAlgorithm))
		strNextExpiredDate = strSerialKey.Substring(16, 4)
		strDriveSerial = strSerialKey.Substring(8, 8)
		strUserName = strSerialKey.Substring(0, 8)
		' Trim removes the spaces FormatUserName added on the left, so "     bob" comes back as
		' "bob".
		UserName = strUserName.Trim
		DriveSerial = Convert.ToInt32(strDriveSerial, 16)
		NextExpiredDate = New DateTime(1900, 1, 1).AddDays(Convert.ToInt32(strNextExpiredDate, 16))
	End Sub

	Friend Shared Function Encrypt(ByVal TextToEncrypt As String, ByVal Provider As SymmetricAlgorithm) As String
		Dim arrBytes As Byte()
		Dim sbOutput As StringBuilder

		Using msEncrypted As New MemoryStream()
			' Disposing the writer flushes it and closes the CryptoStream, which emits the final
			' padded block. The bytes are read only after that, so the final block is included.
			Using csSecure As New CryptoStream(msEncrypted, Provider.CreateEncryptor(), CryptoStreamMode.Write)
				Using sw As New StreamWriter(csSecure)

					' WriteLine appends the line terminator that Decrypt's ReadLine later strips.
					sw.WriteLine(TextToEncrypt)

				End Using
			End Using

			arrBytes = msEncrypted.ToArray
		End Using

		sbOutput = New StringBuilder(arrBytes.Length * 2)

		For Each b As Byte In arrBytes
			' Each byte becomes two uppercase hex digits, so the output is twice the cipher
			' length.
			sbOutput.Append(b.ToString("X").PadLeft(2, "0"c))
		Next

		Return sbOutput.ToString()
	End Function

	Friend Shared Function Decrypt(ByVal TextToEncrypt As String, ByVal Provider As SymmetricAlgorithm) As String
		' The parameter holds hex cipher text, not plain text. Integer division drops a trailing
		' odd character.
		Dim iEncryptedDataLength As Integer = (TextToEncrypt.Length \ 2) - 1
		Dim arrInput(iEncryptedDataLength) As Byte

		For x As Integer = 0 To iEncryptedDataLength
			arrInput(x) = Convert.ToByte(TextToEncrypt.Substring(x * 2, 2), 16)
		Next

		Using msDecrypted As New MemoryStream(arrInput)
			Using csSecure As New CryptoStream(msDecrypted, Provider.CreateDecryptor(), CryptoStreamMode.Read)
				Using sr As New StreamReader(csSecure)
					' Returns the first decrypted line without its terminator.
					Return sr.ReadLine()
				End Using
			End Using
		End Using
	End Function

	Private Shared Function FormatUserName(ByVal UserName As String) As String
		' Pads on the left with spaces to eight characters and keeps the rightmost eight. "bob"
		' gives "     bob", and "alexander" gives "lexander".
		Return Right(UserName.PadLeft(8), 8)
	End Function

#End Region

End Class

Friend NotInheritable Class DESModel
	Inherits SymmetricAlgorithmModel(Of DESCryptoServiceProvider)

#Region " Constructors"

	Friend Sub New(ByVal IV() As Byte, ByVal Key() As Byte)
		MyBase.New(New DESCryptoServiceProvider)
		' Array lengths are in bytes and legal sizes in bits, so DES accepts only an 8-byte IV and
		' an 8-byte key. The IV is checked first, so it is the one reported when both are wrong.
		If IV.Length * 8 < Me.MinRequiredBlockLength OrElse IV.Length * 8 > Me.MaxRequiredBlockLength Then
			Throw New ArgumentException("IV")
		ElseIf Key.Length * 8 < Me.MinRequiredKeyLength OrElse Key.Length * 8 > Me.MaxRequiredKeyLength Then
			Throw New ArgumentException("Key")
		Else
			With MyBase.Provider

				.IV = IV

				.Key = Key

			End With

		End If
	End Sub

#End Region

End Class

Friend NotInheritable Class RC2Model
	Inherits SymmetricAlgorithmModel(Of RC2CryptoServiceProvider)

#Region " Constructors"

	Friend Sub New(ByVal IV() As Byte, ByVal Key() As Byte)

		MyBase.New(New RC2CryptoServiceProvider)

		' RC2 accepts an 8-byte IV and a key of 5 to 16 bytes, using the same byte-to-bit check as
		' DESModel.
		If IV.Length * 8 < Me.MinRequiredBlockLength OrElse IV.Length * 8 > Me.MaxRequiredBlockLength Then

			Throw New ArgumentException("IV")

		ElseIf Key.Length * 8 < Me.MinRequiredKeyLength OrElse Key.Length * 8 > Me.MaxRequiredKeyLength Then

			Throw New ArgumentException("Key")

		Else


			With MyBase.Provider

				.IV = IV

				.Key = Key

			End With

		End If
	End Sub

#End Region

End Class

#End Region
