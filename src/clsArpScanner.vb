Imports System
Imports System.Net
Imports System.Net.Sockets
Imports System.Runtime.InteropServices

''' <summary>
''' Looks up a network device's host name by reverse DNS and its hardware address by sending an ARP
''' request, and turns Windows error numbers into system message text. ResolveMac calls SendARP and
''' returns a three-slot string array. LastDllErrorInfo wraps FormatMessage. The methods share no
''' state.
''' </summary>
Public Class clsArpScanner
    <DllImport("iphlpapi.dll")> _
Public Shared Function SendARP(ByVal DestIP As UInteger, _
                            ByVal SrcIP As UInteger, _
                            <Out()> ByVal pMacAddr As Byte(), _
                            ByRef PhyAddrLen As Integer) As Integer
    End Function


    Function LastDllErrorInfo(ByVal ErrN As Integer) As String

        ' The buffer length must match the nSize of 200 passed to FormatMessage.
        Dim errMsg As String = Space(200)

        FormatMessage(FormatMessageFlags.FORMAT_MESSAGE_FROM_SYSTEM, 0, ErrN, Languages.LANG_NEUTRAL, errMsg, 200, Nothing)

        ' Strips the space padding, the null terminator and the trailing line break, leaving only
        ' the message text.
        Return errMsg.Trim.Trim(ControlChars.NullChar).Trim(ControlChars.Lf).Trim(ControlChars.Cr)

    End Function

    Public Declare Ansi Function FormatMessage Lib "kernel32" Alias "FormatMessageA" (ByVal dwFlags As FormatMessageFlags, _
                                         ByRef lpSource As Integer, ByVal dwMessageId As Integer, _
                                         ByVal dwLanguageId As Languages, _
                                         ByVal lpBuffer As String, ByVal nSize As Integer, _
                                         ByRef Arguments As Integer) As Integer

    Enum FormatMessageFlags As Integer
        FORMAT_MESSAGE_ALLOCATE_BUFFER = &H100
        FORMAT_MESSAGE_ARGUMENT_ARRAY = &H2000
        FORMAT_MESSAGE_FROM_HMODULE = &H800
        FORMAT_MESSAGE_FROM_STRING = &H400
        FORMAT_MESSAGE_FROM_SYSTEM = &H1000
        FORMAT_MESSAGE_IGNORE_INSERTS = &H200
        Zero = 0
        FORMAT_MESSAGE_MAX_WIDTH_MASK = &HFF
    End Enum
    Enum Languages As Short
        LANG_NEUTRAL = &H0
        SUBLANG_DEFAULT = &H1
    End Enum

    Function ResolveMac(ByVal DestAddress As IPAddress, Optional ByVal SrcAddress As IPAddress = Nothing) As String()
        ' Slot 0 holds the host name, or Nothing if the lookup fails. Slot 1 holds the address, or
        ' the lookup's exception text. Slot 2 holds the MAC, an empty string, or exception text.
        Dim x(2) As String
        x(1) = DestAddress.ToString
        Try
            Dim Ent = System.Net.Dns.GetHostEntry(DestAddress.ToString)
            x(0) = Ent.HostName
        Catch ex As Exception
            x(1) = ex.ToString
        End Try
        Try
            Dim macAddr(5) As Byte, macAddrLen As Integer
            ' SendARP reads this as the buffer size, and six bytes fit an Ethernet address.
            macAddrLen = macAddr.Length
            ' A source of 0 leaves the choice of interface to the system. A nonzero return leaves
            ' slot 2 empty.
            Dim ret = SendARP(DestAddress.Address, 0, macAddr, macAddrLen)
            If ret <> 0 Then
                x(2) = ""
            Else
                ' Formats the bytes as hyphenated hex pairs, for example 00-1A-2B-3C-4D-5E.
                x(2) = BitConverter.ToString(macAddr, 0, 6)
            End If
        Catch ex As Exception
            x(2) = ex.ToString
        End Try
        Return x
    End Function


End Class
