' Stand-in for the model host and the update server: a small HTTP server on 127.0.0.1.
' Usage: ModelHost <folder> <port>. It writes the example zip into the folder if none is there,
' answers the licence query (?id=...) by always refusing, with the model version of the newest
' example zip, and serves any other path as a file from the folder.
Imports System.Net
Imports System.Text.RegularExpressions

Public Module Server
    Public Sub Main(args As String())
        Serve(args(0), CInt(args(1)))
        Console.WriteLine("ModelHost serving " & IO.Path.GetFullPath(args(0)) & " at http://127.0.0.1:" & args(1) & "/")
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    ''' <summary>Starts answering on http://127.0.0.1:port/ in the background.</summary>
    Public Function Serve(folder As String, port As Integer) As HttpListener
        folder = IO.Path.GetFullPath(folder)
        IO.Directory.CreateDirectory(folder)
        If NewestVersion(folder) = "" Then WriteExample(folder, ModelWorkbook.CurrentVersion)
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        listener.Start()
        Dim worker As New Threading.Thread(
            Sub()
                While listener.IsListening
                    Try
                        Answer(listener.GetContext(), folder)
                    Catch ex As Exception
                    End Try
                End While
            End Sub) With {.IsBackground = True}
        worker.Start()
        Return listener
    End Function

    Private Sub Answer(context As HttpListenerContext, folder As String)
        Dim body As Byte()
        Dim file = IO.Path.Combine(folder, Uri.UnescapeDataString(context.Request.Url.AbsolutePath.TrimStart("/"c)))
        If context.Request.QueryString("id") IsNot Nothing Then
            body = Text.Encoding.UTF8.GetBytes("N" & vbLf & "Unlicensed" & vbLf & vbLf & NewestVersion(folder) & vbLf)
        ElseIf IO.File.Exists(file) Then
            body = IO.File.ReadAllBytes(file)
        Else
            context.Response.StatusCode = 404
            body = Text.Encoding.UTF8.GetBytes("Not Found")
        End If
        context.Response.ContentLength64 = body.Length
        context.Response.OutputStream.Write(body, 0, body.Length)
        context.Response.Close()
    End Sub

    ''' <summary>The version of the newest "BRIDGwall Example v*.zip" in the folder, or "".</summary>
    Public Function NewestVersion(folder As String) As String
        Dim versions = From f In IO.Directory.GetFiles(folder, "BRIDGwall Example v*.zip")
                       Let m = Regex.Match(IO.Path.GetFileName(f), "^BRIDGwall Example v([\d.]+)\.zip$")
                       Where m.Success Select New Version(m.Groups(1).Value)
        Return If(versions.Any(), versions.Max().ToString(), "")
    End Function

    ''' <summary>The example zip: a BRIDGwall folder holding a Retaining Wall and an Abutment workbook.</summary>
    Public Sub WriteExample(folder As String, version As String)
        Dim work = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        IO.Directory.CreateDirectory(work)
        Using zip As New Ionic.Zip.ZipFile
            For Each design In {"Retaining Wall", "Abutment"}
                Dim book = IO.Path.Combine(work, design & " Example.xlsx")
                ModelWorkbook.Write(book, design, version)
                zip.AddFile(book, "BRIDGwall")
            Next
            zip.Save(IO.Path.Combine(folder, "BRIDGwall Example v" & version & ".zip"))
        End Using
        IO.Directory.Delete(work, True)
    End Sub
End Module
