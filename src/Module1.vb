Option Compare Text
Option Explicit On
Option Strict On

Module Module1
    Public Const PING_TIMEOUT As Integer = 300
    Public Const SLEEP_TIME As Integer = 100


    ''' <summary>
    ''' Removes the last character of the trimmed text, so a CSV line ending in a quote and comma
    ''' loses only the trailing comma; empty text stays empty and a single character becomes empty.
    ''' </summary>
    Public Function DropChar(ByVal sText As String, Optional ByVal iCharToDrop As Integer = 1) As String
        Try
            Dim strTemp As String = Trim(LTrim(sText))

            strTemp = strLeft(strTemp, strTemp.Length - 1)

            Return strTemp
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Returns the first i characters, or s unchanged when i reaches its length or s is empty.
    ''' </summary>
    Private Function strLeft(ByVal s As String, ByVal i As Integer) As String
        If Not (i >= s.Length Or s.Length < 1) Then
            s = s.Substring(0, i)
        End If
        Return s
    End Function

   

    Public Function validateIP(ByVal IP_Address As String) As Boolean
        'Initializes the variables to be used      
        Dim i As Integer
        Dim n As Long
        Dim myarr() As String
        'Checks for an empty string
        If IP_Address.Equals("") Then
            Return False
        End If

        'splits the string into an array
        Try
            myarr = Split(IP_Address, ".")
            'Checks if the array contains any items
            If IsArray(myarr) Then
                'Loops through the array; any part which is not a byte number raises an error
                For i = LBound(myarr) To UBound(myarr)
                    n = n + 1
                    myarr(i) = CStr(CByte(myarr(i)))
                Next i
                Return (n = 4)
            End If
        Catch
            Return (False)
        End Try
    End Function

    ''' <summary>
    ''' Writes the list as CSV to a file the user picks: a header of column captions, then one line
    ''' per item; an empty list shows no dialog and writes nothing.
    ''' </summary>
    Public Sub SaveContentsToFile(ByRef lst As ListView, ByVal Filename As String)
        Dim SaveFileDialog1 As New SaveFileDialog
        Dim sFilePath As String
        Dim iColumn As Integer
        Dim oWriter As IO.StreamWriter = Nothing
        Dim lvItem As ListViewItem
        Dim sLine As String = ""
        Dim sHeader As String = ""
        Dim sQuote As String = ControlChars.Quote
        Dim qSeparator As String = ControlChars.Quote & ","
        If lst.Items.Count > 0 Then
            SaveFileDialog1.FileName = Filename
            SaveFileDialog1.Filter = "CSV Files (*.csv)|*.csv"
            Dim dr As DialogResult = SaveFileDialog1.ShowDialog
            If dr = Windows.Forms.DialogResult.OK Then
                sFilePath = SaveFileDialog1.FileName
                Try
                    oWriter = New System.IO.StreamWriter(sFilePath)

                    For iColumn = 0 To lst.Columns.Count - 1
                        ' Spaces are removed from each caption (IP Address becomes IPAddress),
                        ' which is quoted and followed by a comma; DropChar strips the final
                        ' comma.
                        sHeader = sHeader & sQuote & Replace(lst.Columns(iColumn).Text, " ", "", 1, -1, CompareMethod.Binary) & qSeparator
                    Next
                    oWriter.Write(DropChar(sHeader, 1) & ControlChars.CrLf)
                    sHeader = ""

                    For Each lvItem In lst.Items
                        For iColumn = 0 To lvItem.SubItems.Count - 1
                            ' Numeric text is written bare and anything else quoted, so a blank
                            ' host name becomes an empty quoted field.
                            sLine = sLine & CStr(IIf(IsNumeric(lvItem.SubItems(iColumn).Text), lvItem.SubItems(iColumn).Text & ",", sQuote & lvItem.SubItems(iColumn).Text & qSeparator))
                        Next
                        oWriter.Write(DropChar(sLine, 1) & ControlChars.CrLf)
                        sLine = ""
                    Next

                    oWriter.Close()
                Catch
                    ' Any failure creating or writing the file is shown as a message instead of
                    ' reaching the caller, and a file left open is closed.
                    MsgBox(Err.Description)
                    If oWriter IsNot Nothing Then
                        Try
                            oWriter.Close()
                        Catch
                            ' Writing what is left fails as before, and that failure was just shown.
                        End Try
                    End If
                End Try
            End If
        End If
    End Sub


End Module
