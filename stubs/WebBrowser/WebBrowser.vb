' Stand-in for the browser engine behind System.Windows.Forms.WebBrowser, which Mono lacks. It declares
' only the members of WebBrowser, HtmlDocument, HtmlElement and HtmlWindow that the program calls:
' Navigate fetches the page over HTTP and hands its text on as the document's body.
Imports System.Net

Namespace Global.System.Windows.Forms

    Public Class WebBrowser
        Inherits Control

        Public Event Navigating As WebBrowserNavigatingEventHandler
        Public Event DocumentCompleted As WebBrowserDocumentCompletedEventHandler

        Public Property Url As Uri
        Public Property Document As HtmlDocument

        ''' <summary>
        ''' The user and password in the URL go as basic authentication. A failed request completes
        ''' with the error's text as the page, as the real control shows an error page.
        ''' </summary>
        Public Sub Navigate(ByVal urlString As String)
            Dim target As New Uri(urlString)
            RaiseEvent Navigating(Me, New WebBrowserNavigatingEventArgs(target, ""))
            Dim sPage As String
            Try
                Using client As New WebClient
                    If target.UserInfo <> "" Then
                        client.Headers(HttpRequestHeader.Authorization) = "Basic " & Convert.ToBase64String(Global.System.Text.Encoding.UTF8.GetBytes(Uri.UnescapeDataString(target.UserInfo)))
                    End If
                    sPage = client.DownloadString(target)
                End Using
            Catch ex As Exception
                sPage = ex.Message
            End Try
            Url = target
            Document = New HtmlDocument(sPage)
            RaiseEvent DocumentCompleted(Me, New WebBrowserDocumentCompletedEventArgs(target))
        End Sub
    End Class

    Public Class HtmlDocument
        Public ReadOnly Property Body As HtmlElement
        Public ReadOnly Property Window As New HtmlWindow

        ''' <summary>
        ''' The body's text has CR LF line ends and no line end after its last line.
        ''' </summary>
        Friend Sub New(ByVal sPage As String)
            Body = New HtmlElement(sPage.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf).TrimEnd(ChrW(10)).Replace(vbLf, vbCrLf))
        End Sub
    End Class

    Public Class HtmlElement
        Public ReadOnly Property OuterText As String
        Public ReadOnly Property ScrollRectangle As Drawing.Rectangle

        Friend Sub New(ByVal sText As String)
            OuterText = sText
        End Sub
    End Class

    Public Class HtmlWindow
        Public Sub ScrollTo(ByVal x As Integer, ByVal y As Integer)
        End Sub
    End Class
End Namespace
