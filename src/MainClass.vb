' Converts month names and numbers in both directions, and rebuilds four SQLite lookup tables from
' delimited text files. The month functions work on strings, and the result of
' subMonthNameToNumber, such as "3", is a value that subMonthNumberToName accepts. subUpdateTables
' first deletes every row of all four tables inside one transaction. It then loads sites, match
' strings, servers and mirrors in that order. For each table it downloads a text file, splits it
' into rows on line feed and cells on "|#|", trims each cell into a two-dimensional array and
' inserts one row per line. It commits only after the last table, and it returns True only when
' that commit is reached.
Imports System
Imports System.IO
Imports System.Linq
Imports System.Text.RegularExpressions
Imports System.Web
Imports System.Web.Mail
Imports System.Data.SqlClient

Public Class MainClass
    ''' <summary>
    ''' Has no declared return type, so it returns Object, which here always holds a String.
    ''' </summary>
    Public Function subMonthNameToNumber(ByVal strDateMonth As String)
        ' Lower-casing makes both the short and the full names match in any letter case. A Nothing
        ' argument throws here, because ToLower is called on it.
        strDateMonth = strDateMonth.ToLower()
        Select Case strDateMonth
            Case "jan", "january"
                ' The integer is stored into a String variable, so the result is the text "1",
                ' with no zero padding. For example, "MARCH" becomes "march" and then "3".
                strDateMonth = 1
            Case "feb", "february"
                strDateMonth = 2
            Case "mar", "march"
                strDateMonth = 3
            Case "apr", "april"
                strDateMonth = 4
            Case "may"
                strDateMonth = 5
            Case "jun", "june"
                strDateMonth = 6
            Case "jul", "july"
                strDateMonth = 7
            Case "aug", "august"
                strDateMonth = 8
            Case "sep", "september"
                strDateMonth = 9
            Case "oct", "october"
                strDateMonth = 10
            Case "nov", "november"
                strDateMonth = 11
            Case "dec", "december"
                strDateMonth = 12
        End Select
        ' Input that matches no case comes back lower-cased rather than converted. For example,
        ' "Sept" returns "sept".
        Return strDateMonth
    End Function
    ''' <summary>
    ''' Input is never trimmed, so only the exact texts below match. Months 1 to 9 accept one or two
    ''' digits, while 10 to 12 accept only two. Anything else, such as "13", " 3" or "003", is
    ''' returned unchanged.
    ''' </summary>
    Public Function subMonthNumberToName(ByVal strDateMonth As String)
        Select Case strDateMonth
            Case "1", "01"
                strDateMonth = "January"
            Case "2", "02"
                strDateMonth = "February"
            Case "3", "03"
                strDateMonth = "March"
            Case "4", "04"
                strDateMonth = "April"
            Case "5", "05"
                strDateMonth = "May"
            Case "6", "06"
                strDateMonth = "June"
            Case "7", "07"
                strDateMonth = "July"
            Case "8", "08"
                strDateMonth = "August"
            Case "9", "09"
                strDateMonth = "September"
            Case "10"
                strDateMonth = "October"
            Case "11"
                strDateMonth = "November"
            Case "12"
                strDateMonth = "December"
        End Select
        Return strDateMonth
    End Function

    ''' <summary>
    ''' Replaces the four lookup tables with the text tables from the website or the development
    ''' folder. Returns False on any exception, with no detail of the cause; the tables are then
    ''' left as they were, since the whole replacement is one transaction.
    ''' </summary>
    Public Function subUpdateTables() As Boolean
        ' Stays False unless every step in the Try completes, including the commit.
        Dim Result As Boolean = False

        Try
            ' Cells within a line are separated by "|#|" and rows by a bare line feed.
            Dim StringsPerSplit As String = "|#|"
            Dim LinesPerSplit As String = vbLf
            Dim ItemLength As Integer = 0
            Dim i As Integer = 0
            Dim j As Integer = 0
            Dim strUrl As String = String.Empty
            Dim arrTblSupportedSites As String(,)
            Dim strTblSupportedSites As String
            Dim arrLinesSupportedSites As String()
            Dim arrTblMatchStrings As String(,)
            Dim strTblMatchStrings As String
            Dim arrLinesMatchStrings As String()
            Dim arrTblServers As String(,)
            Dim strTblServers As String
            Dim arrLinesServers As String()
            Dim arrTblMirrors As String(,)
            Dim strTblMirrors As String
            Dim arrLinesMirrors As String()
            ' Sequential Id counter, reset to 1 before each table, so each table's Ids follow line
            ' order.
            Dim LoopId As Integer = 1


            ' Under the debugger the tables are read from two folders above the executable's
            ' folder. For example, bin\Debug\Cytatro.exe resolves to the folder that holds bin.
            If System.Diagnostics.Debugger.IsAttached Then
                strUrl = Directory.GetParent(Directory.GetParent(System.IO.Path.GetDirectoryName(Application.ExecutablePath)).ToString()).ToString & Path.DirectorySeparatorChar
            Else
                ' The file names are appended straight onto this base, so it must end in a
                ' separator, as the debugger branch does too.
                strUrl = My.Settings.WebsiteURL & "/CytatroPlus/Update/UpdateTables/"
            End If

            Using SqlConn As New System.Data.SQLite.SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                SqlConn.Open()
                ' Every delete and insert below runs inside this transaction. Nothing becomes
                ' permanent until the Commit at the end.
                Dim SqlTrans As System.Data.SQLite.SQLiteTransaction = SqlConn.BeginTransaction()

                ' A single command object is reused for every statement, so its text and
                ' parameters are replaced before each execution.
                Dim SqlComm As New System.Data.SQLite.SQLiteCommand(SqlConn)

                'Delete table
                SqlComm.CommandText = "DELETE FROM tblSupportedSites;"
                SqlComm.ExecuteNonQuery()

                SqlComm.CommandText = "DELETE FROM tblMatchStrings;"
                SqlComm.ExecuteNonQuery()

                SqlComm.CommandText = "DELETE FROM tblServers;"
                SqlComm.ExecuteNonQuery()

                SqlComm.CommandText = "DELETE FROM tblMirrors;"
                SqlComm.ExecuteNonQuery()

                'Update tblSupportedSites
                Using TableClient As New System.Net.WebClient
                    strTblSupportedSites = TableClient.DownloadString(strUrl & "tblSupportedSites.txt")
                End Using

                ' Rows are split on line feed only. Trim below removes the carriage return left by
                ' CRLF line ends. Line breaks at the end of the file are trimmed first, so they
                ' give no empty row.
                arrLinesSupportedSites = strTblSupportedSites.TrimEnd().Split(LinesPerSplit)

                For Each strLine In arrLinesSupportedSites
                    ' The column count comes from the first line only, because the loop exits
                    ' after one pass.
                    ItemLength = strLine.Split(StringsPerSplit).Length
                    Exit For
                Next

                ' Gives one row per line and ItemLength columns. For example, three lines whose
                ' first line yields four cells give an array of 3 by 4, with bounds (2,3).
                ReDim arrTblSupportedSites(arrLinesSupportedSites.Length - 1, ItemLength - 1)
                j = 0

                For Each strLine In arrLinesSupportedSites
                    i = 0

                    For Each strCell In strLine.Split(New String() {StringsPerSplit}, StringSplitOptions.None)
                        ' Cells a short row lacks stay Nothing. A row with more cells than the
                        ' array width throws IndexOutOfRangeException, which ends in the Catch and
                        ' returns False.
                        arrTblSupportedSites(j, i) = strCell.Trim
                        i += 1
                    Next

                    j += 1
                Next

                LoopId = 1

                For i = 0 To arrTblSupportedSites.GetUpperBound(0)
                    SqlComm.CommandText = "INSERT INTO tblSupportedSites (Id, Name, CodeName, Address, NumOfUses) VALUES (@Id,@Name,@CodeName,@Address,0);"
                    ' Clearing is needed because the same parameter names are added again on every
                    ' row. Without it the parameters would pile up on the shared command.
                    SqlComm.Parameters.Clear()
                    ' Site Ids come from the file's first cell rather than LoopId, so they keep
                    ' whatever numbering the file gives.
                    SqlComm.Parameters.AddWithValue("@Id", arrTblSupportedSites(i, 0))
                    ' If(cell, "") turns a missing cell into an empty string. An empty downloaded
                    ' file still gives one row holding a single empty cell, so reading column 1
                    ' throws.
                    SqlComm.Parameters.AddWithValue("@Name", If(arrTblSupportedSites(i, 1), ""))
                    SqlComm.Parameters.AddWithValue("@CodeName", If(arrTblSupportedSites(i, 2), ""))
                    SqlComm.Parameters.AddWithValue("@Address", If(arrTblSupportedSites(i, 3), ""))
                    SqlComm.ExecuteNonQuery()
                    LoopId += 1
                Next

                'Insert into tblMatchStrings
                Using TableClient As New System.Net.WebClient
                    strTblMatchStrings = TableClient.DownloadString(strUrl & "tblMatchStrings.txt")
                End Using

                arrLinesMatchStrings = strTblMatchStrings.TrimEnd().Split(LinesPerSplit)

                For Each strLine In arrLinesMatchStrings
                    ItemLength = strLine.Split(StringsPerSplit).Length
                    Exit For
                Next

                ReDim arrTblMatchStrings(arrLinesMatchStrings.Length - 1, ItemLength - 1)
                j = 0

                For Each strLine In arrLinesMatchStrings
                    i = 0

                    For Each strCell In strLine.Split(New String() {StringsPerSplit}, StringSplitOptions.None)
                        arrTblMatchStrings(j, i) = strCell.Trim
                        i += 1
                    Next

                    j += 1
                Next

                LoopId = 1

                For i = 0 To arrTblMatchStrings.GetUpperBound(0)
                    SqlComm.CommandText = "INSERT INTO tblMatchStrings (Id, SupportedSiteId, Type, Regex, StartRange, EndRange, NumOfUses) VALUES (@Id,@SupportedSiteId,@Type,@Regex,@StartRange,@EndRange,0);"
                    SqlComm.Parameters.Clear()
                    ' Match strings get Ids 1 to n by line position. The site they belong to comes
                    ' from the first cell.
                    SqlComm.Parameters.AddWithValue("@Id", LoopId)
                    SqlComm.Parameters.AddWithValue("@SupportedSiteId", arrTblMatchStrings(i, 0))
                    SqlComm.Parameters.AddWithValue("@Type", If(arrTblMatchStrings(i, 1), ""))
                    ' The file's column order differs from the insert order. For a line "3 |#| t
                    ' |#| 0 |#| 5 |#| re", SupportedSiteId is "3", Type "t", StartRange "0",
                    ' EndRange "5" and Regex "re".
                    SqlComm.Parameters.AddWithValue("@Regex", If(arrTblMatchStrings(i, 4), ""))
                    SqlComm.Parameters.AddWithValue("@StartRange", If(arrTblMatchStrings(i, 2), ""))
                    SqlComm.Parameters.AddWithValue("@EndRange", If(arrTblMatchStrings(i, 3), ""))
                    SqlComm.ExecuteNonQuery()
                    LoopId += 1
                Next

                'Insert into tblServers
                Using TableClient As New System.Net.WebClient
                    strTblServers = TableClient.DownloadString(strUrl & "tblServers.txt")
                End Using

                arrLinesServers = strTblServers.TrimEnd().Split(LinesPerSplit)

                For Each strLine In arrLinesServers
                    ItemLength = strLine.Split(StringsPerSplit).Length
                    Exit For
                Next

                ReDim arrTblServers(arrLinesServers.Length - 1, ItemLength - 1)
                j = 0

                For Each strLine In arrLinesServers
                    i = 0

                    For Each strCell In strLine.Split(New String() {StringsPerSplit}, StringSplitOptions.None)
                        arrTblServers(j, i) = strCell.Trim
                        i += 1
                    Next

                    j += 1
                Next

                LoopId = 1

                For i = 0 To arrTblServers.GetUpperBound(0)
                    ' NumOfUses is always reset to 0 and IsActive to 1. OrderInList comes from the
                    ' fourth cell.
                    SqlComm.CommandText = "INSERT INTO tblServers (Id, URL, SpecialString1, SpecialString2, NumOfUses, OrderInList, IsActive) VALUES (@Id,@URL,@SpecialString1,@SpecialString2,0,@OrderInList,1);"
                    SqlComm.Parameters.Clear()
                    ' Server Ids follow line order, so the third line of tblServers.txt becomes
                    ' server 3.
                    SqlComm.Parameters.AddWithValue("@Id", LoopId)
                    SqlComm.Parameters.AddWithValue("@URL", If(arrTblServers(i, 0), ""))
                    SqlComm.Parameters.AddWithValue("@SpecialString1", If(arrTblServers(i, 1), ""))
                    SqlComm.Parameters.AddWithValue("@SpecialString2", If(arrTblServers(i, 2), ""))
                    SqlComm.Parameters.AddWithValue("@OrderInList", arrTblServers(i, 3))
                    SqlComm.ExecuteNonQuery()
                    LoopId += 1
                Next

                'Insert into tblMirrors
                Using TableClient As New System.Net.WebClient
                    strTblMirrors = TableClient.DownloadString(strUrl & "tblMirrors.txt")
                End Using

                arrLinesMirrors = strTblMirrors.TrimEnd().Split(LinesPerSplit)

                For Each strLine In arrLinesMirrors
                    ItemLength = strLine.Split(StringsPerSplit).Length
                    Exit For
                Next

                ReDim arrTblMirrors(arrLinesMirrors.Length - 1, ItemLength - 1)
                j = 0

                For Each strLine In arrLinesMirrors
                    i = 0

                    For Each strCell In strLine.Split(New String() {StringsPerSplit}, StringSplitOptions.None)
                        arrTblMirrors(j, i) = strCell.Trim
                        i += 1
                    Next

                    j += 1
                Next

                LoopId = 1

                For i = 0 To arrTblMirrors.GetUpperBound(0)
                    SqlComm.CommandText = "INSERT INTO tblMirrors (Id, ServerId, OptionalPrefix, RegEx, NumOfUses, OrderInList, IsActive) VALUES (@Id,@ServerId,@OptionalPrefix,@RegEx,0,@OrderInList,1);"
                    SqlComm.Parameters.Clear()
                    SqlComm.Parameters.AddWithValue("@Id", LoopId)
                    ' Mirror cells map in file order: ServerId, OptionalPrefix, RegEx, then
                    ' OrderInList. Each missing cell falls back to an empty string.
                    SqlComm.Parameters.AddWithValue("@ServerId", If(arrTblMirrors(i, 0), ""))
                    SqlComm.Parameters.AddWithValue("@OptionalPrefix", If(arrTblMirrors(i, 1), ""))
                    SqlComm.Parameters.AddWithValue("@RegEx", If(arrTblMirrors(i, 2), ""))
                    SqlComm.Parameters.AddWithValue("@OrderInList", If(arrTblMirrors(i, 3), ""))
                    SqlComm.ExecuteNonQuery()
                    LoopId += 1
                Next

                ' This is reached only after all four downloads and inserts succeed. Any earlier
                ' exception leaves the Using block without committing.
                SqlTrans.Commit()
            End Using

            Result = True
        Catch ex As Exception
            Result = False
        End Try

        Return Result
    End Function

End Class
