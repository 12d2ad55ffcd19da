' Stand-in for the RadioTime directory server, which can't be reached from here. It answers
' Browse.ashx on 127.0.0.1 (its port the first argument) with an OPML document built from
' directory.xml, one folder a request: Browse.ashx for the root, Browse.ashx?id=ID for a folder.
' An unknown folder answers 404.
Public Module RadioTimeServer
    Public Sub Main(ByVal args As String())
        Dim directory As XElement = XElement.Load(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "directory.xml"))
        Dim listener As New HttpListener()
        listener.Prefixes.Add("http://127.0.0.1:" & args(0) & "/")
        listener.Start()
        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Dim id As String = context.Request.QueryString("id")
            Dim folder As XElement = directory
            If id IsNot Nothing Then folder = directory.Descendants("outline").FirstOrDefault(Function(o) o.@id = id)
            If folder Is Nothing OrElse context.Request.Url.AbsolutePath <> "/Browse.ashx" Then
                context.Response.StatusCode = 404
            Else
                Dim browse As String = "http://" & context.Request.Url.Authority & "/Browse.ashx?id="
                Dim opml As XElement = <opml version="1"><head><title><%= folder.@text %></title></head>
                                           <body><%= Outlines(folder, browse) %></body></opml>
                Dim bytes As Byte() = Text.Encoding.UTF8.GetBytes(opml.ToString())
                context.Response.ContentType = "text/x-opml; charset=utf-8"
                context.Response.OutputStream.Write(bytes, 0, bytes.Length)
            End If
            context.Response.Close()
        Loop
    End Sub

    ' A folder's outlines: a subfolder becomes a link to its own page, a group keeps its outlines.
    Private Function Outlines(ByVal folder As XElement, ByVal browse As String) As IEnumerable(Of XElement)
        Return From o In folder.Elements("outline")
               Select If(o.@id Is Nothing, New XElement(o.Name, o.Attributes(), Outlines(o, browse)),
                         <outline type=<%= o.@type %> text=<%= o.@text %> URL=<%= browse & o.@id %>/>)
    End Function
End Module
