' Reads machine details and converts strings with DES. GetMAC, GetZBSeries, GetIPAddress and
' GetHostname read adapter, disk and network information. EncryptDes and DecryptDes turn text into
' uppercase hex DES ciphertext and back, and both cut the key and IV the same way. RecordMAC and
' RecordCode save values under ./temp. The Veri methods return either True or VeriTime against a
' fixed cut-off, so their outcome depends only on today's date.
Imports System.IO
Imports System.Management
Imports System.Net.Mail
Imports System.Net
Imports System.Net.Sockets
Imports Sunny.UI
Imports System.Security.Cryptography
Imports System.Text

Namespace BSfunction
Public Class EncodeObject
    Public Function GetMAC(Optional qz As String = "")
        Dim mc As String
        Dim moc As ManagementObjectCollection
        Try
            ' Only NotImplementedException leads to the network-interface fallback; any other
            ' failure here propagates to the caller.
            Dim mq As ManagementClass = New ManagementClass("Win32_NetworkAdapterConfiguration")
            moc = mq.GetInstances()
        Catch ex As NotImplementedException
            'Mono 没有 WMI：取第一个启用的非回环网卡
            Dim nic = NetworkInformation.NetworkInterface.GetAllNetworkInterfaces().FirstOrDefault(Function(x) x.OperationalStatus = NetworkInformation.OperationalStatus.Up AndAlso x.NetworkInterfaceType <> NetworkInformation.NetworkInterfaceType.Loopback)
            If nic Is Nothing Then Return Nothing
            ' Each byte becomes two uppercase hex digits and the bytes are joined by colons, so
            ' six bytes give 17 characters.
            Return String.Join(":", nic.GetPhysicalAddress().GetAddressBytes().Select(Function(x) x.ToString("X2")))
        End Try
        For Each mo In moc
            ' The first adapter with IPEnabled set wins; if none has it, mc stays unset and
            ' Nothing is returned.
            If (CType(mo, ManagementObject)("IPEnabled")) = True Then
                mc = CType(mo, ManagementObject)("MacAddress").ToString()
                Exit For
            End If
        Next
        Return mc
    End Function
    Public Function GetZBSeries(Optional qz As String = "")
        Try
            Dim searcher As ManagementObjectSearcher = New ManagementObjectSearcher("Select * From Win32_DiskDrive ")
            Dim collections As ManagementObjectCollection = searcher.Get()
            Dim enumerator = collections.GetEnumerator()
            ' Only the first disk the query yields is read, and any exception on the way returns
            ' String.Empty.
            enumerator.MoveNext()
            Dim data As ManagementObject = CType(enumerator.Current, ManagementObject)
            Return data("SerialNumber")
        Catch
            Return String.Empty
        End Try
    End Function

    Public Function EncryptDes(SourceStr As String, myKey As String, myIV As String) As String
        Dim Des As DESCryptoServiceProvider = New DESCryptoServiceProvider()
        Dim inputByteArray() As Byte
        inputByteArray = Encoding.UTF8.GetBytes(SourceStr)

        ' DES needs an 8-byte key and IV, so only the first 8 characters of each are used; shorter
        ' strings make Substring throw, and non-ASCII characters become '?' bytes.
        myIV = myIV.Substring(0, 8)
        myKey = myKey.Substring(0, 8)
        Des.Key = ASCIIEncoding.ASCII.GetBytes(myKey) '建立加密对象的密钥和偏移量，此值重要，不能修改
        Des.IV = ASCIIEncoding.ASCII.GetBytes(myIV)
        Dim ms As MemoryStream = New MemoryStream()
        Dim cs As CryptoStream = New CryptoStream(ms, Des.CreateEncryptor(), CryptoStreamMode.Write)
        cs.Write(inputByteArray, 0, inputByteArray.Length)
        cs.FlushFinalBlock()
        Dim ret As New StringBuilder()
        ' With the default CBC mode and PKCS7 padding, the ciphertext is a whole number of 8-byte
        ' blocks, so 5 input bytes give 16 hex characters and 8 input bytes give 32.
        For Each b As Byte In ms.ToArray()
            ret.AppendFormat("{0:X2}", b)
        Next
        ms.Close()
        ms.Dispose()
        Des.Clear()
        Return ret.ToString()
    End Function


    Public Function DecryptDes(SourceStr As String, myKey As String, myIV As String) As String
        Dim Des As DESCryptoServiceProvider = New DESCryptoServiceProvider()
        ' Two hex characters make one byte; an odd trailing character is ignored because the
        ' length is halved with integer division.
        Dim temp(SourceStr.Length \ 2 - 1) As Byte
        Dim tempLen As Integer = SourceStr.Length \ 2
        For x As Integer = 0 To tempLen - 1
            Dim i As Integer = Convert.ToInt32(SourceStr.Substring(x * 2, 2), 16)
            temp(x) = CType(i, Byte)
        Next
        myIV = myIV.Substring(0, 8)
        myKey = myKey.Substring(0, 8)
        Des.Key = ASCIIEncoding.ASCII.GetBytes(myKey)
        Des.IV = ASCIIEncoding.ASCII.GetBytes(myIV)
        Dim ms As MemoryStream = New MemoryStream()
        Dim cs As CryptoStream = New CryptoStream(ms, Des.CreateDecryptor(), CryptoStreamMode.Write)
        cs.Write(temp, 0, temp.Length)
        ' A wrong key or IV, or text not made by EncryptDes, normally fails here with a padding
        ' error.
        cs.FlushFinalBlock()
        Return Encoding.UTF8.GetString(ms.ToArray())
    End Function
    Public Sub RecordMAC(mac As String)
        Dim rd As New TxtObject
        ' The path is relative to the current working directory, the file is overwritten, and
        ' WriteText swallows any error such as a missing temp folder.
        rd.WriteText("./temp/" & "welcomebst.log", mac)
    End Sub
    Public Sub RecordCode(code As String, Optional str As String = "veri")
        Dim rd As New TxtObject
        rd.WriteText("./temp/" & "welcomebst2.log", code)
    End Sub

    '新一代加密
    Public Function Veri_Helper(Optional logpath As String = "\\fileserver.example\share\logs\YJKlog\YJKHelper.log") As Boolean
        Return VeriTime(2024, 6, 7)
    End Function
    Public Function Veri_EHelper(Optional logpath As String = "\\fileserver.example\share\logs\YJKlog\YJKEHelper.log") As Boolean
        Return VeriTime(2024, 6, 7)
    End Function
    Public Function Veri_POST(Optional str As String = "YJKPost", Optional Record As Boolean = True) As Boolean
        Return VeriTime(2024, 6, 7)
    End Function

    Public Function VERI_SAP消能减震(Optional str As String = "XNJZ", Optional Record As Boolean = True) As Boolean
        Return VeriTime(2024, 6, 7)
    End Function

    Public Function VERI_SAPTKnew(Optional str As String = "SAPTK", Optional Record As Boolean = True) As Boolean
        Return VeriTime(2024, 6, 7)
    End Function
    Public Function Veri_SAPTK(Optional logpath As String = "\\fileserver.example\share\logs\SAP2000log\sap2k.log") As Boolean
        Return True
    End Function
    Public Function Veri_SAPXNJZ(Optional logpath As String = "\\fileserver.example\share\logs\SAP2000log\sapXNJZ.log") As Boolean
        Return True
    End Function
    Public Function GetIPAddress()
        Dim ip = Dns.GetHostAddresses(Dns.GetHostName)
        ' First throws when the host has no IPv4 address.
        Return (From p In ip
                Where p.AddressFamily = System.Net.Sockets.AddressFamily.InterNetwork
                Select s = p.ToString).First
    End Function
    Public Function GetHostname()
        Return Dns.GetHostName
    End Function
    Public Function ReadCode(Optional str As String = "veri")
        Return "Trusted"
    End Function
    Public Function ReadiniCode(inipath As String, ByRef code As String) As Boolean
        Dim Ini As New clsINi(inipath)
        ' Returns True whatever GetINI yields.
        code = Ini.GetINI("secret", "name")
        Return True
    End Function
    Public Function VeriTime(y As Integer, m As Integer, d As Integer) As Boolean
        ' True through the whole of day d of month m of year y and false from the next day on,
        ' judged by the local clock.
        Return Date.Now.Year < y OrElse (Date.Now.Year = y AndAlso (Date.Now.Month < m OrElse (Date.Now.Month = m AndAlso Date.Now.Day <= d)))
    End Function
End Class
End Namespace
