' Runs a nested walk over keywords, search engines and result pages, loading each results page
' into the wbGetSER browser and saving contact-page links into tblFindContact. The loop is driven
' by events rather than a loop statement. Next_Page starts a navigation and returns. Then
' DocumentCompleted, or the 10-second timer if the page is slow, calls HandleDocumentCompleted,
' which extracts links and calls Next_Page again. When pages run out, the page index returns to -1
' and the engine advances; when engines run out, the keyword advances. Process_Reset must set the
' shared indices to -1 first, because each Next_ method increments before testing.
Imports System.Text.RegularExpressions

Partial Public Class frmContactPro
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Compared with "Google", "Yahoo" and "Bing" by SetQuery and HandleDocumentCompleted, and
    ''' stored with each row InsertToTable writes.
    ''' </summary>
    Dim sCurSearchEngine As String
    ''' <summary>
    ''' Index into both asKeyword and asKeywordId; -1 after Process_Reset means no keyword has
    ''' started.
    ''' </summary>
    Dim iCurIndexKeywordGetSER As Long
    Dim iCurIndexPage As Long
    Dim iTotalKeywordGetSER As Long
    Dim iTotalSearchEngine As Integer
    ''' <summary>
    ''' Page count per engine; Next_Page stops advancing once iCurIndexPage reaches it.
    ''' </summary>
    Dim iTotalPage As Long

    ''' <summary>
    ''' asKeyword and asKeywordId are parallel: the same index gives a keyword and its tblKeyword
    ''' id, so every Array_Add to one is paired with one to the other.
    ''' </summary>
    Dim asKeyword() As String
    Dim asKeywordId() As String
    ''' <summary>
    ''' Chooses the branch of SetKeywordList: "Input", "List" or "Selected"; any other value adds no
    ''' keywords.
    ''' </summary>
    Dim sKeywordSourceGetSER As String
    Dim sUrlQuery As String
    ''' <summary>
    ''' Used only by Process_After, which wraps it to 0 when it equals iPageTotal.
    ''' </summary>
    Dim iPageIndex As Long
    Dim iPageTotal As Long

    Dim iStop As Integer
    ''' <summary>
    ''' Set True by Next_Page just before navigating, and cleared by the first DocumentCompleted
    ''' that follows, so each requested page is handled once.
    ''' </summary>
    Dim bFirstTimeGetSER As Boolean

    ''' <summary>
    ''' Page number written with every row InsertToTableScrape adds.
    ''' </summary>
    Dim iFromPageFindContactScrape As Long

    ''' <summary>
    ''' Entries are matched against the lowercased URL in IsValid, so an entry containing capitals
    ''' can never match.
    ''' </summary>
    Dim asExclude() As String

    ''' <summary>
    ''' Increments before testing, so the first call after Process_Reset picks keyword 0. With two
    ''' keywords the index runs 0, 1, then 2, which ends the walk. With no keywords it ends at once.
    ''' The keyword is marked "Used" when its pages start, not after. At the end the page timer is
    ''' stopped so no late tick re-enters the loop, and control passes to
    ''' FindContact_FindTarget_Process_Init.
    ''' </summary>
    Public Sub FindContact_GetSER_Logic_Next_Keyword()
        iCurIndexKeywordGetSER = iCurIndexKeywordGetSER + 1
        If iCurIndexKeywordGetSER < iTotalKeywordGetSER Then
            FindContact_GetSER_Process_UpdateProgress()
            FindContact_GetSER_Process_UpdateStatus("Used")
            FindContact_Process_Fill()
            FindContact_GetSER_Logic_Next_SearchEngine()
        Else
            FindContact_GetSER_PageTimeLimit_Process_Stop()
            FindContact_FindTarget_Process_Init()
        End If
    End Sub

    ''' <summary>
    ''' Resetting the index to -1 before calling Next_Keyword lets the next keyword's first call
    ''' here land on engine 0. The two methods call each other, but only once per boundary, so the
    ''' chain stays short.
    ''' </summary>
    Public Sub FindContact_GetSER_Logic_Next_SearchEngine()
        iCurIndexSearchEngine = iCurIndexSearchEngine + 1
        If iCurIndexSearchEngine < iTotalSearchEngine Then
            FindContact_GetSER_Process_SetSearchEngine()
            FindContact_GetSER_Process_UpdateProgress()
            FindContact_GetSER_Logic_Next_Page()
        Else
            iCurIndexSearchEngine = -1
            FindContact_GetSER_Logic_Next_Keyword()
        End If
    End Sub

    ''' <summary>
    ''' The flag is set and the timer started before Go navigates, so the completion of this page is
    ''' accepted and a page that never completes is still handled after the time limit.
    ''' </summary>
    Public Sub FindContact_GetSER_Logic_Next_Page()
        iCurIndexPage = iCurIndexPage + 1
        If iCurIndexPage < iTotalPage Then
            bFirstTimeGetSER = True
            FindContact_GetSER_Process_UpdateProgress()
            FindContact_GetSER_PageTimeLimit_Process_Start()
            FindContact_GetSER_Process_Go()
        Else
            iCurIndexPage = -1
            FindContact_GetSER_Logic_Next_SearchEngine()
        End If
    End Sub

    ''' <summary>
    ''' SetKeywordList appends to the arrays, so this must run before it or keywords from a previous
    ''' run remain and the counts no longer match the arrays.
    ''' </summary>
    Public Sub FindContact_GetSER_Process_Reset()
        iCurIndexKeywordGetSER = -1
        iCurIndexSearchEngine = -1
        iCurIndexPage = -1
        iStop = 0
        iTotalKeywordGetSER = 0
        Array_Clear(asKeyword)
        Array_Clear(asKeywordId)
    End Sub

    ''' <summary>
    ''' Fills the parallel keyword arrays and iTotalKeywordGetSER from the typed value, a saved
    ''' keyword list, or the ticked grid rows. Empty typed input adds nothing and leaves the count
    ''' at the 0 set by Process_Reset.
    ''' </summary>
    Public Sub FindContact_GetSER_Process_SetKeywordList()
        Dim i As Integer
        Dim iKeywordListId As Long
        Dim sSql As String

        If sKeywordSourceGetSER = "Input" Then

            If FindContact_Interface_cmbValue1FindContact_Get.Length > 0 Then
                iTotalKeywordGetSER = 1
                Array_Add(asKeyword, _
                          FindContact_Interface_cmbValue1FindContact_Get)
                ' A typed keyword has no row, so its status update matches none.
                Array_Add(asKeywordId, "-1")
            End If

        ElseIf sKeywordSourceGetSER = "List" Then
            ' The combo text is a list name here; it is turned into the id that filters
            ' tblKeyword.
            iKeywordListId = Keyword_List_Helper_GetKeywordListIdFromKeywordList( _
                    FindContact_Interface_cmbValue1FindContact_Get)
            ' The Len filter keeps blank keywords out, so each loaded keyword yields a real query.
            sSql = "SELECT iKeywordId, sKeyword FROM tblKeyword WHERE " & _
                        "iKeywordListId = " & iKeywordListId & " AND " & _
                        "Len(sKeyword) > 0"

            Db_Data_Execute("Select", sSql)
            If mDb.dtQuery.Rows.Count > 0 Then
                iTotalKeywordGetSER = mDb.dtQuery.Rows.Count
                For i = 0 To mDb.dtQuery.Rows.Count - 1

                    If Not IsNothing(mDb.dtQuery.Rows(i).Item("sKeyword")) Then
                        Array_Add(asKeyword, _
                                  mDb.dtQuery.Rows(i).Item("sKeyword"))
                        Array_Add(asKeywordId, _
                                  mDb.dtQuery.Rows(i).Item("iKeywordId"))
                    End If
                Next i
            End If

        ElseIf sKeywordSourceGetSER = "Selected" Then

            ' Counted per ticked row, so the total matches the number of entries added to the
            ' arrays.
            iTotalKeywordGetSER = 0
            For i = 0 To dgKeyword.Rows.Count - 1
                If dgKeyword.Rows(i).Cells("bSelected").Value = True Then
                    Array_Add(asKeyword, _
                              dgKeyword.Rows(i).Cells("sKeyword").Value)
                    Array_Add(asKeywordId, _
                              dgKeyword.Rows(i).Cells("iKeywordId").Value)
                    iTotalKeywordGetSER = iTotalKeywordGetSER + 1
                End If
            Next i

        End If

    End Sub

    ''' <summary>
    ''' Maps the current engine index to an asSearchEngine entry according to the engine choice. For
    ''' "Google &amp; Bing", index 0 takes entry 0 and index 1 takes entry 2, skipping entry 1. For
    ''' a single engine the index is ignored. Combo text matching no branch leaves sCurSearchEngine
    ''' unchanged.
    ''' </summary>
    Public Sub FindContact_GetSER_Process_SetSearchEngine()
        If FindContact_Interface_cmbValue2FindContact_Get = "Google & Yahoo & Bing" Then
            sCurSearchEngine = asSearchEngine(iCurIndexSearchEngine)
        ElseIf FindContact_Interface_cmbValue2FindContact_Get = "Google & Bing" Then
            If iCurIndexSearchEngine = 0 Then
                sCurSearchEngine = asSearchEngine(0)
            ElseIf iCurIndexSearchEngine = 1 Then
                sCurSearchEngine = asSearchEngine(2)
            End If
        ElseIf FindContact_Interface_cmbValue2FindContact_Get = "Google" Then
            sCurSearchEngine = asSearchEngine(0)
        ElseIf FindContact_Interface_cmbValue2FindContact_Get = "Yahoo" Then
            sCurSearchEngine = asSearchEngine(1)
        ElseIf FindContact_Interface_cmbValue2FindContact_Get = "Bing" Then
            sCurSearchEngine = asSearchEngine(2)
        End If
    End Sub

    ''' <summary>
    ''' Picks the base URL by country and engine, then appends the keyword and a result offset. Only
    ''' spaces in the keyword are replaced; other characters go into the URL as typed.
    ''' </summary>
    Public Sub FindContact_GetSER_Process_SetQuery()
        If FindContact_Interface_cmbValue3FindContact_Get = "Australia" Then
            If sCurSearchEngine = "Google" Then
                sUrlQuery = "https://www.google.com.au/search?q="
            ElseIf sCurSearchEngine = "Yahoo" Then
                sUrlQuery = "http://search.yahoo.com.au/search?p="
            ElseIf sCurSearchEngine = "Bing" Then
                sUrlQuery = "http://www.bing.com.au/search?q="
            End If
        ElseIf FindContact_Interface_cmbValue3FindContact_Get = "Canada" Then
            If sCurSearchEngine = "Google" Then
                sUrlQuery = "https://www.google.ca/search?q="
            ElseIf sCurSearchEngine = "Yahoo" Then
                sUrlQuery = "http://search.yahoo.ca/search?p="
            ElseIf sCurSearchEngine = "Bing" Then
                sUrlQuery = "http://www.bing.ca/search?q="
            End If
        ElseIf FindContact_Interface_cmbValue3FindContact_Get = "UK" Then
            If sCurSearchEngine = "Google" Then
                sUrlQuery = "https://www.google.co.uk/search?q="
            ElseIf sCurSearchEngine = "Yahoo" Then
                sUrlQuery = "http://search.yahoo.co.uk/search?p="
            ElseIf sCurSearchEngine = "Bing" Then
                sUrlQuery = "http://www.bing.co.uk/search?q="
            End If
        ElseIf FindContact_Interface_cmbValue3FindContact_Get = "US" Then
            If sCurSearchEngine = "Google" Then
                sUrlQuery = "https://www.google.com/search?q="
            ElseIf sCurSearchEngine = "Yahoo" Then
                sUrlQuery = "http://search.yahoo.com/search?p="
            ElseIf sCurSearchEngine = "Bing" Then
                sUrlQuery = "http://www.bing.com/search?q="
            End If
        End If

        sUrlQuery = sUrlQuery & asKeyword(iCurIndexKeywordGetSER).Trim.Replace(" ", "+") & "+contact+us"
        If sCurSearchEngine = "Google" Then
            ' Every engine pages by result offset at 10 per page, so iCurIndexPage 2 gives
            ' start=20, or b=20 for Yahoo and first=20 for Bing.
            sUrlQuery = sUrlQuery & "&start=" & iCurIndexPage * 10
        ElseIf sCurSearchEngine = "Yahoo" Then
            sUrlQuery = sUrlQuery & "&b=" & iCurIndexPage * 10
        ElseIf sCurSearchEngine = "Bing" Then
            sUrlQuery = sUrlQuery & "&first=" & iCurIndexPage * 10
        End If
    End Sub

    ''' <summary>
    ''' The indices are zero-based, so 1 is added for display. When called from Next_Keyword, the
    ''' engine and page indices are still -1, so both read 0 until the first page starts.
    ''' </summary>
    Public Sub FindContact_GetSER_Process_UpdateProgress()
        lblKeywordIndex.Text = "Status: Getting Search Engine Result - " & _
        "Keyword " & iCurIndexKeywordGetSER + 1 & " Of " & asKeyword.Length & " " & _
            "(" & asKeyword(iCurIndexKeywordGetSER) & "), " & _
        "SearchEngine " & iCurIndexSearchEngine + 1 & " Of " & iTotalSearchEngine & " " & _
            "(" & sCurSearchEngine & "), " & _
        "Page " & iCurIndexPage + 1 & " Of " & iTotalPage
    End Sub

    ''' <summary>
    ''' Stamps the current keyword's tblKeyword row with the status and the time of the update.
    ''' Sql_Text doubles quotes, so a status of it's is written as 'it''s'.
    ''' </summary>
    Public Sub FindContact_GetSER_Process_UpdateStatus(ByVal sUsedStatus As String)
        sSql = "UPDATE tblKeyword SET " & _
                        "sUsedStatus = '" & Sql_Text(sUsedStatus) & "', " & _
                        "oUsedStatusDate = Now() " & _
                        "WHERE " & _
                            "iKeywordId = " & _
                                asKeywordId(iCurIndexKeywordGetSER)

        Db_Data_Execute("Update", sSql)
    End Sub

    ''' <summary>
    ''' Navigation is asynchronous; the page is processed later by wbGetSER_DocumentCompleted or by
    ''' the timer tick, not here.
    ''' </summary>
    Public Sub FindContact_GetSER_Process_Go()

        FindContact_GetSER_Process_SetQuery()
        FindContact_Interface_wbGetSER_Navigate(sUrlQuery)
    End Sub

    ''' <summary>
    ''' In "Research" mode, Google and Yahoo pages are parsed with a regex over the raw HTML. Bing
    ''' pages, and every other mode, walk the document's anchor list instead. Calling Next_Page at
    ''' the end is what keeps the loop going. When reached from the timer, the document is parsed as
    ''' it stands at that moment.
    ''' </summary>
    Public Sub FindContact_GetSER_Logic_HandleDocumentCompleted()

        If sGetSERMode = "Research" And sCurSearchEngine = "Google" Then
            FindContact_GetSER_Process_GetLinksRegExGoogle()
        ElseIf sGetSERMode = "Research" And sCurSearchEngine = "Yahoo" Then
            FindContact_GetSER_Process_GetLinksRegExYahoo()
        Else
            FindContact_GetSER_Process_GetLinks()
        End If

        FindContact_Process_Fill()
        FindContact_GetSER_Logic_Next_Page()

    End Sub

    ''' <summary>
    ''' Refreshes the grid. "Stop" and "Scrape" modes are cleared back to an empty mode. Other modes
    ''' wrap iPageIndex to 0 once it has reached iPageTotal.
    ''' </summary>
    Public Sub FindContact_GetSER_Process_After()

        FindContact_Process_Fill()

        If sGetSERMode = "Stop" Or sGetSERMode = "Scrape" Then
            sGetSERMode = ""

        Else

            If iPageIndex = iPageTotal Then
                iPageIndex = 0
            End If

        End If

    End Sub

    ''' <summary>
    ''' In "Research" mode every href is a candidate. In the scrape modes the href is reshaped by
    ''' the criteria typed into cmbValue2FindContact, split on "|". One part acts as a substring
    ''' filter that is removed from kept links. Two parts are start and end markers, and the text
    ''' between them becomes the link. With three or more parts neither branch applies, so only an
    ''' Include - Text pass can make the link valid.
    ''' </summary>
    Public Sub FindContact_GetSER_Process_GetLinks()

        Dim asCriteria() As String
        Dim bValid As Boolean
        Dim bKeepLink As Boolean
        Dim bExcludeCriteria As Boolean
        Dim sLinkText As String
        Dim sLinkValue As String
        Dim sUrlClean As String
        Dim sUrlCleanAndInsert As String

        Dim i As Integer
        Dim iStart As Long
        Dim iFinish As Long

        ' True only for the two Exclude modes; it flips the sense of the one-part substring test
        ' below.
        bExcludeCriteria = ((sGetSERMode = "Scrape - Get Link Text - Exclude") Or _
                (sGetSERMode = "Scrape - Get Link Value - Exclude"))
        bKeepLink = False

        asCriteria = FindContact_Interface_cmbValue2FindContact_Get.Split("|")

        For i = 0 To wbGetSER.Document.Links.Count - 1

            ' Apostrophes are stripped here and again after the criteria step, because the text
            ' modes replace the value with link text.
            sLinkValue = wbGetSER.Document.Links(i).GetAttribute("href").ToString.Replace("'", "")
            sLinkValue = sLinkValue.Trim()

            bValid = True
            If sGetSERMode = "Research" Then
                bValid = True
            ElseIf sGetSERMode = "Scrape" Or _
                    sGetSERMode = "Scrape - Get Link Text" Or _
                        sGetSERMode = "Scrape - Get Link Value" Or _
                     sGetSERMode = "Scrape - Get Link Value - Include - Text" Or _
                sGetSERMode = "Scrape - Get Link Text - Exclude" Or _
                sGetSERMode = "Scrape - Get Link Value - Exclude" Then

                bValid = False

                ' Link text is compared with the first criterion without regard to case. A link
                ' with no inner text is skipped entirely.
                If sGetSERMode = "Scrape - Get Link Value - Include - Text" Then
                    If Not IsNothing(wbGetSER.Document.Links(i).InnerText) Then
                        sLinkText = wbGetSER.Document.Links(i).InnerText.ToString.Replace("'", "")

                        If sLinkText.ToLower.Contains(asCriteria(0).ToLower) Then
                            bValid = True
                        End If
                    Else
                        Continue For
                    End If
                End If

                If asCriteria.Length = 1 Then

                    ' Whether the link contains the criterion is compared with bExcludeCriteria.
                    ' The two Exclude modes reject links that contain it, and the other modes
                    ' reject links that lack it. A kept link has the criterion text removed; in Include -
                    ' Text mode it is kept only if its text passed above.
                    If sLinkValue.Contains(asCriteria(0)) = bExcludeCriteria Then
                        bValid = False

                    Else
                        sLinkValue = sLinkValue.Replace(asCriteria(0), "")
                        If sGetSERMode <> "Scrape - Get Link Value - Include - Text" Then bValid = True
                    End If
                ElseIf asCriteria.Length = 2 Then
                    If asCriteria(0).Length > 0 Then
                        iStart = sLinkValue.IndexOf(asCriteria(0))
                    Else
                        iStart = 0
                    End If
                    ' The end marker is looked for after the start marker.
                    iFinish = If(iStart > -1, sLinkValue.IndexOf(asCriteria(1), CInt(iStart + asCriteria(0).Length)), -1)

                    If iStart > -1 And iFinish > -1 Then
                        bValid = True
                        sLinkValue = sLinkValue.Substring(iStart + asCriteria(0).Length, _
                                                           iFinish - iStart - asCriteria(0).Length)
                    End If
                End If

                ' The text modes still match the criteria against the href, but store the trimmed
                ' anchor text instead.
                If bValid Then
                    If sGetSERMode = "Scrape - Get Link Text" Or sGetSERMode = "Scrape - Get Link Text - Exclude" Then
                        sLinkValue = wbGetSER.Document.Links(i).InnerText & ""
                        sLinkValue = sLinkValue.Trim()
                    End If
                End If
            End If
            sLinkValue = sLinkValue.Replace("'", "")

            If bValid Then
                ' A mode outside these names leaves bValid True from above, and this test is what
                ' keeps such links from being stored.
                If sGetSERMode = "Research" Or _
                    sGetSERMode = "Scrape" Or _
                        sGetSERMode = "Scrape - Get Link Text" Or _
                        sGetSERMode = "Scrape - Get Link Value" Or _
                        sGetSERMode = "Scrape - Get Link Value - Include - Text" Or _
                        sGetSERMode = "Scrape - Get Link Text - Exclude" Or _
                        sGetSERMode = "Scrape - Get Link Value - Exclude" Then

                    ' IsValid checks the uncleaned value, while the duplicate and contact-page
                    ' checks use the cleaned URL. A link is kept only if it is new to
                    ' tblFindContact, its base URL is not in tblContact for the current category,
                    ' it looks like a contact page and it is not a bing.com link.
                    sUrlClean = FindContact_GetSER_Process_Clean(sLinkValue)
                    sUrlCleanAndInsert = sUrlClean
                    bKeepLink = False
                    If FindContact_GetSER_Process_IsValid(sLinkValue) Then
                        If Not FindContact_GetSER_Process_IsAvailableInResults(sUrlClean) And _
                            Not FindContact_GetSER_Process_IsAvailableInUrl(sUrlClean) And _
                            FindContact_FindTarget_Helper_IsAContactPage(sUrlClean) And _
                            Not sUrlClean.Contains("bing.com") Then

                            ' The link is kept when it has passed every check above and
                            ' Contact_Contact_Helper_IsUrlAvailable reports it as unknown.
                            If Not Contact_Contact_Helper_IsUrlAvailable(sUrlCleanAndInsert) Then
                                bKeepLink = True
                            End If
                        End If

                    End If

                    ' Research rows carry keyword, engine and page; scrape rows carry only the URL
                    ' and iFromPageFindContactScrape.
                    If bKeepLink Then
                        If sGetSERMode = "Research" Then
                            FindContact_GetSER_Process_InsertToTable(sUrlCleanAndInsert)

                        ElseIf sGetSERMode = "Scrape" Or _
                                sGetSERMode = "Scrape - Get Link Value" Or _
                                sGetSERMode = "Scrape - Get Link Text" Or _
                                sGetSERMode = "Scrape - Get Link Value - Include - Text" Or _
                                sGetSERMode = "Scrape - Get Link Value - Exclude" Or _
                                sGetSERMode = "Scrape - Get Link Text - Exclude" Then

                            FindContact_GetSER_Process_InsertToTableScrape(sUrlCleanAndInsert)
                        End If
                    End If

                End If
            End If
        Next

    End Sub

    Public Sub FindContact_GetSER_Process_GetLinksRegExGoogle()

        Dim oMatch As Match
        Dim oMatches As MatchCollection

        Dim sBody As String
        Dim sPattern As String
        Dim sUrl As String
        Dim sUrlClean As String

        Dim oRegex As Regex

        sBody = wbGetSER.Document.Body.InnerHtml

        sPattern = "(url\?url)([A-Za-z0-9/:=.]+)"
        oRegex = New Regex(sPattern)
        oMatches = oRegex.Matches(sBody)

        If oMatches.Count > 0 Then
            For Each oMatch In oMatches
                sUrl = oMatch.Value.Replace("url?url=", "")

                sUrl = FindContact_GetSER_Process_Clean(sUrl)
                sUrlClean = Helper_Url_GetBaseUrl(sUrl)
                sUrlClean = sUrlClean.Replace("'", "")

                If Not oMatch.Value.Contains("google") And _
                    FindContact_GetSER_Process_IsValid(sUrlClean) And _
                    Not FindContact_GetSER_Process_IsAvailableInResultsInExcludeList(sUrlClean) And Not FindContact_GetSER_Process_IsAvailableInResults(sUrl) And _
                    FindContact_FindTarget_Helper_IsAContactPage(sUrl) Then
                    FindContact_GetSER_Process_InsertToTable(sUrl)
                End If
            Next
        End If

    End Sub

    Public Sub FindContact_GetSER_Process_GetLinksRegExYahoo()
        Dim oMatch As Match
        Dim oMatches As MatchCollection

        Dim sBody As String
        Dim sPattern As String
        Dim sUrl As String
        Dim sUrlClean As String

        Dim oRegex As Regex

        sBody = wbGetSER.Document.Body.InnerHtml

        sPattern = "(RU)([A-Za-z0-9/:=.%]+)(/RK)"
        oRegex = New Regex(sPattern)
        oMatches = oRegex.Matches(sBody)

        If oMatches.Count > 0 Then
            For Each oMatch In oMatches
                sUrl = oMatch.Value.Replace("RU=", "")
                sUrl = sUrl.Replace("/RK", "")
                sUrl = sUrl.Replace("%3a", ":")
                sUrl = sUrl.Replace("%2f", "/")

                sUrl = FindContact_GetSER_Process_Clean(sUrl)

                sUrlClean = sUrl.Replace("'", "")

                If Not oMatch.Value.Contains("yahoo") And _
                    FindContact_GetSER_Process_IsValid(sUrlClean) And _
                    Not FindContact_GetSER_Process_IsAvailableInResultsInExcludeList(sUrlClean) And _
                    Not FindContact_GetSER_Process_IsAvailableInResults(sUrlClean) And _
                    FindContact_FindTarget_Helper_IsAContactPage(sUrl) Then

                    FindContact_GetSER_Process_InsertToTable(sUrlClean)

                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Rejects an empty value, one longer than 240 characters, a bare "#", or one containing any
    ''' asExclude entry. When asExclude is Nothing, no exclusion test is made. Len of Nothing is 0
    ''' in VB, so the first test also catches a Nothing URL.
    ''' </summary>
    Public Function FindContact_GetSER_Process_IsValid(ByVal sUrl As String) As Boolean

        Dim bReturn As Boolean

        Dim i As Integer

        bReturn = True

        If Len(sUrl) = 0 Or IsNothing(sUrl) Or IsDBNull(sUrl) Then
            bReturn = False
        ElseIf sUrl.Length > 240 Then
            bReturn = False
        ElseIf sUrl.Trim = "#" Then
            bReturn = False
        ElseIf Not IsNothing(asExclude) Then
            sUrl = sUrl.ToLower
            For i = 0 To asExclude.Length - 1
                If sUrl.Contains(asExclude(i)) Then

                    bReturn = False
                    Exit For
                End If
            Next

        End If

        Return bReturn
    End Function

    Public Function FindContact_GetSER_Process_Clean(ByVal sUrl As String) As String
        Return Helper_Url_Clean(sUrl)
    End Function

    ''' <summary>
    ''' Doubles single quotes so the value can sit inside a quoted SQL literal; O'Brien becomes
    ''' O''Brien. Appending an empty string turns Nothing into an empty string.
    ''' </summary>
    Private Function Sql_Text(ByVal oValue As Object) As String
        Return (oValue & "").Replace("'", "''")
    End Function

    ''' <summary>
    ''' Rebuilds tblFindContact as distinct URLs not already in tblContact. The loop reads
    ''' mDb.dtQuery after the Delete call, so it depends on that call leaving the selected rows in
    ''' place. Reinserted rows carry only sUrl; keyword, engine, page and status are not kept.
    ''' </summary>
    Public Sub FindContact_GetSER_Process_GetUnique()
        Dim dt As New DataTable
        Dim sSql As String
        Dim i As Integer

        sSql = "SELECT DISTINCT sUrl FROM tblFindContact WHERE " & _
                    "sUrl NOT IN (SELECT sUrl FROM tblContact)"
        Db_Data_Execute("Select", sSql)

        sSql = "DELETE * FROM tblFindContact"
        Db_Data_Execute("Delete", sSql)

        For i = 0 To mDb.dtQuery.Rows.Count - 1
            sSql = "INSERT INTO tblFindContact(sUrl) VALUES('" & _
                        Sql_Text(mDb.dtQuery.Rows(i).Item("sUrl")) & "')"

            Db_Data_Execute("Insert", sSql)
        Next

    End Sub

    ''' <summary>
    ''' Exact match on the given URL among rows already collected.
    ''' </summary>
    Public Function FindContact_GetSER_Process_IsAvailableInResults(ByVal sUrl As String) As Boolean

        Dim bReturn As Boolean
        Dim sSql As String

        bReturn = False
        sSql = "SELECT iFindContactId FROM tblFindContact WHERE " & _
                "sUrl = '" & Sql_Text(sUrl) & "' "

        Db_Data_Execute("Select", sSql)

        If mDb.dtQuery.Rows.Count > 0 Then
            bReturn = True
        Else
        End If

        Return bReturn
    End Function

    ''' <summary>
    ''' Compares the base URL exactly, and only within the current category iCurCategoryId.
    ''' </summary>
    Public Function FindContact_GetSER_Process_IsAvailableInUrl(ByVal sUrl As String) As Boolean

        Dim bReturn As Boolean

        bReturn = False
        sSql = "SELECT iContactId FROM tblContact WHERE sUrl = '" & Sql_Text(Helper_Url_GetBaseUrl(sUrl)) & "' " & _
                "AND iCategoryId = " & iCurCategoryId
        Db_Data_Execute("Select", sSql)
        If mDb.dtQuery.Rows.Count > 0 Then
            bReturn = True
        Else
        End If

        Return bReturn
    End Function

    Public Function FindContact_GetSER_Process_IsAvailableInResultsInExcludeList(ByVal sUrl As String) As Boolean

        Dim bReturn As Boolean
        Dim sSql As String

        bReturn = False
        sSql = "SELECT iContactId FROM tblContact WHERE " & _
                "sUrl LIKE '%" & Sql_Text(sUrl) & "%' "

        Db_Data_Execute("Select", sSql)

        If mDb.dtQuery.Rows.Count > 0 Then
            bReturn = True
        End If

        Return bReturn

    End Function

    ''' <summary>
    ''' Page is stored one-based, so iCurIndexPage 0 is saved as 1, and each row starts with status
    ''' "New".
    ''' </summary>
    Public Sub FindContact_GetSER_Process_InsertToTable(ByVal sUrl As String)

        Dim sSql As String
        sSql = "INSERT INTO tblFindContact(" & _
            "sUrl,sKeyword,sSearchEngine,iPage,sUsedStatus) " & _
            "VALUES('" & Sql_Text(sUrl) & "','" & _
                            Sql_Text(asKeyword(iCurIndexKeywordGetSER)) & "','" & _
                                Sql_Text(sCurSearchEngine) & "'," & _
                                    iCurIndexPage + 1 & ",'" & _
                          "New" & "'" & _
                          ")"

        Db_Data_Execute("Insert", sSql)

    End Sub

    Public Sub FindContact_GetSER_Process_InsertToTableScrape(ByVal sUrl As String)

        Dim sSql As String
        sSql = "INSERT INTO tblFindContact(sUrl,iPage) " & _
                "VALUES('" & Sql_Text(sUrl) & "'," & iFromPageFindContactScrape & ")"

        Db_Data_Execute("Insert", sSql)

    End Sub

    Private Sub wbGetSER_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles wbGetSER.DocumentCompleted
        ' Only the first completion after Next_Page asked for a page is handled, and its time
        ' limit is stopped, so the page is handled once; frames and the Verify page are not.
        If bFirstTimeGetSER = False Then
            Exit Sub
        End If
        bFirstTimeGetSER = False
        FindContact_GetSER_PageTimeLimit_Process_Stop()
        FindContact_GetSER_Logic_HandleDocumentCompleted()
    End Sub

    ''' <summary>
    ''' Fires when a page has not completed within the interval. The timer is stopped first so it
    ''' cannot fire again while the page is being handled, then the loop continues as if the page
    ''' had loaded.
    ''' </summary>
    Private Sub tmrPageTimeLimitGetSER_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrPageTimeLimitGetSER.Tick
        FindContact_GetSER_PageTimeLimit_Process_Stop()
        FindContact_GetSER_Logic_HandleDocumentCompleted()

    End Sub

    Public Sub FindContact_GetSER_PageTimeLimit_Logic_Init()
        ' 10 * 1000 milliseconds is a 10-second limit per results page.
        tmrPageTimeLimitGetSER.Interval = 10 * 1000

    End Sub

    Public Sub FindContact_GetSER_PageTimeLimit_Process_Start()
        tmrPageTimeLimitGetSER.Enabled = True
    End Sub

    Public Sub FindContact_GetSER_PageTimeLimit_Process_Stop()
        tmrPageTimeLimitGetSER.Enabled = False
    End Sub

    ''' <summary>
    ''' Changing the first combo acts only when the command combo reads "Add To 3. Url List";
    ''' otherwise the change has no effect here.
    ''' </summary>
    Private Sub cmbValue1FindContact_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbValue1FindContact.SelectedIndexChanged
        If FindContact_Interface_CmbCommandFindContact_Get = "Add To 3. Url List" Then
            FindContact_Move_Logic_HandleCategorySelect()
        End If
    End Sub

    Public Sub FindContact_Command_Process_Init()
        FindContact_Interface_CmbCommandFindContact_FillOption()

    End Sub

    ''' <summary>
    ''' Only sets the page time limit; Process_Reset and SetKeywordList still have to run before the
    ''' walk starts.
    ''' </summary>
    Public Sub FindContact_GetSER_Logic_Init()
        FindContact_GetSER_PageTimeLimit_Logic_Init()
    End Sub

End Class
