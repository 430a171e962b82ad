' Fetches Crossref metadata for the DOI in prtDOI on a BackgroundWorker thread and stores it in
' the local SQLite database. It first calls the agency endpoint and then the works endpoint. It
' sets e.Result to "Success", "Cancelled" or a numbered "Error" code. On Success it pulls each
' field out of the works reply using patterns stored in tblMatchStrings, and fills the form's prt
' fields with "-1" wherever nothing matches. It then finds or creates the publisher and venue
' rows, inserts or updates the tblPapers row for the DOI, rebuilds the paper's author links and
' increments the success counters, with every write waiting on the shared
' GlobalVars.isDatabaseLocked flag.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.ComponentModel
Imports System.Threading
Imports System.Data.SQLite
Imports System.Web
Imports System.Text.RegularExpressions

Partial Public Class PaperSearch
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on the worker thread and reads form fields (prtDOI, strDOI, strSearchInput,
    ''' prtCurrentPaperId) while writing the prt fields directly. e.Result is the object
    ''' BackgroundWorker hands to RunWorkerCompleted. An early return with "Cancelled" leaves any
    ''' prt fields already set in their partly filled state.
    ''' </summary>
    Private Sub bgwFetchMetaDataUsingCrossref_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwFetchMetaDataUsingCrossref.DoWork
        ' Checked before any network work, so a cancel issued right after the worker starts costs
        ' nothing. Cancellation is reported through e.Result, not e.Cancel.
        If bgwFetchMetaDataUsingCrossref.CancellationPending Then
            e.Result = "Cancelled"
            Exit Sub
        End If
        Dim req As HttpWebRequest
        ' Holds the latest reply body. After the second request it is the text every stored
        ' pattern below is run against.
        Dim strResponseForReplacement As String = ""
        Try
            ' First request: the agency endpoint for the DOI, used only as a gate. A reply without
            ' status ok ends with "Error 4", and the works request is never made.
            req = DirectCast(WebRequest.Create("http://api.crossref.org/works/" & prtDOI & "/agency"), HttpWebRequest)
            Using hresp As HttpWebResponse = DirectCast(req.GetResponse(), HttpWebResponse)
                ' The 6000 ms limit applies to reads from the body stream. The wait inside
                ' GetResponse falls under the request's own Timeout, which is left at its default.
                hresp.GetResponseStream.ReadTimeout = 6000
                Dim sr As New StreamReader(hresp.GetResponseStream())
                'writes txt from URL
                strResponseForReplacement = sr.ReadToEnd()
            End Using
            ' Double quotes become single quotes, so the status test and the stored patterns can
            ' be written without escaped quotes: {"status":"ok"} becomes {'status':'ok'}. The test
            ' only finds the compact form, with no spaces around the colon.
            strResponseForReplacement = strResponseForReplacement.Replace("""", "'")
            ' Progress 1 tells the UI the agency reply arrived, whatever its status.
            bgwFetchMetaDataUsingCrossref.ReportProgress(1)
            If strResponseForReplacement.IndexOf("'status':'ok'") > -1 Then
                If bgwFetchMetaDataUsingCrossref.CancellationPending Then
                    e.Result = "Cancelled"
                    Exit Sub
                End If

                Try
                    ' Second request: the full works record for the same DOI. It replaces the
                    ' agency text in the buffer.
                    req = DirectCast(WebRequest.Create("http://api.crossref.org/works/" & prtDOI), HttpWebRequest)
                    Using hresp As HttpWebResponse = DirectCast(req.GetResponse(), HttpWebResponse)
                        hresp.GetResponseStream.ReadTimeout = 6000
                        Dim sr As New StreamReader(hresp.GetResponseStream())
                        'writes txt from URL
                        strResponseForReplacement = sr.ReadToEnd()
                    End Using
                    strResponseForReplacement = strResponseForReplacement.Replace("""", "'")

                    ' A works reply without status ok gives "Error 1". Exit Try skips both
                    ' progress 2 and the "Success" assignment.
                    If strResponseForReplacement.IndexOf("'status':'ok'") = -1 Then
                        e.Result = "Error 1"
                        Exit Try
                    End If

                    ' Progress 2 marks the works record as received with status ok.
                    bgwFetchMetaDataUsingCrossref.ReportProgress(2)

                    e.Result = "Success"
                Catch ex As Exception
                    ' A failure here may be a side effect of cancelling, so cancellation is
                    ' reported ahead of any error code.
                    If bgwFetchMetaDataUsingCrossref.CancellationPending Then
                        e.Result = "Cancelled"
                        Exit Sub
                    End If
                    e.Result = "Error"
                    ' The outcome is chosen by the exception's message text, so it depends on the
                    ' exact wording of the framework messages. A 404 from the works request counts
                    ' as "Success", and parsing then runs on the buffer, which still holds the
                    ' agency reply. A timeout gives "Error 2" and anything else gives "Error 3".
                    If ex.Message = "The remote server returned an error: (404) Not Found." Then
                        e.Result = "Success"
                    ElseIf ex.Message = "The operation has timed out." Then
                        e.Result = "Error 2"
                    Else
                        e.Result = "Error 3"
                    End If
                End Try
            Else
                e.Result = "Error 4"
            End If
        Catch ex As Exception
            ' The outer handler covers the agency request and its reading. A timeout gives "Error
            ' 5", a 404 gives "Error 6", and any other failure gives "Error 7".
            If bgwFetchMetaDataUsingCrossref.CancellationPending Then
                e.Result = "Cancelled"
                Exit Sub
            End If
            If ex.Message = "The operation has timed out." Then
                e.Result = "Error 5"
            ElseIf ex.Message = "The remote server returned an error: (404) Not Found." Then
                e.Result = "Error 6"
            Else
                e.Result = "Error 7"
            End If
        End Try
        ' Last cancel check before parsing. From here on, cancellation is only polled inside the
        ' pattern loops and in some of the lock waits.
        If bgwFetchMetaDataUsingCrossref.CancellationPending Then
            e.Result = "Cancelled"
            Exit Sub
        End If

        ' Only a "Success" result parses and stores anything. Every error code leaves the prt
        ' fields and the database as they were.
        If e.Result = "Success" Then
            Dim strPageContent As String = strResponseForReplacement
            ' "-1" marks a field as not found and is written to the database as is. The month
            ' defaults to "0" instead, and the author string starts empty so that matches can be
            ' appended to it.
            prtTitle = "-1"
            prtPublisher = "-1"
            prtAuthor = ""
            prtVolume = "-1"
            prtIssue = "-1"
            prtFirstPage = "-1"
            prtLastPage = "-1"
            Dim strType As String = "-1"
            prtConference = "-1"
            prtJournal = "-1"
            prtISSN = "-1"
            prtISBN = "-1"
            prtDateMonth = "0"
            prtDateYear = "-1"

            'TITLE
            Using cn As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                cn.Open()
                Dim cmd As New SQLiteCommand(cn)
                ' Patterns for each field are the tblMatchStrings rows under SupportedSiteId 10000
                ' with the matching Type, most used first. Capture group 1 of a match is taken as
                ' the value. For title, publisher and authors, the first row that matches wins.
                cmd.CommandText = "SELECT * FROM tblMatchStrings WHERE SupportedSiteId = 10000 AND Type='Title' ORDER BY NumOfUses DESC;"
                Using dr As SQLiteDataReader = cmd.ExecuteReader()
                    While dr.Read()
                        ' Cancellation is polled before each pattern row, so a cancel can stop
                        ' parsing partway through, with the fields filled so far left in place.
                        If bgwFetchMetaDataUsingCrossref.CancellationPending Then
                            e.Result = "Cancelled"
                            Exit Sub
                        End If
                        ' A Regex is built from each row's Regex column. An invalid pattern in the
                        ' table throws here, outside any Try, and ends the worker with that
                        ' exception.
                        Dim r As New Regex(dr.Item("Regex"))
                        Dim m As Match = r.Match(strPageContent)
                        If m.Success Then
                            prtTitle = Regex.Unescape(m.Groups(1).Value)
                            'REMOVE HTML TAGS
                            prtTitle = Regex.Replace(prtTitle, "<[^>]*>", String.Empty)
                            prtTitle = prtTitle.Trim().Replace("&amp;", "&")
                            prtTitle = HttpUtility.HtmlDecode(prtTitle).Trim()

                            ' Leaving the loop here keeps the value from the most used pattern
                            ' that matched.
                            Exit While

                        End If
                    End While
                End Using
            End Using
            'PUBLISHER
            Using cn As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                cn.Open()
                Dim cmd As New SQLiteCommand(cn)
                cmd.CommandText = "SELECT * FROM tblMatchStrings WHERE SupportedSiteId = 10000 AND Type='Publisher' ORDER BY NumOfUses DESC;"
                Using dr As SQLiteDataReader = cmd.ExecuteReader()
                    While dr.Read()
                        If bgwFetchMetaDataUsingCrossref.CancellationPending Then
                            e.Result = "Cancelled"
                            Exit Sub
                        End If
                        Dim r As New Regex(dr.Item("Regex"))
                        Dim m As Match = r.Match(strPageContent)
                        If m.Success Then
                            ' Same cleanup as the title. The cleaned name is later used verbatim
                            ' as the lookup key in tblPublishers.
                            prtPublisher = Regex.Unescape(m.Groups(1).Value)
                            'REMOVE HTML TAGS
                            prtPublisher = Regex.Replace(prtPublisher, "<[^>]*>", String.Empty)
                            prtPublisher = prtPublisher.Trim().Replace("&amp;", "&")
                            prtPublisher = HttpUtility.HtmlDecode(prtPublisher).Trim()
                            Exit While
                        End If
                    End While
                End Using
            End Using

            'AUTHORS
            Using cn As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                cn.Open()
                Dim cmd As New SQLiteCommand(cn)
                cmd.CommandText = "SELECT * FROM tblMatchStrings WHERE SupportedSiteId = 10000 AND Type='Authors' ORDER BY NumOfUses DESC;"
                Using dr As SQLiteDataReader = cmd.ExecuteReader()
                    While dr.Read()
                        If bgwFetchMetaDataUsingCrossref.CancellationPending Then
                            e.Result = "Cancelled"
                            Exit Sub
                        End If
                        Dim r As New Regex(dr.Item("Regex"))
                        ' Authors take every match of a pattern, not just the first. Each match
                        ' contributes groups 1 and 2 joined by ", ", and matches are joined by " ;
                        ' ". Two matches ("Smith","John") and ("Doe","Jane") give "Smith, John ;
                        ' Doe, Jane".
                        Dim mc As MatchCollection = r.Matches(strPageContent)
                        Dim i As Integer = 0
                        Dim strAuthor As String
                        For Each m As Match In mc
                            i += 1
                            strAuthor = Regex.Unescape(m.Groups(1).Value) & ", " & Regex.Unescape(m.Groups(2).Value)
                            prtAuthor &= strAuthor
                            ' The separator is left off after the last match, so no trailing " ; "
                            ' has to be removed.
                            If i <> mc.Count Then
                                prtAuthor &= " ; "
                            End If
                        Next
                        prtAuthor = prtAuthor.Trim()
                        ' A pattern with no matches adds nothing, and the next row is tried. The
                        ' first pattern with at least one match ends the search.
                        If mc.Count > 0 Then
                            Exit While
                        End If
                    End While
                End Using
            End Using
            ' Empty means no pattern matched. It is mapped to the same "-1" marker the other
            ' fields use, which later skips all author writes.
            If prtAuthor = "" Then
                prtAuthor = "-1"
            End If

            'TYPE
            Using cn As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                cn.Open()
                Dim cmd As New SQLiteCommand(cn)
                cmd.CommandText = "SELECT * FROM tblMatchStrings WHERE SupportedSiteId = 10000 AND Type='Type' ORDER BY NumOfUses DESC;"
                Using dr As SQLiteDataReader = cmd.ExecuteReader()
                    ' Unlike the three loops above, this loop does not stop at a match, so every
                    ' row is tried and the last one that matches, the least used among them, sets
                    ' the value. The journal, volume, issue, pages, ISSN, ISBN, month and year
                    ' loops behave the same way.
                    While dr.Read()
                        If bgwFetchMetaDataUsingCrossref.CancellationPending Then
                            e.Result = "Cancelled"
                            Exit Sub
                        End If
                        Dim r As New Regex(dr.Item("Regex"))
                        Dim m As Match = r.Match(strPageContent)
                        If m.Success Then
                            ' Type is kept raw, without unescaping or cleanup. It is only compared
                            ' with "proceedings-article" below.
                            strType = m.Groups(1).Value
                        End If
                    End While
                End Using
            End Using

            'JOURNAL or CONFERENCE
            Using cn As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                cn.Open()
                Dim cmd As New SQLiteCommand(cn)
                cmd.CommandText = "SELECT * FROM tblMatchStrings WHERE SupportedSiteId = 10000 AND Type='JournalOrConference' ORDER BY NumOfUses DESC;"
                Using dr As SQLiteDataReader = cmd.ExecuteReader()
                    While dr.Read()
                        If bgwFetchMetaDataUsingCrossref.CancellationPending Then
                            e.Result = "Cancelled"
                            Exit Sub
                        End If
                        Dim r As New Regex(dr.Item("Regex"))
                        Dim m As Match = r.Match(strPageContent)
                        If m.Success Then
                            prtJournal = Regex.Unescape(m.Groups(1).Value)

                            'If length of prtJournal contains "," ... split journal title from conference
                            Dim arr As String() = prtJournal.Split(New Char() {","c})

                            If arr.Length > 1 Then
                                If arr(0).Length > arr(1).Length Then
                                    prtJournal = arr(0)
                                Else
                                    prtJournal = arr(1)
                                End If
                            End If

                            ' Both quote kinds are removed outright here, unlike in the other
                            ' fields. Any single quotes may come from the reply's double quotes,
                            ' which were converted earlier.
                            prtJournal = prtJournal.Replace("""", "").Replace("'", "")
                            'REMOVE HTML TAGS
                            prtJournal = Regex.Replace(prtJournal, "<[^>]*>", String.Empty)
                            prtJournal = prtJournal.Trim().Replace("&amp;", "&")
                            prtJournal = HttpUtility.HtmlDecode(prtJournal).Trim()

                            ' A name that cleans down to nothing goes back to "-1", so it is never
                            ' stored as an empty venue.
                            If prtJournal = "" Then
                                prtJournal = "-1"
                            End If
                        End If
                    End While
                End Using
            End Using
            ' For a proceedings-article, the parsed venue moves into the conference field and the
            ' journal resets to "-1". Afterwards at most one of the two differs from "-1".
            If strType = "proceedings-article" Then
                prtConference = prtJournal
                prtJournal = "-1"
            End If

            'VOLUME
            Using cn As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                cn.Open()
                Dim cmd As New SQLiteCommand(cn)
                cmd.CommandText = "SELECT * FROM tblMatchStrings WHERE SupportedSiteId = 10000 AND Type='Volume' ORDER BY NumOfUses DESC;"
                Using dr As SQLiteDataReader = cmd.ExecuteReader()
                    While dr.Read()
                        If bgwFetchMetaDataUsingCrossref.CancellationPending Then
                            e.Result = "Cancelled"
                            Exit Sub
                        End If
                        Dim r As New Regex(dr.Item("Regex"))
                        Dim m As Match = r.Match(strPageContent)
                        If m.Success Then
                            prtVolume = Regex.Unescape(m.Groups(1).Value)
                        End If
                    End While
                End Using
            End Using

            'ISSUE
            Using cn As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                cn.Open()
                Dim cmd As New SQLiteCommand(cn)
                cmd.CommandText = "SELECT * FROM tblMatchStrings WHERE SupportedSiteId = 10000 AND Type='Issue' ORDER BY NumOfUses DESC;"
                Using dr As SQLiteDataReader = cmd.ExecuteReader()
                    While dr.Read()
                        If bgwFetchMetaDataUsingCrossref.CancellationPending Then
                            e.Result = "Cancelled"
                            Exit Sub
                        End If
                        Dim r As New Regex(dr.Item("Regex"))
                        Dim m As Match = r.Match(strPageContent)
                        If m.Success Then
                            prtIssue = Regex.Unescape(m.Groups(1).Value)
                        End If
                    End While
                End Using
            End Using

            'PagesNumber
            Dim strPages As String = String.Empty
            Using cn As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                cn.Open()
                Dim cmd As New SQLiteCommand(cn)
                cmd.CommandText = "SELECT * FROM tblMatchStrings WHERE SupportedSiteId = 10000 AND Type='PagesNumber' ORDER BY NumOfUses DESC;"
                Using dr As SQLiteDataReader = cmd.ExecuteReader()
                    While dr.Read()
                        If bgwFetchMetaDataUsingCrossref.CancellationPending Then
                            e.Result = "Cancelled"
                            Exit Sub
                        End If
                        Dim r As New Regex(dr.Item("Regex"))
                        Dim m As Match = r.Match(strPageContent)
                        If m.Success Then
                            strPages = Regex.Unescape(m.Groups(1).Value)
                        End If
                    End While
                End Using
            End Using

            ' Pages split at the first hyphen: "123-130" gives first page "123" and last page
            ' "130". "e1001", which has no hyphen, gives first page "e1001" and leaves last page
            ' at "-1". A blank capture leaves both at "-1".
            If strPages.Trim() <> "" Then
                If strPages.IndexOf("-") > -1 Then
                    prtFirstPage = strPages.Substring(0, strPages.IndexOf("-"))
                    prtLastPage = strPages.Substring(strPages.IndexOf("-") + 1, strPages.Length - strPages.IndexOf("-") - 1)
                Else
                    prtFirstPage = strPages
                End If
            End If

            'ISSN
            Using cn As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                cn.Open()
                Dim cmd As New SQLiteCommand(cn)
                cmd.CommandText = "SELECT * FROM tblMatchStrings WHERE SupportedSiteId = 10000 AND Type='ISSN' ORDER BY NumOfUses DESC;"
                Using dr As SQLiteDataReader = cmd.ExecuteReader()
                    While dr.Read()
                        If bgwFetchMetaDataUsingCrossref.CancellationPending Then
                            e.Result = "Cancelled"
                            Exit Sub
                        End If
                        Dim r As New Regex(dr.Item("Regex"))
                        Dim m As Match = r.Match(strPageContent)
                        If m.Success Then
                            ' Only group 1 of the winning pattern is kept, so a record with
                            ' several ISSNs (or ISBNs below) stores only what that group captured.
                            prtISSN = Regex.Unescape(m.Groups(1).Value)
                        End If
                    End While
                End Using
            End Using

            'ISBN
            Using cn As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                cn.Open()
                Dim cmd As New SQLiteCommand(cn)
                cmd.CommandText = "SELECT * FROM tblMatchStrings WHERE SupportedSiteId = 10000 AND Type='ISBN' ORDER BY NumOfUses DESC;"
                Using dr As SQLiteDataReader = cmd.ExecuteReader()
                    While dr.Read()
                        If bgwFetchMetaDataUsingCrossref.CancellationPending Then
                            e.Result = "Cancelled"
                            Exit Sub
                        End If
                        Dim r As New Regex(dr.Item("Regex"))
                        Dim m As Match = r.Match(strPageContent)
                        If m.Success Then
                            prtISBN = Regex.Unescape(m.Groups(1).Value)
                        End If
                    End While
                End Using
            End Using

            'Month
            Using cn As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                cn.Open()
                Dim cmd As New SQLiteCommand(cn)
                cmd.CommandText = "SELECT * FROM tblMatchStrings WHERE SupportedSiteId = 10000 AND Type='DateMonth' ORDER BY NumOfUses DESC;"
                Using dr As SQLiteDataReader = cmd.ExecuteReader()
                    While dr.Read()
                        If bgwFetchMetaDataUsingCrossref.CancellationPending Then
                            e.Result = "Cancelled"
                            Exit Sub
                        End If
                        Dim r As New Regex(dr.Item("Regex"))
                        Dim m As Match = r.Match(strPageContent)
                        If m.Success Then
                            ' The month passes through subMonthNameToNumber and back through
                            ' subMonthNumberToName, so prtDateMonth holds whatever form the latter
                            ' returns. The paper writes below convert it to a number again.
                            Dim cMain As New MainClass()
                            prtDateMonth = Regex.Unescape(m.Groups(1).Value)
                            prtDateMonth = cMain.subMonthNumberToName(cMain.subMonthNameToNumber(prtDateMonth))
                        End If
                    End While
                End Using
            End Using

            'DateYear
            Using cn As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                cn.Open()
                Dim cmd As New SQLiteCommand(cn)
                cmd.CommandText = "SELECT * FROM tblMatchStrings WHERE SupportedSiteId = 10000 AND Type='DateYear' ORDER BY NumOfUses DESC;"
                Using dr As SQLiteDataReader = cmd.ExecuteReader()
                    While dr.Read()
                        If bgwFetchMetaDataUsingCrossref.CancellationPending Then
                            e.Result = "Cancelled"
                            Exit Sub
                        End If
                        Dim r As New Regex(dr.Item("Regex"))
                        Dim m As Match = r.Match(strPageContent)
                        If m.Success Then
                            ' The year is kept as the unescaped capture text, with no numeric
                            ' check.
                            prtDateYear = Regex.Unescape(m.Groups(1).Value)
                        End If
                    End While
                End Using
            End Using


            Dim PublisherId As Integer = -1
            ' The publisher is looked up by exact name; if several rows share it, the last one
            ' read supplies the Id. When no publisher was parsed, PublisherId stays -1, and that
            ' is what the paper row stores.
            If prtPublisher <> "-1" Then
                Using cn As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                    cn.Open()
                    Dim cmd As New SQLiteCommand(cn)
                    cmd.CommandText = "SELECT * FROM tblPublishers WHERE Name = '" & prtPublisher.Replace("'", "''") & "';"
                    Using dr As SQLiteDataReader = cmd.ExecuteReader()
                        If dr.HasRows Then
                            While dr.Read()
                                PublisherId = dr.Item("Id")
                            End While
                        End If
                    End Using
                End Using
                ' For a new publisher, last_insert_rowid is read on the same connection as the
                ' INSERT, because SQLite reports it per connection.
                If PublisherId = -1 Then
                    ' GlobalVars.isDatabaseLocked serializes writes across threads. Each wait
                    ' sleeps 10 to 299 ms, since the upper bound of Random.Next is exclusive. An
                    ' exception releases the flag and drops the write.
                    While True
                        ' The While True runs at most once, because both the success path and the
                        ' Catch leave it. The same shape is used for every write below.
                        Try
                            While GlobalVars.isDatabaseLocked
                                Dim r As New Random()
                                Thread.Sleep(r.Next(10, 300))
                            End While
                            GlobalVars.isDatabaseLocked = True

                            Using cn As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                                cn.Open()
                                Dim cmd As New SQLiteCommand(cn)

                                cmd.CommandText = "INSERT INTO tblPublishers (Name) VALUES ('" & prtPublisher.Replace("'", "''") & "');"
                                cmd.ExecuteNonQuery()

                                cmd.CommandText = "select last_insert_rowid();"
                                PublisherId = Convert.ToInt32(cmd.ExecuteScalar())
                            End Using

                            GlobalVars.isDatabaseLocked = False
                            Exit While
                        Catch ex As Exception
                            GlobalVars.isDatabaseLocked = False
                            Exit While
                        End Try
                    End While
                End If
            End If

            Dim JournalAndConferenceId As Integer = -1
            ' An SQLiteException from the venue and paper lookups ends up in the empty Catch at
            ' the end of this block. The ids keep whatever values they had, and the author step
            ' still runs.
            Try
                Using cn As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                    cn.Open()
                    Dim cmd As New SQLiteCommand(cn)

                    ' One query checks both names, so a venue row named like either the journal or
                    ' the conference matches. The last row read supplies the Id.
                    If prtJournal <> "-1" Or prtConference <> "-1" Then
                        cmd.CommandText = "SELECT * FROM tblJournalsAndConferences WHERE Name = '" & prtJournal.Replace("'", "''") & "' OR Name = '" & prtConference.Replace("'", "''") & "';"
                        Using dr As SQLiteDataReader = cmd.ExecuteReader()
                            If dr.HasRows Then
                                While dr.Read()
                                    JournalAndConferenceId = dr.Item("Id")
                                End While
                            End If
                        End Using
                    End If
                End Using
                ' A paper with neither a journal nor a conference gets no venue row.
                If JournalAndConferenceId = -1 And (prtJournal <> "-1" Or prtConference <> "-1") Then
                    While True
                        Try
                            While GlobalVars.isDatabaseLocked
                                Dim r As New Random()
                                Thread.Sleep(r.Next(10, 300))
                            End While
                            GlobalVars.isDatabaseLocked = True

                            Using cn As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                                cn.Open()
                                Dim cmd As New SQLiteCommand(cn)
                                ' Only one of the two names can be set here, so exactly one INSERT
                                ' is chosen. Journal and Conference are flags: 1 and 0 for a
                                ' journal, 0 and 1 for a conference. URL is left empty.
                                If prtJournal <> "-1" Then
                                    cmd.CommandText = "INSERT INTO tblJournalsAndConferences (Name, URL, Journal, Conference) VALUES ('" & prtJournal.Replace("'", "''") & "','',1,0);"
                                ElseIf prtConference <> "-1" Then
                                    cmd.CommandText = "INSERT INTO tblJournalsAndConferences (Name, URL, Journal, Conference) VALUES ('" & prtConference.Replace("'", "''") & "','',0,1);"
                                End If
                                cmd.ExecuteNonQuery()

                                ' The new venue Id is read on the same connection, as with the
                                ' publisher.
                                cmd.CommandText = "select last_insert_rowid();"
                                JournalAndConferenceId = Convert.ToInt32(cmd.ExecuteScalar())
                            End Using

                            GlobalVars.isDatabaseLocked = False
                            Exit While
                        Catch ex As Exception
                            GlobalVars.isDatabaseLocked = False
                            Exit While
                        End Try
                    End While
                End If


                Using cn As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                    cn.Open()
                    Dim cmd As New SQLiteCommand(cn)

                    ' Existing papers are found by the DOI in prtDOI. A match overwrites
                    ' prtCurrentPaperId with that row's Id.
                    cmd.CommandText = "SELECT * FROM tblPapers WHERE DOI = '" & prtDOI.Replace("'", "''") & "';"
                    Using dr As SQLiteDataReader = cmd.ExecuteReader()
                        If dr.HasRows Then
                            While dr.Read()
                                prtCurrentPaperId = dr.Item("Id")
                            End While
                        End If
                    End Using
                End Using
                ' The insert branch runs only when prtCurrentPaperId is still -1. The method never
                ' resets it, so its value on entry decides the branch whenever no row has this
                ' DOI.
                If prtCurrentPaperId = -1 Then
                    Dim cMain As New MainClass()
                    While True
                        Try
                            While GlobalVars.isDatabaseLocked
                                ' This wait, and the waits for the paper update and the author
                                ' links, also poll for cancellation. They leave with "Cancelled"
                                ' and the flag untouched.
                                If bgwFetchMetaDataUsingCrossref.CancellationPending Then
                                    e.Result = "Cancelled"
                                    Exit Sub
                                End If
                                Dim r As New Random()
                                Thread.Sleep(r.Next(10, 300))
                            End While
                            GlobalVars.isDatabaseLocked = True

                            Using cn As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                                cn.Open()
                                Dim cmd As New SQLiteCommand(cn)

                                ' New row: URL comes from strSearchInput and DOI from strDOI.
                                ' Abstract is "-1", FileName and Category are empty, IsSynced is 0
                                ' and InsertDate is local time. The month goes in as the value
                                ' subMonthNameToNumber returns. The new Id comes back through
                                ' last_insert_rowid on the same connection.
                                cmd.CommandText = "INSERT INTO tblPapers (URL, PublisherId, DOI, Title, Abstract, Volume, Issue, FirstPage, LastPage, JournalAndConfreneceId, ISSN, ISBN, DateYear, DateMonth, FileName, Category, InsertDate, IsSynced)" _
                                & "VALUES ('" & strSearchInput.Replace("'", "''") & "', " & PublisherId & ", '" & strDOI.Replace("'", "''") & "', '" & prtTitle.Replace("'", "''") & "', '-1', '" & prtVolume.Replace("'", "''") & "', '" & prtIssue.Replace("'", "''") & "', '" & prtFirstPage.Replace("'", "''") & "', '" & prtLastPage.Replace("'", "''") & "', " & JournalAndConferenceId & ", '" & prtISSN.Replace("'", "''") & "', '" & prtISBN.Replace("'", "''") & "', '" & prtDateYear.Replace("'", "''") & "', '" & cMain.subMonthNameToNumber(prtDateMonth) & "','','', DATETIME('NOW', 'LOCALTIME'), 0);"
                                cmd.ExecuteScalar()

                                cmd.CommandText = "select last_insert_rowid();"
                                prtCurrentPaperId = Convert.ToInt32(cmd.ExecuteScalar())
                            End Using

                            GlobalVars.isDatabaseLocked = False
                            Exit While
                        Catch ex As Exception
                            GlobalVars.isDatabaseLocked = False
                            Exit While
                        End Try
                    End While
                Else
                    While True
                        Try
                            While GlobalVars.isDatabaseLocked
                                If bgwFetchMetaDataUsingCrossref.CancellationPending Then
                                    e.Result = "Cancelled"
                                    Exit Sub
                                End If
                                Dim r As New Random()
                                Thread.Sleep(r.Next(10, 300))
                            End While
                            GlobalVars.isDatabaseLocked = True

                            Using cn As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                                cn.Open()
                                Dim cmd As New SQLiteCommand(cn)

                                ' Every parsed field is overwritten, including "-1" sentinels, and
                                ' InsertDate is refreshed. FileName, Category and IsSynced are
                                ' left as they were. The month is stored as the insert stores it.
                                cmd.CommandText = "Update tblPapers SET PublisherId = " & PublisherId & ", URL = '" & strSearchInput.Replace("'", "''") & "', Title = '" & prtTitle.Replace("'", "''") & "', Abstract = '-1', Volume = '" & prtVolume.Replace("'", "''") & "', Issue = '" & prtIssue.Replace("'", "''") & "', FirstPage = '" & prtFirstPage.Replace("'", "''") & "', LastPage = '" & prtLastPage.Replace("'", "''") & "', JournalAndConfreneceId = '" & JournalAndConferenceId & "', ISSN = '" & prtISSN.Replace("'", "''") & "', ISBN = '" & prtISBN.Replace("'", "''") & "', DateYear = '" & prtDateYear.Replace("'", "''") & "', DateMonth = '" & New MainClass().subMonthNameToNumber(prtDateMonth) & "', InsertDate = DATETIME('NOW', 'LOCALTIME') WHERE Id=" & prtCurrentPaperId & ";"
                                cmd.ExecuteNonQuery()
                            End Using

                            GlobalVars.isDatabaseLocked = False
                            Exit While
                        Catch ex As Exception
                            GlobalVars.isDatabaseLocked = False
                            Exit While
                        End Try
                    End While
                End If
            Catch ex As SQLiteException
            End Try

            'AUTHORS
            If prtAuthor <> "-1" Then
                ' Author links are replaced, not merged. All tblAuthorsMaps rows for the paper are
                ' deleted first, so fetching the same DOI twice does not duplicate them. When no
                ' authors were parsed, the existing links are kept.
                While True
                    Try
                        While GlobalVars.isDatabaseLocked
                            Dim r As New Random()
                            Thread.Sleep(r.Next(10, 300))
                        End While
                        GlobalVars.isDatabaseLocked = True

                        Using cn As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                            cn.Open()
                            Dim cmd As New SQLiteCommand(cn)

                            cmd.CommandText = "DELETE FROM tblAuthorsMaps WHERE PaperId = '" & prtCurrentPaperId & "';"
                            cmd.ExecuteNonQuery()
                        End Using

                        GlobalVars.isDatabaseLocked = False
                        Exit While
                    Catch ex As Exception
                        GlobalVars.isDatabaseLocked = False
                        Exit While
                    End Try
                End While
                ' Splitting on ";" undoes the " ; " joins, and Trim removes the surrounding
                ' spaces: "Smith, John ; Doe, Jane" gives "Smith, John" and "Doe, Jane". The comma
                ' inside each piece stays, as part of the stored author name.
                Dim arr As String() = prtAuthor.Split(";")
                For Each author In arr
                    author = author.Trim()
                    Dim AuthorId As Integer = 0
                    Dim exists As Boolean = False

                    Using cn As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                        cn.Open()
                        Dim cmd As New SQLiteCommand(cn)
                        ' Authors are matched by exact name. An existing author reuses its Id (the
                        ' last row read if several share the name); a new one is inserted inside
                        ' the locked section below.
                        cmd.CommandText = "SELECT * FROM tblAuthors WHERE Name = '" & author.Replace("'", "''") & "';"
                        Using dr As SQLiteDataReader = cmd.ExecuteReader()
                            If dr.HasRows Then
                                exists = True
                                While dr.Read()
                                    AuthorId = dr.Item("Id")
                                End While
                            End If
                        End Using
                    End Using
                    While True
                        Try
                            While GlobalVars.isDatabaseLocked
                                If bgwFetchMetaDataUsingCrossref.CancellationPending Then
                                    e.Result = "Cancelled"
                                    Exit Sub
                                End If
                                Dim r As New Random()
                                Thread.Sleep(r.Next(10, 300))
                            End While
                            GlobalVars.isDatabaseLocked = True

                            Using cn As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                                cn.Open()
                                Dim cmd As New SQLiteCommand(cn)
                                ' An author's row insert and its link insert share one lock hold
                                ' and one connection, so last_insert_rowid refers to the author
                                ' just added.
                                If Not exists Then
                                    cmd.CommandText = "INSERT INTO tblAuthors (Name) VALUES ('" & author.Replace("'", "''") & "');"
                                    cmd.ExecuteScalar()

                                    cmd.CommandText = "select last_insert_rowid();"
                                    AuthorId = Convert.ToInt32(cmd.ExecuteScalar())
                                End If

                                ' A name that appears twice in the list gets two link rows,
                                ' because links are added per piece without checking for repeats.
                                cmd.CommandText = "INSERT INTO tblAuthorsMaps (AuthorId, PaperId) VALUES ('" & AuthorId & "', '" & prtCurrentPaperId & "');"
                                cmd.ExecuteScalar()
                            End Using

                            GlobalVars.isDatabaseLocked = False
                            Exit While
                        Catch ex As Exception
                            GlobalVars.isDatabaseLocked = False
                            Exit While
                        End Try
                    End While
                Next

            End If

            ' Adds one to both success counters on tblStatistics row 1. This runs on every Success
            ' path, even when some of the writes above threw and were dropped.
            While True
                Try
                    While GlobalVars.isDatabaseLocked
                        Dim r As New Random()
                        Thread.Sleep(r.Next(10, 300))
                    End While
                    GlobalVars.isDatabaseLocked = True

                    Using cn As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                        cn.Open()
                        Dim cmd As New SQLiteCommand(cn)

                        cmd.CommandText = "Update tblStatistics SET NumOfSuccessfulSearches = NumOfSuccessfulSearches + 1, NumOfSuccessfulSearchesTemp = NumOfSuccessfulSearchesTemp + 1 WHERE Id = 1;"
                        cmd.ExecuteNonQuery()
                    End Using

                    GlobalVars.isDatabaseLocked = False
                    Exit While
                Catch ex As Exception
                    GlobalVars.isDatabaseLocked = False
                    Exit While
                End Try
            End While
        End If
    End Sub

End Class
