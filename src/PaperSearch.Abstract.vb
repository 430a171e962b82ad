' Fetches a paper's web page in a background worker and fills in its missing bibliographic details
' from that page, using regular expressions stored per supported site in the local SQLite
' database. Control runs in order: get the HTML (download it, or reuse prtFetchedHtmlCode), find
' the site by matching the final response URL against tblSupportedSites, then run one lookup block
' per field, and finish with a single UPDATE of tblPapers for prtCurrentPaperId. Each block runs
' only while its form-level field still holds its "not found" marker ("-1", "" for authors, "0"
' for month), so values set by the caller are kept. Writes share the GlobalVars.isDatabaseLocked
' handshake with other code, and cancellation ends the method early with e.Result = "Cancelled".
Imports Microsoft.VisualBasic
Imports System
Imports System.Threading
Imports System.Net
Imports System.Text
Imports System.IO
Imports System.IO.Path
Imports System.Security.Cryptography
Imports System.Windows.Forms.ListView
Imports System.Text.RegularExpressions
Imports System.Web

Imports System.Data.SqlClient

Imports System.Data.SQLite

Imports System.Collections.Generic

Imports System.Threading.Thread


Partial Public Class PaperSearch
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checking for cancellation before any network or database work lets a cancel that arrives
    ''' before the worker starts return at once.
    ''' </summary>
    Private Sub bgwFetchAbstract_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwFetchAbstract.DoWork
        If (bgwFetchAbstract.CancellationPending = True) Then
            e.Result = "Cancelled"
            Return
        End If

        ' Set by the publisher, authors, page, journal, conference, ISSN, ISBN, month and year
        ' lookups, but not by abstract, title, volume or issue. It decides both e.Result and
        ' whether the metadata columns are written at the end.
        Dim MatchStringUsed As Boolean = False
        Dim myHtmlStringBuilder As New System.Text.StringBuilder
        Dim htmlstring As String = String.Empty
        Dim link As String = String.Empty
        ' Reused HTML skips both the request and the site detection. The prtSupportedSiteId
        ' already set is used as it stands, and the quote replacement done on downloaded pages is
        ' not applied to it.
        If prtFetchedHtmlCode = String.Empty Then

            If prtInputType = "DOI" Then
                link = "http://dx.doi.org/" & prtSearchInput
            Else
                link = prtSearchInput
            End If


            Try
                Dim cookieJar As New CookieContainer
                ' HttpWebRequest follows redirects by default, so ResponseUri below is the final
                ' page's address, not the DOI resolver. The cookie container carries cookies set
                ' by earlier hops of the redirect chain into later hops.
                Dim req_url = DirectCast(WebRequest.Create(link), HttpWebRequest)
                req_url.CookieContainer = cookieJar
                req_url.KeepAlive = False
                ' Compressed responses are decoded here, so ReadToEnd below returns plain text
                ' that the stored patterns can match.
                req_url.AutomaticDecompression = DecompressionMethods.GZip Or DecompressionMethods.Deflate

                ' The timeout is 6000 ms. A timeout raises a WebException, which is handled by the
                ' catch below and leaves htmlstring empty unless the 401 case applies.
                req_url.Timeout = 6000
                Using url_response = DirectCast(req_url.GetResponse(), HttpWebResponse)

                    ' We look for the source base site (DOI, ScienceDirect, IEEE ...)
                    Using cn As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                        cn.Open()
                        Dim SupportedSitesCmd As New SQLiteCommand(cn)

                        ' Sites are tried most-used first, and the first row whose CodeName
                        ' appears in the lowercased final URL wins. For example, a CodeName
                        ' "sciencedirect" matches any URL containing that text. Because the URL is
                        ' lowercased, a CodeName with capital letters cannot match.
                        SupportedSitesCmd.CommandText = "SELECT * FROM tblSupportedSites ORDER BY NumOfUses DESC;"
                        Dim SupportedSitesDr As SQLiteDataReader = SupportedSitesCmd.ExecuteReader()

                        ' If no row matches, prtSupportedSiteId keeps whatever value it had before
                        ' this call.
                        While SupportedSitesDr.Read()
                            If (bgwFetchAbstract.CancellationPending = True) Then
                                e.Result = "Cancelled"
                                Return
                            End If

                            If (url_response.ResponseUri.ToString.ToLower.Contains(SupportedSitesDr("CodeName"))) Then
                                prtSupportedSiteId = CInt(SupportedSitesDr("Id"))
                                Exit While
                            End If
                        End While

                        SupportedSitesDr.Close()
                    End Using

                    ' The page body is read only when a site is known. Otherwise the builder stays
                    ' empty and every lookup below is skipped.
                    If (prtSupportedSiteId > -1) Then
                        Dim dataStream As IO.Stream = url_response.GetResponseStream()
                        Dim sr As New IO.StreamReader(dataStream)
                        myHtmlStringBuilder.Append(sr.ReadToEnd())
                    End If

                End Using



                ' Double quotes become single quotes before matching, so stored patterns must
                ' expect single-quoted attributes. For example, content="x" becomes content='x'.
                myHtmlStringBuilder.Replace(Chr(34), "'")
                htmlstring = myHtmlStringBuilder.ToString()

            Catch ex As WebException

                ' A cancellation that arrives during a failing request is reported as "Cancelled"
                ' rather than being treated as a network error.
                If (bgwFetchAbstract.CancellationPending = True) Then
                    e.Result = "Cancelled"
                    Return
                End If

                ' Only a WebException whose message is exactly this English 401 text has its error
                ' body kept as the page. Any other network failure leaves htmlstring empty. The
                ' exception is thrown before site detection runs, so this body is used only if
                ' prtSupportedSiteId was already set.
                If (ex.Message = "The remote server returned an error: (401) Unauthorized.") Then
                    Dim data As IO.Stream = ex.Response.GetResponseStream()
                    Dim reader As New IO.StreamReader(data)
                    myHtmlStringBuilder.Append(reader.ReadToEnd())
                    ex.Response.Close()

                    myHtmlStringBuilder.Replace(Chr(34), "'")
                    htmlstring = myHtmlStringBuilder.ToString() 'here I got the response' 
                End If

            End Try
        Else
            htmlstring = prtFetchedHtmlCode
        End If

        ' Every lookup and write below depends on a known site. With no site, the method ends
        ' without touching the database and leaves e.Result unset.
        If (prtSupportedSiteId > -1) Then


            '============================================================
            '========================================  START Abstract Lookup
            Dim NewAbstract As String = "-1"
            ''=====================================

            prtMatchStringPendingUpdateId = -1
            ' Abstract patterns for this site are tried most-used first. The first pattern that
            ' matches wins, and its group 1 must capture the abstract text.
            Using cnAbs As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                cnAbs.Open()
                Dim cmdAbs As New SQLiteCommand(cnAbs)
                cmdAbs.CommandText = "SELECT * FROM tblMatchStrings WHERE SupportedSiteId = " & prtSupportedSiteId & " AND Type='Abstract' ORDER BY NumOfUses DESC;"
                Using dr As SQLiteDataReader = cmdAbs.ExecuteReader()
                    While dr.Read()
                        If (bgwFetchAbstract.CancellationPending = True) Then
                            e.Result = "Cancelled"
                            Return
                        End If

                        ' Each pattern is compiled from its stored row. A stored pattern that is
                        ' not a valid regex throws out of DoWork, and the BackgroundWorker then
                        ' reports that exception in RunWorkerCompleted.
                        Dim reg As New Regex(dr("Regex"))
                        Dim regMatch As Match = reg.Match(htmlstring)
                        If (regMatch.Success) Then
                            prtMatchStringPendingUpdateId = CInt(dr("Id"))
                            NewAbstract = Regex.Unescape(regMatch.Groups(1).Value)
                            NewAbstract = Regex.Replace(NewAbstract, "<[^>]*>", String.Empty)
                            NewAbstract = NewAbstract.Replace("&amp;", "&").Trim()
                            NewAbstract = HttpUtility.HtmlDecode(NewAbstract).Trim()
                            Exit While
                        End If
                    End While
                End Using
            End Using

            ' Bumping NumOfUses for the winning pattern moves it up the ORDER BY for later runs,
            ' so patterns that keep matching are tried first.
            If (prtMatchStringPendingUpdateId > -1) Then
                ' Every write in this method follows the same handshake on
                ' GlobalVars.isDatabaseLocked. It waits in random 10 to 299 ms steps while the
                ' flag is set (Random.Next excludes the upper bound), takes the flag, writes on a
                ' fresh connection, then releases it. An exception releases the flag and drops
                ' that write, so the loop ends either way.
                Do While (True)
                    Try
                        Do While (GlobalVars.isDatabaseLocked = True)
                            Dim rndTime As New Random
                            Thread.Sleep(rndTime.Next(10, 300))
                        Loop
                        GlobalVars.isDatabaseLocked = True
                        Using cnAbsUsage As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                            cnAbsUsage.Open()

                            Dim cmdAbsUsage As New SQLiteCommand(cnAbsUsage)

                            cmdAbsUsage.CommandText = "Update tblMatchStrings SET NumOfUses=NumOfUses+1 WHERE Id=" & prtMatchStringPendingUpdateId & ";"
                            cmdAbsUsage.ExecuteNonQuery()
                        End Using
                        GlobalVars.isDatabaseLocked = False

                        Exit Do
                    Catch ex As Exception
                        GlobalVars.isDatabaseLocked = False
                        Exit Do
                    End Try

                Loop
            End If


            ' Holds -1 until the publisher is found in tblPublishers or inserted. It is written to
            ' PublisherId only when prtPublisher is not "-1".
            Dim PublisherId As Integer = -1

            '============================================================
            '========================================  START Title Lookup
            ''=====================================

            prtMatchStringPendingUpdateId = -1
            ' The pending id was reset just above, so the abstract's pattern is not counted a
            ' second time here. The title is trimmed before &amp; is replaced, unlike the
            ' abstract, but it ends trimmed after decoding either way.
            If (prtTitle = "-1") Then

                Using cnTitle As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                    cnTitle.Open()
                    Dim cmdTitle As New SQLiteCommand(cnTitle)
                    cmdTitle.CommandText = "SELECT * FROM tblMatchStrings WHERE SupportedSiteId = " & prtSupportedSiteId & " AND Type='Title' ORDER BY NumOfUses DESC;"
                    Using dr As SQLiteDataReader = cmdTitle.ExecuteReader()
                        While dr.Read()
                            If (bgwFetchAbstract.CancellationPending = True) Then
                                e.Result = "Cancelled"
                                Return
                            End If

                            Dim reg As New Regex(dr("Regex"))
                            Dim regMatch As Match = reg.Match(htmlstring)
                            If (regMatch.Success) Then
                                prtTitle = Regex.Unescape(regMatch.Groups(1).Value)
                                prtTitle = Regex.Replace(prtTitle, "<[^>]*>", String.Empty)
                                prtTitle = prtTitle.Trim.Replace("&amp;", "&")
                                prtTitle = HttpUtility.HtmlDecode(prtTitle).Trim
                                prtMatchStringPendingUpdateId = CInt(dr("Id"))
                                Exit While
                            End If
                        End While
                    End Using
                End Using

                ' Same usage bump as for the abstract, applied to the title pattern that matched.
                If (prtMatchStringPendingUpdateId > -1) Then
                    Do While (True)
                        Try
                            Do While (GlobalVars.isDatabaseLocked = True)
                                Dim rndTime As New Random
                                Thread.Sleep(rndTime.Next(10, 300))
                            Loop
                            GlobalVars.isDatabaseLocked = True
                            Using cnTitleUsage As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                                cnTitleUsage.Open()

                                Dim cmdTitleUsage As New SQLiteCommand(cnTitleUsage)

                                cmdTitleUsage.CommandText = "Update tblMatchStrings SET NumOfUses=NumOfUses+1 WHERE Id=" & prtMatchStringPendingUpdateId & ";"
                                cmdTitleUsage.ExecuteNonQuery()
                            End Using
                            GlobalVars.isDatabaseLocked = False

                            Exit Do
                        Catch ex As Exception
                            GlobalVars.isDatabaseLocked = False
                            Exit Do
                        End Try

                    Loop
                End If

            End If

            '============================================================
            '========================================  START Publisher Lookup
            ''=====================================

            PublisherId = -1
            ' Publisher patterns do not get a NumOfUses bump, so their order depends only on
            ' counts kept elsewhere.
            If (prtPublisher = "-1") Then

                Using cnPub As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                    cnPub.Open()
                    Dim cmdPub As New SQLiteCommand(cnPub)
                    cmdPub.CommandText = "SELECT * FROM tblMatchStrings WHERE SupportedSiteId = " & prtSupportedSiteId & " AND Type='Publisher' ORDER BY NumOfUses DESC;"
                    Using dr As SQLiteDataReader = cmdPub.ExecuteReader()
                        While dr.Read()
                            If (bgwFetchAbstract.CancellationPending = True) Then
                                e.Result = "Cancelled"
                                Return
                            End If

                            Dim reg As New Regex(dr("Regex"))
                            Dim regMatch As Match = reg.Match(htmlstring)
                            If (regMatch.Success) Then
                                MatchStringUsed = True
                                prtPublisher = Regex.Unescape(regMatch.Groups(1).Value)
                                prtPublisher = Regex.Replace(prtPublisher, "<[^>]*>", String.Empty)
                                prtPublisher = prtPublisher.Trim.Replace("&amp;", "&")
                                prtPublisher = HttpUtility.HtmlDecode(prtPublisher).Trim
                                Exit While
                            End If
                        End While
                    End Using
                End Using

                ' The name must match exactly after quote doubling. If several rows share the
                ' name, the loop leaves PublisherId at the last row read.
                If (prtPublisher <> "-1") Then
                    Using cnPubCheck As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                        cnPubCheck.Open()
                        Dim cmdPubCheck As New SQLiteCommand(cnPubCheck)
                        cmdPubCheck.CommandText = "SELECT * FROM tblPublishers WHERE Name = '" & prtPublisher.Replace("'", "''") & "';"
                        Using drPubCheck As SQLiteDataReader = cmdPubCheck.ExecuteReader()
                            If drPubCheck.HasRows Then
                                While drPubCheck.Read
                                    PublisherId = CInt(drPubCheck("Id"))
                                End While

                            End If

                        End Using
                    End Using

                    ' The insert and last_insert_rowid run on the same connection, because SQLite
                    ' reports the last inserted row per connection. If either step throws, the
                    ' loop gives up and PublisherId stays -1.
                    If (PublisherId = -1) Then
                        Do While (True)
                            Try
                                Do While (GlobalVars.isDatabaseLocked = True)
                                    Dim rndTime As New Random
                                    Thread.Sleep(rndTime.Next(10, 300))
                                Loop
                                GlobalVars.isDatabaseLocked = True
                                Using cnPubInsert As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                                    cnPubInsert.Open()

                                    Dim cmdPubInsert As New SQLiteCommand(cnPubInsert)

                                    'start: Insert Publisher
                                    cmdPubInsert.CommandText = "INSERT INTO tblPublishers (Name) VALUES ('" & prtPublisher.Replace("'", "''") & "');"
                                    cmdPubInsert.ExecuteNonQuery()

                                    'start: Get last_insert_rowid()
                                    cmdPubInsert.CommandText = "select last_insert_rowid();"
                                    PublisherId = Convert.ToInt32(cmdPubInsert.ExecuteScalar())
                                End Using
                                GlobalVars.isDatabaseLocked = False
                                Exit Do
                            Catch ex As Exception
                                GlobalVars.isDatabaseLocked = False
                                Exit Do
                            End Try
                        Loop
                    End If
                End If
            End If

            '============================================================
            '========================================  START Authors Lookp
            ''=====================================

            If (prtAuthor = "") Then

                Using cnAuth As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                    cnAuth.Open()
                    Dim cmdAuth As New SQLiteCommand(cnAuth)
                    cmdAuth.CommandText = "SELECT * FROM tblMatchStrings WHERE SupportedSiteId = " & prtSupportedSiteId & " AND Type='Authors' ORDER BY NumOfUses DESC;"
                    Using dr As SQLiteDataReader = cmdAuth.ExecuteReader()
                        While dr.Read()
                            If (bgwFetchAbstract.CancellationPending = True) Then
                                e.Result = "Cancelled"
                                Return
                            End If

                            ' Authors use Matches rather than Match. Every occurrence of the
                            ' pattern is one author, and group 1 of each is the name. The first
                            ' pattern with at least one match ends the search.
                            Dim reg As Regex = New Regex(dr("Regex"))
                            Dim matches As MatchCollection = reg.Matches(htmlstring)
                            Dim authorMatch As Match
                            Dim authorName As String
                            Dim authorCount As Integer = 0

                            For Each authorMatch In matches
                                authorCount += 1
                                authorName = Regex.Unescape(authorMatch.Groups(1).Value)
                                prtAuthor += authorName

                                ' The separator is added after every name except the last. For
                                ' example, matches "A", "B", "C" build "A; B; C" with no trailing
                                ' "; ".
                                If (authorCount <> matches.Count) Then
                                    prtAuthor += "; "

                                End If
                            Next
                            ' A pattern with zero matches appends nothing, so prtAuthor stays ""
                            ' and the next pattern is tried.
                            prtAuthor = prtAuthor.Trim
                            If (matches.Count > 0) Then
                                MatchStringUsed = True
                                Exit While
                            End If
                        End While
                    End Using
                End Using

                ' After the lookup, "-1" replaces "" so the author list is not treated as still
                ' pending.
                If (prtAuthor = "") Then
                    prtAuthor = "-1"
                End If

                ' The paper's existing author maps are deleted first, so re-running the fetch
                ' rebuilds the list instead of adding duplicate maps.
                If (prtAuthor <> "-1") Then
                    Using cnAuthUpdate As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                        cnAuthUpdate.Open()
                        Dim cmdAuthUpdate As New SQLiteCommand(cnAuthUpdate)

                        'Start: Delete all authors in tblAuthorsMaps that has PaperId = prtCurrentPaperId
                        cmdAuthUpdate.CommandText = "DELETE FROM tblAuthorsMaps WHERE PaperId = '" & prtCurrentPaperId & "';"
                        cmdAuthUpdate.ExecuteNonQuery()
                    End Using

                    ' The joined list is split back on ';' and each piece is trimmed. For example,
                    ' "A; B" gives "A" and "B".
                    Dim SinglePaperAuthors As String() = prtAuthor.Split(";"c)
                    For Each SingleAuthor As String In SinglePaperAuthors
                        If (bgwFetchAbstract.CancellationPending = True) Then
                            e.Result = "Cancelled"
                            Return
                        End If

                        Dim AuthorExists As Boolean = False
                        SingleAuthor = SingleAuthor.Trim
                        Dim AuthorId As Integer = 0

                        ' Author names are matched exactly. If several rows share a name, the last
                        ' row's Id is used.
                        Using cnAuthCheck As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                            cnAuthCheck.Open()
                            Dim cmdAuthCheck As New SQLiteCommand(cnAuthCheck)
                            cmdAuthCheck.CommandText = "SELECT * FROM tblAuthors WHERE Name = '" & SingleAuthor.Replace("'", "''") & "';"
                            Using drAuthCheck As SQLiteDataReader = cmdAuthCheck.ExecuteReader()
                                If drAuthCheck.HasRows Then
                                    AuthorExists = True
                                    While drAuthCheck.Read
                                        AuthorId = CInt(drAuthCheck("Id"))
                                    End While
                                End If
                            End Using
                        End Using

                        ' A new author's row, its id and its map to the paper are all written
                        ' under one hold of the lock and on one connection, so last_insert_rowid
                        ' refers to this insert.
                        If (AuthorExists = False) Then
                            Do While (True)
                                Try
                                    Do While (GlobalVars.isDatabaseLocked = True)
                                        ' Checking for cancellation inside the wait lets a cancel
                                        ' end the method even while another writer holds the flag.
                                        If (bgwFetchAbstract.CancellationPending = True) Then
                                            e.Result = "Cancelled"
                                            Return
                                        End If
                                        Dim rndTime As New Random
                                        Thread.Sleep(rndTime.Next(10, 300))
                                    Loop
                                    GlobalVars.isDatabaseLocked = True

                                    Using cnAuthInsert As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                                        cnAuthInsert.Open()

                                        Dim cmdAuthInsert As New SQLiteCommand(cnAuthInsert)

                                        'Start: Add New Author
                                        cmdAuthInsert.CommandText = "INSERT INTO tblAuthors (Name) VALUES ('" & SingleAuthor.Replace("'", "''") & "');"
                                        cmdAuthInsert.ExecuteNonQuery()

                                        'start: Get last_insert_rowid()
                                        cmdAuthInsert.CommandText = "select last_insert_rowid();"
                                        AuthorId = Convert.ToInt32(cmdAuthInsert.ExecuteScalar())

                                        'Start: Add New Author Map
                                        cmdAuthInsert.CommandText = "INSERT INTO tblAuthorsMaps (AuthorId, PaperId) VALUES ('" & AuthorId & "', '" & prtCurrentPaperId & "');"
                                        cmdAuthInsert.ExecuteNonQuery()

                                    End Using
                                    GlobalVars.isDatabaseLocked = False


                                    Exit Do
                                Catch ex As Exception
                                    GlobalVars.isDatabaseLocked = False
                                    Exit Do
                                End Try
                            Loop

                        Else
                            'Start: Add Author Map for an existing Author
                            Using cnMapInsert As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                                cnMapInsert.Open()
                                Dim cmdMapInsert As New SQLiteCommand(cnMapInsert)
                                cmdMapInsert.CommandText = "INSERT INTO tblAuthorsMaps (AuthorId, PaperId) VALUES ('" & AuthorId & "', '" & prtCurrentPaperId & "');"
                                cmdMapInsert.ExecuteNonQuery()
                            End Using
                        End If
                    Next
                End If

            End If


            '============================================================
            '========================================  START Volume Lookup
            ''=====================================

            If (prtVolume = "-1") Then
                ' Volume and issue take group 1 raw, without unescaping or tag stripping. They do
                ' not set MatchStringUsed, so if nothing else matches they are found but not
                ' written.
                Using cnVol As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                    cnVol.Open()
                    Dim cmdVol As New SQLiteCommand(cnVol)
                    cmdVol.CommandText = "SELECT * FROM tblMatchStrings WHERE SupportedSiteId = " & prtSupportedSiteId & " AND Type='Volume' ORDER BY NumOfUses DESC;"
                    Using dr As SQLiteDataReader = cmdVol.ExecuteReader()
                        While dr.Read()
                            Dim reg As New Regex(dr("Regex"))
                            Dim regMatch As Match = reg.Match(htmlstring)
                            If (regMatch.Success) Then
                                prtVolume = regMatch.Groups(1).Value
                                Exit While
                            End If
                        End While
                    End Using
                End Using

            End If

            '============================================================
            '========================================  START Issue Lookup
            ''=====================================

            If (prtIssue = "-1") Then
                ' As with volume, the first pattern that matches supplies the raw group 1 value.
                Using cnIssue As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                    cnIssue.Open()
                    Dim cmdIssue As New SQLiteCommand(cnIssue)
                    cmdIssue.CommandText = "SELECT * FROM tblMatchStrings WHERE SupportedSiteId = " & prtSupportedSiteId & " AND Type='Issue' ORDER BY NumOfUses DESC;"
                    Using dr As SQLiteDataReader = cmdIssue.ExecuteReader()
                        While dr.Read()
                            Dim reg As New Regex(dr("Regex"))
                            Dim regMatch As Match = reg.Match(htmlstring)
                            If (regMatch.Success) Then
                                prtIssue = regMatch.Groups(1).Value
                                Exit While
                            End If
                        End While
                    End Using
                End Using

            End If

            '============================================================
            '========================================  START FirstPage Lookup
            ''=====================================

            If (prtFirstPage = "-1" And prtLastPage = "-1") Then
                '============================================================
                '========================================  START FirstPage Lookup
                ''=====================================
                Using cnFirstPage As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                    ' The two page lookups run only when both pages are unknown, and each then
                    ' runs on its own. One of them can match while the other stays "-1", and each
                    ' is written separately.
                    cnFirstPage.Open()
                    Dim cmdFirstPage As New SQLiteCommand(cnFirstPage)
                    cmdFirstPage.CommandText = "SELECT * FROM tblMatchStrings WHERE SupportedSiteId = " & prtSupportedSiteId & " AND Type='FirstPage' ORDER BY NumOfUses DESC;"
                    Using dr As SQLiteDataReader = cmdFirstPage.ExecuteReader()
                        While dr.Read()
                            Dim reg As New Regex(dr("Regex"))
                            Dim regMatch As Match = reg.Match(htmlstring)
                            If (regMatch.Success) Then
                                MatchStringUsed = True
                                prtFirstPage = regMatch.Groups(1).Value
                                Exit While
                            End If
                        End While
                    End Using
                End Using

                ' Last page uses its own Type='LastPage' patterns, in the same most-used-first
                ' order.
                Using cnLastPage As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                    cnLastPage.Open()
                    Dim cmdLastPage As New SQLiteCommand(cnLastPage)
                    cmdLastPage.CommandText = "SELECT * FROM tblMatchStrings WHERE SupportedSiteId = " & prtSupportedSiteId & " AND Type='LastPage' ORDER BY NumOfUses DESC;"
                    Using dr As SQLiteDataReader = cmdLastPage.ExecuteReader()
                        While dr.Read()
                            Dim reg As New Regex(dr("Regex"))
                            Dim regMatch As Match = reg.Match(htmlstring)
                            If (regMatch.Success) Then
                                MatchStringUsed = True
                                prtLastPage = regMatch.Groups(1).Value
                                Exit While
                            End If
                        End While
                    End Using
                End Using

            End If

            '============================================================
            '========================================  START Journal/Conference Lookup
            ''=====================================

            If (prtJournal = "-1" And prtConference = "-1") Then
                '============================================================
                '========================================  START Journal Lookup
                ''=====================================

                Using cnJournal As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                    ' Both the journal and the conference lookups run, so a page can fill both. A
                    ' match that cleans up to an empty string resets the field to "-1" and stops
                    ' the search, so later patterns are not tried.
                    cnJournal.Open()
                    Dim cmdJournal As New SQLiteCommand(cnJournal)
                    cmdJournal.CommandText = "SELECT * FROM tblMatchStrings WHERE SupportedSiteId = " & prtSupportedSiteId & " AND Type='Journal' ORDER BY NumOfUses DESC;"
                    Using dr As SQLiteDataReader = cmdJournal.ExecuteReader()
                        While dr.Read()
                            Dim reg As New Regex(dr("Regex"))
                            Dim regMatch As Match = reg.Match(htmlstring)
                            If (regMatch.Success) Then
                                MatchStringUsed = True
                                prtJournal = Regex.Unescape(regMatch.Groups(1).Value)
                                prtJournal = Regex.Replace(prtJournal, "<[^>]*>", String.Empty)
                                prtJournal = prtJournal.Trim.Replace("&amp;", "&")
                                prtJournal = HttpUtility.HtmlDecode(prtJournal).Trim

                                ' Both branches leave the loop. The choice only decides whether
                                ' the cleaned value or the "-1" marker is kept.
                                If prtJournal <> "" Then
                                    Exit While
                                Else
                                    prtJournal = "-1"
                                    Exit While
                                End If
                            End If
                        End While
                    End Using
                End Using

                '============================================================
                '========================================  START Conference Lookup
                ''=====================================

                Using cnConf As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                    ' Conference lookup is the same as the journal lookup but uses
                    ' Type='Conference' patterns and fills prtConference.
                    cnConf.Open()
                    Dim cmdConf As New SQLiteCommand(cnConf)
                    cmdConf.CommandText = "SELECT * FROM tblMatchStrings WHERE SupportedSiteId = " & prtSupportedSiteId & " AND Type='Conference' ORDER BY NumOfUses DESC;"
                    Using dr As SQLiteDataReader = cmdConf.ExecuteReader()
                        While dr.Read()
                            Dim reg As New Regex(dr("Regex"))
                            Dim regMatch As Match = reg.Match(htmlstring)
                            If (regMatch.Success) Then
                                MatchStringUsed = True
                                prtConference = Regex.Unescape(regMatch.Groups(1).Value)
                                prtConference = Regex.Replace(prtConference, "<[^>]*>", String.Empty)
                                prtConference = prtConference.Trim.Replace("&amp;", "&")
                                prtConference = HttpUtility.HtmlDecode(prtConference).Trim
                                If prtConference <> "" Then
                                    Exit While
                                Else
                                    prtConference = "-1"
                                    Exit While
                                End If
                            End If
                        End While
                    End Using
                End Using

            End If


            '============================================================
            '========================================  START JournalAndConference Seek and Add
            ''=====================================
            Dim JournalAndConferenceId As Integer = -1
            ' The id found or created here is written to tblPapers only when some lookup set
            ' MatchStringUsed.
            If prtJournal <> "-1" Or prtConference <> "-1" Then
                ' This catch covers a SQLiteException from the name lookup. The insert loop inside
                ' catches everything and gives up.
                Try
                    Using cnJournalAndConference As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                        cnJournalAndConference.Open()
                        Dim cmdJournalAndConference As New SQLiteCommand(cnJournalAndConference)
                        ' If several rows satisfy the condition, the loop leaves the id of the
                        ' last row read.
                        cmdJournalAndConference.CommandText = "SELECT * FROM tblJournalsAndConferences WHERE Name = '" & prtJournal.Replace("'", "''") & "' OR Name = '" & prtConference.Replace("'", "''") & "' AND Name <> '-1';"
                        Using drJournalAndConferenceId As SQLiteDataReader = cmdJournalAndConference.ExecuteReader()
                            If drJournalAndConferenceId.HasRows Then
                                While drJournalAndConferenceId.Read
                                    JournalAndConferenceId = CInt(drJournalAndConferenceId("Id"))
                                End While

                            End If

                        End Using
                    End Using

                    ' When both names are known, the journal takes priority: it is inserted with
                    ' flags Journal=1, Conference=0. A conference alone gets 0, 1. The new row's
                    ' URL is an empty string.
                    If (JournalAndConferenceId = -1) Then
                        Do While (True)
                            Try
                                Do While (GlobalVars.isDatabaseLocked = True)
                                    Dim rndTime As New Random
                                    Thread.Sleep(rndTime.Next(10, 300))
                                Loop
                                GlobalVars.isDatabaseLocked = True
                                Using cnJAC As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                                    cnJAC.Open()
                                    Dim cmdJAC As New SQLiteCommand(cnJAC)
                                    'start: Insert JournalAndConference
                                    If (prtJournal <> "-1") Then
                                        cmdJAC.CommandText = "INSERT INTO tblJournalsAndConferences (Name, URL, Journal, Conference) VALUES ('" & prtJournal.Replace("'", "''") & "','',1,0);"
                                    ElseIf (prtConference <> "-1") Then
                                        cmdJAC.CommandText = "INSERT INTO tblJournalsAndConferences (Name, URL, Journal, Conference) VALUES ('" & prtConference.Replace("'", "''") & "','',0,1);"
                                    End If
                                    cmdJAC.ExecuteNonQuery()

                                    'start: Get last_insert_rowid()
                                    cmdJAC.CommandText = "select last_insert_rowid();"
                                    JournalAndConferenceId = Convert.ToInt32(cmdJAC.ExecuteScalar())
                                End Using
                                GlobalVars.isDatabaseLocked = False
                                Exit Do
                            Catch ex As Exception
                                GlobalVars.isDatabaseLocked = False
                                Exit Do
                            End Try
                        Loop
                    End If
                Catch ex As SQLiteException

                End Try
            End If
            ' This cancellation point comes between the journal/conference writes and the
            ' identifier and date lookups.
            If (bgwFetchAbstract.CancellationPending = True) Then
                e.Result = "Cancelled"
                Return
            End If
            '============================================================
            '========================================  START ISSN Lookup
            ''=====================================

            If (prtISSN = "-1") Then
                ' ISSN and ISBN take group 1 raw, and a match counts toward MatchStringUsed.
                Using cnISSN As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                    cnISSN.Open()
                    Dim cmdISSN As New SQLiteCommand(cnISSN)
                    cmdISSN.CommandText = "SELECT * FROM tblMatchStrings WHERE SupportedSiteId = " & prtSupportedSiteId & " AND Type='ISSN' ORDER BY NumOfUses DESC;"
                    Using dr As SQLiteDataReader = cmdISSN.ExecuteReader()
                        While dr.Read()
                            Dim reg As New Regex(dr("Regex"))
                            Dim regMatch As Match = reg.Match(htmlstring)
                            If (regMatch.Success) Then
                                MatchStringUsed = True
                                prtISSN = regMatch.Groups(1).Value
                                Exit While
                            End If
                        End While
                    End Using
                End Using

            End If

            '============================================================
            '========================================  START ISBN Lookup
            ''=====================================

            If (prtISBN = "-1") Then
                Using cnISBN As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                    cnISBN.Open()
                    Dim cmdISBN As New SQLiteCommand(cnISBN)
                    cmdISBN.CommandText = "SELECT * FROM tblMatchStrings WHERE SupportedSiteId = " & prtSupportedSiteId & " AND Type='ISBN' ORDER BY NumOfUses DESC;"
                    Using dr As SQLiteDataReader = cmdISBN.ExecuteReader()
                        While dr.Read()
                            Dim reg As New Regex(dr("Regex"))
                            Dim regMatch As Match = reg.Match(htmlstring)
                            If (regMatch.Success) Then
                                MatchStringUsed = True
                                prtISBN = regMatch.Groups(1).Value
                                Exit While
                            End If
                        End While
                    End Using
                End Using

            End If

            '============================================================
            '========================================  START DateMonth Lookup
            ''=====================================

            If (prtDateMonth = "0") Then
                ' "0" marks an unknown month. A matched value is passed through
                ' MainClass.subMonthNameToNumber and then subMonthNumberToName before being stored
                ' back in prtDateMonth.
                Using cnDateMonth As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                    cnDateMonth.Open()
                    Dim cmdDateMonth As New SQLiteCommand(cnDateMonth)
                    cmdDateMonth.CommandText = "SELECT * FROM tblMatchStrings WHERE SupportedSiteId = " & prtSupportedSiteId & " AND Type='DateMonth' ORDER BY NumOfUses DESC;"
                    Using dr As SQLiteDataReader = cmdDateMonth.ExecuteReader()
                        While dr.Read()
                            Dim reg As New Regex(dr("Regex"))
                            Dim regMatch As Match = reg.Match(htmlstring)
                            If (regMatch.Success) Then
                                MatchStringUsed = True
                                Dim GeneralSubsPage As New MainClass
                                prtDateMonth = regMatch.Groups(1).Value
                                prtDateMonth = GeneralSubsPage.subMonthNumberToName(GeneralSubsPage.subMonthNameToNumber(prtDateMonth))
                                Exit While
                            End If
                        End While
                    End Using
                End Using

            End If

            ' Every month other than "0" is passed through subMonthNameToNumber at this point,
            ' including one supplied by the caller. Whatever it returns is the value written to
            ' DateMonth.
            If (prtDateMonth <> "0") Then
                Dim GeneralSubsPage As New MainClass
                prtDateMonth = GeneralSubsPage.subMonthNameToNumber(prtDateMonth)
            End If
            '============================================================
            '========================================  START Year Lookup
            ''=====================================

            If (prtDateYear = "-1") Then
                ' Year takes group 1 raw. The first pattern that matches supplies it and sets
                ' MatchStringUsed.
                Using cnDateYear As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                    cnDateYear.Open()
                    Dim cmdDateYear As New SQLiteCommand(cnDateYear)
                    cmdDateYear.CommandText = "SELECT * FROM tblMatchStrings WHERE SupportedSiteId = " & prtSupportedSiteId & " AND Type='DateYear' ORDER BY NumOfUses DESC;"
                    Using dr As SQLiteDataReader = cmdDateYear.ExecuteReader()
                        While dr.Read()
                            Dim reg As New Regex(dr("Regex"))
                            Dim regMatch As Match = reg.Match(htmlstring)
                            If (regMatch.Success) Then
                                MatchStringUsed = True
                                prtDateYear = regMatch.Groups(1).Value
                                Exit While
                            End If
                        End While
                    End Using
                End Using

            End If

            ' This is the last cancellation point before the paper row is built and written.
            If (bgwFetchAbstract.CancellationPending = True) Then
                e.Result = "Cancelled"
                Return
            End If

            ' "DetailsUpdated" is reported only when a metadata lookup matched. A run that finds
            ' only an abstract or title still writes them but leaves e.Result unset.
            If (MatchStringUsed = True) Then
                e.Result = "DetailsUpdated"
            End If


            ' Each found field appends ", Column = 'value'". The leading two characters are
            ' removed below. For example, a title and an abstract give ", Title = 'X', Abstract =
            ' 'Y'", which becomes "Title = 'X', Abstract = 'Y'".
            Dim UpdateStr As String = String.Empty
            If (prtTitle <> "-1") Then
                UpdateStr += ", Title = '" & prtTitle.Replace("'", "''") & "'"
            End If

            If (NewAbstract <> "-1") Then
                ' Besides doubling single quotes, commas are removed from the abstract. For
                ' example, "a, b's" is stored as "a b''s" in the SQL text, which saves as "a b's".
                UpdateStr += ", Abstract = '" & NewAbstract.Replace("'", "''").Replace(",", "") & "'"
            End If
            ' Columns other than title and abstract are written only when MatchStringUsed is set,
            ' even if they already hold values.
            If (MatchStringUsed = True) Then
                If (prtPublisher <> "-1") Then
                    UpdateStr += ", PublisherId = '" & PublisherId & "'"
                End If

                If (prtVolume <> "-1") Then
                    UpdateStr += ", Volume = '" & prtVolume.Replace("'", "''") & "'"
                End If

                If (prtIssue <> "-1") Then
                    UpdateStr += ", Issue = '" & prtIssue.Replace("'", "''") & "'"
                End If

                If (prtFirstPage <> "-1") Then
                    UpdateStr += ", FirstPage = '" & prtFirstPage.Replace("'", "''") & "'"
                End If

                If (prtLastPage <> "-1") Then
                    UpdateStr += ", LastPage = '" & prtLastPage.Replace("'", "''") & "'"
                End If
                If (JournalAndConferenceId <> -1) Then
                    UpdateStr += ", JournalAndConfreneceId = '" & JournalAndConferenceId & "'"
                End If


                If (prtISSN <> "-1") Then
                    UpdateStr += ", ISSN = '" & prtISSN.Replace("'", "''") & "'"
                End If

                If (prtISBN <> "-1") Then
                    UpdateStr += ", ISBN = '" & prtISBN.Replace("'", "''") & "'"
                End If

                If (prtDateMonth <> "0") Then
                    UpdateStr += ", DateMonth = '" & prtDateMonth.Replace("'", "''") & "'"
                End If

                If (prtDateYear <> "-1") Then
                    UpdateStr += ", DateYear = '" & prtDateYear.Replace("'", "''") & "'"
                End If
            End If

            ' With nothing to write, the method returns without taking the lock or opening a
            ' connection.
            If (UpdateStr = String.Empty) Then
                Return
            End If
            ' Removes the leading ", " left by the first appended piece.
            UpdateStr = UpdateStr.Remove(0, 2)

            ' The final write uses the same lock handshake as the others. If the UPDATE throws,
            ' the lock is released and the write is dropped.
            Do While (True)
                Try
                    Do While (GlobalVars.isDatabaseLocked = True)
                        If (bgwFetchAbstract.CancellationPending = True) Then
                            e.Result = "Cancelled"
                            Return
                        End If

                        Dim rndTime As New Random
                        Thread.Sleep(rndTime.Next(10, 300))
                    Loop
                    GlobalVars.isDatabaseLocked = True
                    Using cnUpdate As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
                        cnUpdate.Open()
                        Dim cmdUpdate As New SQLiteCommand(cnUpdate)

                        ' A single UPDATE sets every collected column at once for the current
                        ' paper's row.
                        cmdUpdate.CommandText = "Update tblPapers SET " & UpdateStr & " WHERE Id=" & prtCurrentPaperId & ";"
                        cmdUpdate.ExecuteNonQuery()
                    End Using
                    GlobalVars.isDatabaseLocked = False
                    Exit Do
                Catch ex As Exception
                    GlobalVars.isDatabaseLocked = False
                    Exit Do
                End Try

            Loop
        End If
    End Sub


End Class
