Imports System.Net

''' <summary>clsArpScanner's public calls, through the stand-ins in stubs/.</summary>
Public Class ScannerTests
    <Fact>
    Public Sub ResolveMac_FillsHostAddressAndMac()
        Dim neighbour = Environment.GetEnvironmentVariable("ARP_NEIGHBOUR_IP")
        Dim slots = New clsArpScanner().ResolveMac(IPAddress.Parse(neighbour))
        ' The neighbour has no reverse name, so the lookup gives back its address.
        Assert.Equal({neighbour, neighbour, Environment.GetEnvironmentVariable("ARP_NEIGHBOUR_MAC")}, slots)
    End Sub

    <Fact>
    Public Sub LastDllErrorInfo_TrimsTheSystemMessage()
        Dim text = New clsArpScanner().LastDllErrorInfo(67)
        Assert.Contains("67", text)
        Assert.Equal(text.Trim(" "c, ControlChars.NullChar, ControlChars.Cr, ControlChars.Lf), text)
    End Sub
End Class
