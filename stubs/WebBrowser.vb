' A stand-in for the Windows Forms WebBrowser control and its HTML document (HtmlDocument,
' HtmlElement, HtmlElementCollection). Mono's WebBrowser has no engine here: it shows nothing
' and never completes a navigation. This one loads pages with System.Net (so http_proxy and
' WebRequest.DefaultWebProxy apply), parses them with HtmlAgilityPack, and raises
' DocumentCompleted on the UI thread after each load (the load runs on a worker; a Timer brings
' the page back). It has no TLS: an https page is asked for as http, and keeps its https
' address. Forms are submitted for InvokeMember("submit") on a form and InvokeMember("click") on
' a submit input or button, with the fields' current values. It draws the page plainly: title
' and text above, the form fields below as a list; the field a user picks there (or that
' HtmlElement.Focus was called on) is Document.ActiveElement. Only the members the program
' calls are here; WebBrowserDocumentCompletedEventArgs and WebBrowserReadyState stay the
' framework's. Like the control's default (IE7) mode, GetElementById also finds by name and
' ignores case. Compiled in only off Windows.
Option Strict On
Option Explicit On

Imports System.Collections
Imports System.Collections.Generic
Imports System.Linq
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Threading.Tasks
Imports Hap = HtmlAgilityPack

Namespace Global.System.Windows.Forms

    Public Class WebBrowser
        Inherits Control

        Public Event DocumentCompleted As WebBrowserDocumentCompletedEventHandler

        Private mUrl As Uri
        Private mDocument As HtmlDocument
        Private mReadyState As WebBrowserReadyState = WebBrowserReadyState.Uninitialized
        Private oLoad As Task(Of String())
        Private WithEvents tmrLoad As New Timer With {.Interval = 20}
        Private ReadOnly txtPage As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Vertical, .Dock = DockStyle.Fill, .BackColor = Drawing.SystemColors.Window}
        Private WithEvents lstFields As New ListBox With {.Dock = DockStyle.Bottom, .IntegralHeight = False}
        Private ReadOnly aoFields As New List(Of HtmlElement)

        Public Sub New()
            Controls.Add(txtPage)
            Controls.Add(lstFields)
            lstFields.Visible = False
        End Sub

        Public Property ScriptErrorsSuppressed As Boolean

        Public ReadOnly Property Url As Uri
            Get
                Return mUrl
            End Get
        End Property

        Public ReadOnly Property Document As HtmlDocument
            Get
                Return mDocument
            End Get
        End Property

        Public ReadOnly Property ReadyState As WebBrowserReadyState
            Get
                Return mReadyState
            End Get
        End Property

        ' Like the control, an address without a scheme is taken as http; one that is no
        ' address loads nothing (about:blank).
        Public Sub Navigate(ByVal urlString As String)
            Dim oUrl As Uri = Nothing
            If String.IsNullOrEmpty(urlString) Then urlString = "about:blank"
            If Not urlString.Contains("://") AndAlso Not urlString.StartsWith("about:") Then urlString = "http://" & urlString
            If Not Uri.TryCreate(urlString, UriKind.Absolute, oUrl) Then oUrl = New Uri("about:blank")
            Load_Start(oUrl, Nothing)
        End Sub

        Friend Sub Load_Start(ByVal oUrl As Uri, ByVal sPostBody As String)
            mReadyState = WebBrowserReadyState.Loading
            oLoad = Task.Run(Function() Load_Fetch(oUrl, sPostBody))
            tmrLoad.Start()
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then tmrLoad.Dispose()
            MyBase.Dispose(disposing)
        End Sub

        ' On the UI thread: the page that has come back becomes the document.
        Private Sub tmrLoad_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrLoad.Tick
            If Not oLoad.IsCompleted Then Return
            tmrLoad.Stop()
            mUrl = New Uri(oLoad.Result(0))
            mDocument = New HtmlDocument(Me, oLoad.Result(1))
            mReadyState = WebBrowserReadyState.Complete
            Page_Show()
            RaiseEvent DocumentCompleted(Me, New WebBrowserDocumentCompletedEventArgs(mUrl))
        End Sub

        ' On a worker: GET (or POST the form body) and answer {address landed on, html}.
        Private Shared Function Load_Fetch(ByVal oUrl As Uri, ByVal sPostBody As String) As String()
            If oUrl.Scheme = "about" Then Return {oUrl.ToString(), "<html><body></body></html>"}
            Dim oAsk As New UriBuilder(oUrl)
            If oAsk.Scheme = Uri.UriSchemeHttps Then
                oAsk.Scheme = Uri.UriSchemeHttp
                oAsk.Port = -1
            End If
            Try
                Dim oRequest As HttpWebRequest = CType(WebRequest.Create(oAsk.Uri), HttpWebRequest)
                oRequest.Timeout = 30000
                If sPostBody IsNot Nothing Then
                    Dim ab() As Byte = Encoding.UTF8.GetBytes(sPostBody)
                    oRequest.Method = "POST"
                    oRequest.ContentType = "application/x-www-form-urlencoded"
                    Using s As IO.Stream = oRequest.GetRequestStream()
                        s.Write(ab, 0, ab.Length)
                    End Using
                End If
                Using oResponse As WebResponse = Load_Response(oRequest)
                    Dim sLanded As String = If(oResponse.ResponseUri = oAsk.Uri, oUrl.ToString(), oResponse.ResponseUri.ToString())
                    Dim sType As String = If(oResponse.ContentType, "text/html").ToLowerInvariant()
                    Dim oCharset As Match = Regex.Match(sType, "charset=([\w-]+)")
                    Dim sText As String
                    Using sr As New IO.StreamReader(oResponse.GetResponseStream(), If(oCharset.Success, Encoding.GetEncoding(oCharset.Groups(1).Value), Encoding.UTF8))
                        sText = sr.ReadToEnd()
                    End Using
                    ' Text and XML are shown as they are, as a browser shows them.
                    If Not sType.Contains("html") Then sText = "<html><body><pre>" & WebUtility.HtmlEncode(sText) & "</pre></body></html>"
                    Return {sLanded, sText}
                End Using
            Catch ex As Exception
                Return {oUrl.ToString(), "<html><head><title>Cannot display the webpage</title></head><body><p>" & WebUtility.HtmlEncode(ex.Message) & "</p></body></html>"}
            End Try
        End Function

        ' An error status still brings its page.
        Private Shared Function Load_Response(ByVal oRequest As HttpWebRequest) As WebResponse
            Try
                Return oRequest.GetResponse()
            Catch ex As WebException When ex.Response IsNot Nothing
                Return ex.Response
            End Try
        End Function

        ' Draws the page: title and text, and the form fields to pick from.
        Private Sub Page_Show()
            Dim sTitle As String = If(mDocument.Title, "")
            txtPage.Text = If(sTitle = "", "", sTitle & vbCrLf & New String("="c, sTitle.Length) & vbCrLf) & mDocument.Body.InnerText
            aoFields.Clear()
            aoFields.AddRange(mDocument.Elements("input", "select", "textarea", "button").Where(Function(o) o.GetAttribute("type").ToLowerInvariant() <> "hidden"))
            Fields_Show()
        End Sub

        Friend Sub Fields_Show()
            Dim iSelected As Integer = lstFields.SelectedIndex
            lstFields.BeginUpdate()
            lstFields.Items.Clear()
            For Each o As HtmlElement In aoFields
                lstFields.Items.Add(o.TagName.ToLowerInvariant() & " " & o.GetAttribute("type") & "   name=" & o.Name & "   id=" & o.Id & "   value=" & o.GetAttribute("value").Replace(vbCrLf, " ").Replace(vbLf, " "))
            Next
            If iSelected < lstFields.Items.Count Then lstFields.SelectedIndex = iSelected
            lstFields.EndUpdate()
            lstFields.Height = Math.Min(Height \ 2, 8 + lstFields.ItemHeight * Math.Max(aoFields.Count, 1))
            lstFields.Visible = aoFields.Count > 0
        End Sub

        Private Sub lstFields_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lstFields.SelectedIndexChanged
            If lstFields.SelectedIndex >= 0 AndAlso lstFields.SelectedIndex < aoFields.Count Then aoFields(lstFields.SelectedIndex).Focus()
        End Sub

        ' A right click picks the field under the mouse before the context menu opens.
        Private Sub lstFields_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles lstFields.MouseDown
            If e.Button = MouseButtons.Right AndAlso lstFields.IndexFromPoint(e.Location) >= 0 Then lstFields.SelectedIndex = lstFields.IndexFromPoint(e.Location)
        End Sub

        ' Mono does not lay out the docked page until its text changes; sized here it shows whole.
        Protected Overrides Sub OnSizeChanged(ByVal e As EventArgs)
            MyBase.OnSizeChanged(e)
            If Not lstFields.Visible Then txtPage.Size = ClientSize
        End Sub

        Protected Overrides Sub OnContextMenuStripChanged(ByVal e As EventArgs)
            MyBase.OnContextMenuStripChanged(e)
            txtPage.ContextMenuStrip = ContextMenuStrip
            lstFields.ContextMenuStrip = ContextMenuStrip
        End Sub

    End Class

    Public NotInheritable Class HtmlDocument

        Friend ReadOnly Browser As WebBrowser
        Private ReadOnly oRoot As Hap.HtmlNode
        Private oActive As HtmlElement

        Friend Sub New(ByVal oBrowser As WebBrowser, ByVal sHtml As String)
            Browser = oBrowser
            Dim oDoc As New Hap.HtmlDocument()
            oDoc.LoadHtml(sHtml)
            oRoot = oDoc.DocumentNode
        End Sub

        ' The elements with one of these tag names, or all elements, in document order.
        Friend Function Elements(ByVal ParamArray asTag() As String) As IEnumerable(Of HtmlElement)
            Return oRoot.Descendants().Where(Function(n) n.NodeType = Hap.HtmlNodeType.Element AndAlso (asTag.Length = 0 OrElse asTag.Contains(n.Name))).Select(Function(n) New HtmlElement(Me, n))
        End Function

        Public ReadOnly Property Title As String
            Get
                Return Elements("title").Select(Function(o) o.InnerText).FirstOrDefault()
            End Get
        End Property

        Public ReadOnly Property Body As HtmlElement
            Get
                Return If(Elements("body").FirstOrDefault(), New HtmlElement(Me, oRoot))
            End Get
        End Property

        Public ReadOnly Property Links As HtmlElementCollection
            Get
                Return New HtmlElementCollection(Elements("a", "area").Where(Function(o) o.Node.Attributes("href") IsNot Nothing))
            End Get
        End Property

        Public ReadOnly Property Forms As HtmlElementCollection
            Get
                Return New HtmlElementCollection(Elements("form"))
            End Get
        End Property

        ' The field the user picked, else the body.
        Public ReadOnly Property ActiveElement As HtmlElement
            Get
                Return If(oActive, Body)
            End Get
        End Property

        Friend Sub Activate(ByVal o As HtmlElement)
            oActive = o
        End Sub

        Public Function GetElementById(ByVal id As String) As HtmlElement
            Return New HtmlElementCollection(Elements()).Item(id)
        End Function

        Public Function GetElementsByTagName(ByVal tagName As String) As HtmlElementCollection
            Return New HtmlElementCollection(Elements(tagName.ToLowerInvariant()))
        End Function

    End Class

    Public NotInheritable Class HtmlElementCollection
        Implements IEnumerable

        Private ReadOnly aoElements As List(Of HtmlElement)

        Friend Sub New(ByVal oElements As IEnumerable(Of HtmlElement))
            aoElements = oElements.ToList()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return aoElements.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As HtmlElement
            Get
                If index < 0 OrElse index >= aoElements.Count Then Throw New ArgumentOutOfRangeException("index")
                Return aoElements(index)
            End Get
        End Property

        ' The first element with that id or name, or Nothing.
        Default Public ReadOnly Property Item(ByVal elementId As String) As HtmlElement
            Get
                Return aoElements.FirstOrDefault(Function(o) String.Equals(o.Id, elementId, StringComparison.OrdinalIgnoreCase) OrElse String.Equals(o.Name, elementId, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return aoElements.GetEnumerator()
        End Function

    End Class

    Public NotInheritable Class HtmlElement

        Friend ReadOnly Node As Hap.HtmlNode
        Private ReadOnly oDocument As HtmlDocument

        Friend Sub New(ByVal oDoc As HtmlDocument, ByVal oNode As Hap.HtmlNode)
            oDocument = oDoc
            Node = oNode
        End Sub

        Public ReadOnly Property TagName As String
            Get
                Return Node.Name.ToUpperInvariant()
            End Get
        End Property

        Public ReadOnly Property Id As String
            Get
                Return Attribute_Get("id")
            End Get
        End Property

        Public ReadOnly Property Name As String
            Get
                Return Attribute_Get("name")
            End Get
        End Property

        ' Text as shown (script and style left out, blocks on their own lines); Nothing when
        ' empty, as the control gives.
        Public ReadOnly Property InnerText As String
            Get
                Dim sb As New StringBuilder()
                Text_Add(Node, sb)
                Dim s As String = Regex.Replace(sb.ToString(), "[ \t]*(\r?\n[ \t]*)+", vbCrLf).Trim()
                Return If(s.Length = 0, Nothing, s)
            End Get
        End Property

        Public ReadOnly Property OuterText As String
            Get
                Return InnerText
            End Get
        End Property

        Public ReadOnly Property InnerHtml As String
            Get
                Return Node.InnerHtml
            End Get
        End Property

        Public ReadOnly Property OuterHtml As String
            Get
                Return Node.OuterHtml
            End Get
        End Property

        Private Shared Sub Text_Add(ByVal n As Hap.HtmlNode, ByVal sb As StringBuilder)
            If n.NodeType = Hap.HtmlNodeType.Text Then
                Dim s As String = CType(n, Hap.HtmlTextNode).Text
                If n.ParentNode Is Nothing OrElse n.ParentNode.Name <> "pre" Then s = Regex.Replace(s, "\s+", " ")
                sb.Append(WebUtility.HtmlDecode(s))
            ElseIf n.NodeType <> Hap.HtmlNodeType.Comment AndAlso n.Name <> "script" AndAlso n.Name <> "style" AndAlso n.Name <> "head" Then
                Dim bBlock As Boolean = Regex.IsMatch(n.Name, "^(br|p|div|h\d|li|tr|table|form|pre|ul|ol|title|hr)$")
                If bBlock Then sb.Append(vbLf)
                For Each c As Hap.HtmlNode In n.ChildNodes
                    Text_Add(c, sb)
                Next
                If bBlock Then sb.Append(vbLf)
            End If
        End Sub

        Private Function Attribute_Get(ByVal sName As String) As String
            Return WebUtility.HtmlDecode(Node.GetAttributeValue(sName, ""))
        End Function

        ' The attribute, or for "value" the field's current value; "" when there is none. A
        ' link's href is the full address.
        Public Function GetAttribute(ByVal attributeName As String) As String
            Dim sName As String = attributeName.ToLowerInvariant()
            If sName = "href" AndAlso Node.Attributes("href") IsNot Nothing Then
                Return New Uri(oDocument.Browser.Url, Attribute_Get("href")).ToString()
            ElseIf sName <> "value" Then
                Return Attribute_Get(sName)
            ElseIf Node.Name = "textarea" Then
                Return WebUtility.HtmlDecode(Node.InnerHtml)
            ElseIf Node.Name = "select" Then
                Dim aoOptions As List(Of Hap.HtmlNode) = Node.Descendants("option").ToList()
                Dim oOption As Hap.HtmlNode = If(aoOptions.FirstOrDefault(Function(n) n.Attributes("selected") IsNot Nothing), aoOptions.FirstOrDefault())
                If oOption Is Nothing Then Return ""
                Return If(oOption.Attributes("value") Is Nothing, New HtmlElement(oDocument, oOption).InnerText, WebUtility.HtmlDecode(oOption.GetAttributeValue("value", "")))
            ElseIf Node.Attributes("value") Is Nothing AndAlso Regex.IsMatch(Attribute_Get("type"), "^(checkbox|radio)$", RegexOptions.IgnoreCase) Then
                Return "on"
            End If
            Return Attribute_Get("value")
        End Function

        ' Sets the attribute; "value" sets what the field holds (and posts).
        Public Sub SetAttribute(ByVal attributeName As String, ByVal value As String)
            Dim sName As String = attributeName.ToLowerInvariant()
            If sName = "value" AndAlso Node.Name = "textarea" Then
                Node.InnerHtml = WebUtility.HtmlEncode(value)
            ElseIf sName = "value" AndAlso Node.Name = "select" Then
                For Each n As Hap.HtmlNode In Node.Descendants("option")
                    n.Attributes.Remove("selected")
                    If New HtmlElement(oDocument, n).GetAttribute("value") = value Then n.SetAttributeValue("selected", "selected")
                Next
            Else
                Node.SetAttributeValue(sName, WebUtility.HtmlEncode(value))
            End If
            oDocument.Browser.Fields_Show()
        End Sub

        Public Sub Focus()
            oDocument.Activate(Me)
        End Sub

        Public Function GetElementsByTagName(ByVal tagName As String) As HtmlElementCollection
            Return New HtmlElementCollection(Node.Descendants(tagName.ToLowerInvariant()).Select(Function(n) New HtmlElement(oDocument, n)))
        End Function

        ' "submit" on a form; "click" on a submit input or button submits its form, on a check box
        ' or radio button ticks it, on a link follows it; "focus".
        Public Function InvokeMember(ByVal methodName As String, ByVal ParamArray parameter() As Object) As Object
            Dim sType As String = Attribute_Get("type").ToLowerInvariant()
            Dim oForm As Hap.HtmlNode = Node.AncestorsAndSelf("form").FirstOrDefault()
            Select Case methodName.ToLowerInvariant()
                Case "submit"
                    If Node.Name = "form" Then Form_Submit(Node, Nothing)
                Case "focus"
                    Focus()
                Case "click"
                    If (Node.Name = "input" AndAlso (sType = "submit" OrElse sType = "image")) OrElse (Node.Name = "button" AndAlso (sType = "" OrElse sType = "submit")) Then
                        If oForm IsNot Nothing Then Form_Submit(oForm, Node)
                    ElseIf sType = "checkbox" Then
                        If Node.Attributes("checked") Is Nothing Then Node.SetAttributeValue("checked", "checked") Else Node.Attributes.Remove("checked")
                    ElseIf sType = "radio" Then
                        For Each n As Hap.HtmlNode In If(oForm, Node.OwnerDocument.DocumentNode).Descendants("input").Where(Function(x) x.GetAttributeValue("name", "") = Node.GetAttributeValue("name", ""))
                            n.Attributes.Remove("checked")
                        Next
                        Node.SetAttributeValue("checked", "checked")
                    ElseIf Node.Name = "a" AndAlso Node.Attributes("href") IsNot Nothing Then
                        oDocument.Browser.Navigate(GetAttribute("href"))
                    End If
            End Select
            Return Nothing
        End Function

        ' Sends the form's named fields (and the clicked button) to its action, by its method.
        Private Sub Form_Submit(ByVal oForm As Hap.HtmlNode, ByVal oSubmitter As Hap.HtmlNode)
            Dim asPairs As New List(Of String)
            For Each n As Hap.HtmlNode In oForm.Descendants().Where(Function(x) x.GetAttributeValue("name", "") <> "" AndAlso x.Attributes("disabled") Is Nothing)
                Dim sType As String = n.GetAttributeValue("type", "").ToLowerInvariant()
                Dim bSend As Boolean
                Select Case n.Name
                    Case "textarea", "select" : bSend = True
                    Case "button" : bSend = n Is oSubmitter
                    Case "input"
                        If sType = "checkbox" OrElse sType = "radio" Then
                            bSend = n.Attributes("checked") IsNot Nothing
                        Else
                            bSend = n Is oSubmitter OrElse Not Regex.IsMatch(sType, "^(submit|image|button|reset|file)$")
                        End If
                    Case Else : bSend = False
                End Select
                If bSend Then asPairs.Add(Form_Encode(WebUtility.HtmlDecode(n.GetAttributeValue("name", ""))) & "=" & Form_Encode(New HtmlElement(oDocument, n).GetAttribute("value")))
            Next
            Dim sData As String = String.Join("&", asPairs)
            Dim oAction As New Uri(oDocument.Browser.Url, WebUtility.HtmlDecode(oForm.GetAttributeValue("action", "")))
            If oForm.GetAttributeValue("method", "get").ToLowerInvariant() = "post" Then
                oDocument.Browser.Load_Start(oAction, sData)
            Else
                oDocument.Browser.Load_Start(New UriBuilder(oAction) With {.Query = sData}.Uri, Nothing)
            End If
        End Sub

        Private Shared Function Form_Encode(ByVal s As String) As String
            Return Uri.EscapeDataString(s.Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf)).Replace("%20", "+")
        End Function

    End Class

End Namespace
