' Tests frmResolveSingle by driving its controls: each test shows a new form, sets the host box,
' clicks menu items, and reads the list back as rows of cell text. Any dialog a click opens is
' answered by a Dialogs object created before that click. Dialogs answers each new form in the
' order it appears, and its Seen list lets a test check which forms opened. Tests run one at a
' time for the whole assembly because Dialogs scans Application.OpenForms, which every test
' shares.
Imports System.IO

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>The window's jobs, through frmResolveSingle as the program shows it.</summary>
Public Class FormTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new class instance for each test, so every test starts from an empty list.
    ''' </summary>
    Private ReadOnly form As New frmResolveSingle

    Public Sub New()
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
    End Sub

    Private Function Rows() As String()()
        Return form.lstView.Items.Cast(Of ListViewItem)().Select(Function(row) row.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(cell) cell.Text).ToArray()).ToArray()
    End Function

    Private Sub Resolve(ByVal host As String)
        form.fldHost.Text = host
        form.mnuResolve.PerformClick()
    End Sub

    <Fact>
    Public Sub Start_ShowsTheWindowFromTheEntryPoint()
        Assert.Equal("Mass rDNS - Single", form.Text)
        Assert.Equal({"IP Address", "Hostname", "MAC Address"}, form.lstView.Columns.Cast(Of ColumnHeader)().Select(Function(column) column.Text))
        Assert.Equal({"Close", "Menu"}, form.Menu.MenuItems.Cast(Of MenuItem)().Select(Function(item) item.Text))

        Dim main = GetType(frmResolveSingle).Assembly.EntryPoint
        ' Dialogs is created before the entry point runs, so the window that the entry point opens
        ' counts as new; the answer closes that window.
        Using shown As New Dialogs(Sub(window) window.Close())
            main.Invoke(Nothing, Nothing)
            Assert.IsType(Of frmResolveSingle)(Assert.Single(shown.Seen))
        End Using
    End Sub

    <Fact>
    Public Sub Resolve_AddsAddressHostNameAndMac()
        Dim neighbour = Environment.GetEnvironmentVariable("ARP_NEIGHBOUR_IP")
        Resolve("127.0.0.1")
        Resolve(neighbour)
        ' The expected hostname for the neighbour and the MAC for localhost are both blank.
        Assert.Equal({({"127.0.0.1", "localhost", ""}), ({neighbour, "", Environment.GetEnvironmentVariable("ARP_NEIGHBOUR_MAC")})}, Rows())
    End Sub

    <Fact>
    Public Sub Resolve_IgnoresBlankAndRejectsInvalidAddress()
        Resolve("  ")
        Assert.Empty(Rows())
        ' 300 is outside a byte, so the click should show one message box, which is accepted with
        ' its default button.
        Using box As New Dialogs(AddressOf Dialogs.Accept)
            Resolve("300.1.2.3")
            Assert.Equal("Please enter a valid IP", Dialogs.MessageText(Assert.Single(box.Seen)))
        End Using
        Assert.Empty(Rows())
    End Sub

    <Fact>
    Public Sub Save_WritesHeaderAndOneLinePerRow()
        Resolve("127.0.0.1")
        form.lstView.Items.Add(New ListViewItem({"1", "two", ""}))
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".csv")
        Using New Dialogs(Dialogs.SaveAs(path))
            form.mnuSave.PerformClick()
        End Using
        ' The header is quoted, and every line ends in CRLF; in the added row, 1 is written bare
        ' while two and the empty cell are quoted.
        Assert.Equal("""IPAddress"",""Hostname"",""MACAddress""" & vbCrLf &
                     """127.0.0.1"",""localhost"",""""" & vbCrLf &
                     "1,""two""," & """""" & vbCrLf, File.ReadAllText(path))
        File.Delete(path)
    End Sub

    <Fact>
    Public Sub Save_EmptyListShowsNoDialog()
        ' With no answers, any form that opened would be closed, but Seen must stay empty.
        Using shown As New Dialogs()
            form.mnuSave.PerformClick()
            Assert.Empty(shown.Seen)
        End Using
    End Sub

    <Fact>
    Public Sub Save_ShowsTheWriteFailure()
        form.lstView.Items.Add(New ListViewItem({"1", "two", ""}))
        Dim path = IO.Path.GetTempFileName()
        ' The lock opens the file with FileShare.None, so the write fails. The save dialog gets
        ' the path, and the next two forms are accepted; the third form seen must name the path.
        Using lock = File.Open(path, FileMode.Open, FileAccess.Read, FileShare.None), shown As New Dialogs(Dialogs.SaveAs(path), AddressOf Dialogs.Accept, AddressOf Dialogs.Accept)
            form.mnuSave.PerformClick()
            Assert.Contains(path, Dialogs.MessageText(shown.Seen(2)))
        End Using
        ' GetTempFileName makes an empty file, so zero length shows that nothing was written.
        Assert.Equal(0, New FileInfo(path).Length)
        File.Delete(path)
    End Sub

    <Fact>
    Public Sub Clear_EmptiesTheList()
        Resolve("127.0.0.1")
        form.mnuClear.PerformClick()
        Assert.Empty(Rows())
    End Sub

    <Fact>
    Public Sub Close_ClosesTheWindow()
        form.mnuClose.PerformClick()
        Assert.True(form.IsDisposed)
    End Sub
End Class
