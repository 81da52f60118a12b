Option Explicit On
Option Strict On

Imports System.Net
Public Class frmResolveSingle
    Private Sub mnuClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Resolves one address per call and appends one row; blank or whitespace-only input does
    ''' nothing, and an invalid address shows a message without touching the list.
    ''' </summary>
    Private Sub mnuResolve_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuResolve.Click
        Dim aScanner As New clsArpScanner
        Dim sDnsName As String = ""
        Dim sMac As String
        Dim sIP As String = ""
        sMac = ""

        If Trim(fldHost.Text).Length > 0 Then
            If Not validateIP(fldHost.Text) Then
                MsgBox("Please enter a valid IP")
                Exit Sub
            End If
            sIP = Trim(fldHost.Text)
            Dim pingIPAddress As IPAddress = IPAddress.Parse(sIP)
            Dim arpResults As String() = aScanner.ResolveMac(pingIPAddress, Nothing)
            Try
                ' GetHostEntry throws when the reverse lookup fails, so any failure leaves the
                ' host name blank instead of losing the row.
                sDnsName = Dns.GetHostEntry(pingIPAddress).HostName
            Catch
                sDnsName = ""
            End Try
            ' A host name that is only the typed address text adds nothing, so it is shown as
            ' blank.
            If sIP.Equals(sDnsName) Then sDnsName = ""
            ' The third element of the scanner's result array is what fills the MAC column.
            sMac = arpResults(2)
            'add to the list 
            Dim newListItem As New ListViewItem(pingIPAddress.ToString)
            ' Sub-items follow the column order built in the Load handler: address, host name,
            ' MAC.
            newListItem.SubItems.Add(sDnsName)
            newListItem.SubItems.Add(sMac)
            Me.lstView.Items.Add(newListItem)

        End If
    End Sub

    Private Sub frmResolveSingle_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.BackColor = Color.Gainsboro
        Me.lstView.View = View.Details
        Me.lstView.FullRowSelect = True
        ' Each column gets a third of the list width minus 2; at the designer width of 234 that is
        ' 78 - 2 = 76 pixels.
        Me.lstView.Columns.Add("IP Address", CInt(lstView.Width / 3) - 2, HorizontalAlignment.Left)
        Me.lstView.Columns.Add("Hostname", CInt(lstView.Width / 3) - 2, HorizontalAlignment.Left)
        Me.lstView.Columns.Add("MAC Address", CInt(lstView.Width / 3) - 2, HorizontalAlignment.Left)
    End Sub

    Private Sub mnuClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuClear.Click
        Me.lstView.Items.Clear()
    End Sub

    Private Sub mnuSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSave.Click
        SaveContentsToFile(Me.lstView, "Mass rDNS")
    End Sub
End Class
