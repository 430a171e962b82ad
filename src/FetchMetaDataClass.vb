' Finds a DOI in a page's HTML using regex patterns stored per publisher in the local SQLite table
' tblMatchStrings. Each function loads the publisher's rows of type DOI, tries them in order of
' use count, and returns the trimmed first capture group of the first pattern that matches. The
' winning row's NumOfUses is then raised by one, so patterns that keep succeeding are tried
' earlier on later calls. Both functions do the same work and open their own connection from the
' application settings, so no state is shared between calls.
Imports System.Text.RegularExpressions
Imports System.Data.SQLite

Public Class FetchMetaDataClass
    ''' <summary>
    ''' Returns the text of capture group 1 from the first stored pattern that matches strHtmlCode,
    ''' or "-1" when nothing matches.
    ''' </summary>
    Public Function fetchDOI(ByVal intSupportedSiteId As Integer, ByVal strHtmlCode As String) As String
        ' The "-1" result stays in place when the publisher has no DOI rows or no pattern matches,
        ' so callers test for "-1" and not for an empty string.
        Dim strDOI As String = "-1"
        Using CytatroConnection As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
            CytatroConnection.Open()
            Dim sCommand As New SQLiteCommand(CytatroConnection)
            ' Most-used patterns come first. If a row with 12 uses and one with 3 uses both match,
            ' the 12-use row's capture is returned.
            sCommand.CommandText = "SELECT * FROM tblMatchStrings WHERE PublisherId = @PublisherId AND Type='DOI' ORDER BY NumOfUses DESC;"
            sCommand.Parameters.AddWithValue("@PublisherId", intSupportedSiteId)
            Using sReader As SQLiteDataReader = sCommand.ExecuteReader()
                While sReader.Read() = True
                    ' Each pattern is compiled from its row. A pattern without a first group gives
                    ' an empty string rather than "-1".
                    Dim reDOI As Regex = New Regex(CStr(sReader("Regex")))
                    Dim mDOI As Match = reDOI.Match(strHtmlCode)
                    If (mDOI.Success) Then
                        strDOI = mDOI.Groups(1).Value.Trim
                        '' Increase NumOfUses of regex in the corresponding row 
                        Dim sCommandUpdateNumOfUses As New SQLiteCommand(CytatroConnection)
                        ' The update targets only the matching row's Id, which raises its rank for
                        ' the next lookup.
                        sCommandUpdateNumOfUses.CommandText = "Update tblMatchStrings SET NumOfUses=NumOfUses+1 WHERE Id=@Id;"
                        sCommandUpdateNumOfUses.Parameters.AddWithValue("@Id", sReader("Id"))
                        sCommandUpdateNumOfUses.ExecuteNonQuery()
                        '' Increase NumOfUses of regex in the corresponding row 
                        Exit While
                    End If
                End While
            End Using
        End Using
        Return strDOI

    End Function

    ''' <summary>
    ''' Runs the same lookup as fetchDOI, filtering PublisherId by intPublisherId, and returns a DOI
    ''' or "-1" in the same way.
    ''' </summary>
    Public Function fetchMetaDataUsingCrossref(ByVal intPublisherId As Integer, ByVal strHtmlCode As String) As String
        Dim strDOI As String = "-1"
        Using CytatroConnection As New SQLiteConnection(My.Settings.CytatroLocalConnectionString)
            CytatroConnection.Open()
            Dim sCommand As New SQLiteCommand(CytatroConnection)
            sCommand.CommandText = "SELECT * FROM tblMatchStrings WHERE PublisherId = @PublisherId AND Type='DOI' ORDER BY NumOfUses DESC;"
            sCommand.Parameters.AddWithValue("@PublisherId", intPublisherId)
            Using sReader As SQLiteDataReader = sCommand.ExecuteReader()
                While sReader.Read() = True
                    Dim reDOI As Regex = New Regex(CStr(sReader("Regex")))
                    Dim mDOI As Match = reDOI.Match(strHtmlCode)
                    If (mDOI.Success) Then
                        strDOI = mDOI.Groups(1).Value.Trim
                        '' Increase NumOfUses of regex in the corresponding row 
                        Dim sCommandUpdateNumOfUses As New SQLiteCommand(CytatroConnection)
                        sCommandUpdateNumOfUses.CommandText = "Update tblMatchStrings SET NumOfUses=NumOfUses+1 WHERE Id=@Id;"
                        sCommandUpdateNumOfUses.Parameters.AddWithValue("@Id", sReader("Id"))
                        sCommandUpdateNumOfUses.ExecuteNonQuery()
                        '' Increase NumOfUses of regex in the corresponding row 
                        Exit While
                    End If
                End While
            End Using
        End Using
        Return strDOI

    End Function

End Class
