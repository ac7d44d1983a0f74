' Stands in for the activities plan (PAA) server that the Direção and Docente generators ask over HTTP,
' which cannot be had. Bound to 127.0.0.1 on the port given at start, it answers from the activities
' given at start, when the request carries the header RequestAppKey (any value; no licence logic):
'   GET /api/performedActivities/{year}                {"value": % performed of the year's activities, "redLine": N}
'   GET /api/userPerformedActivities/{year}/{teacher}  the same over the teacher's activities of the year
'   GET /api/userActivities/{year}/{teacher}           the number of the teacher's activities of the year
' {teacher} is the teacher's PAA id, which the Docente view reads through LigacaoUtilizadorProfessor.
' Start: galnevex.Dashboard.Paa.exe port [--redline N] [--file F] [year teacher planned|performed]...
' The file holds the same triples, one activity a line; "#" starts a comment. The red line defaults to 50.
Imports System.IO
Imports System.Net
Imports System.Text

Public Module PaaServer

    Private Class Activity
        Public Year As Integer
        Public Teacher As Integer
        Public Performed As Boolean
    End Class

    Private ReadOnly activities As New List(Of Activity)
    Private redLine As Integer = 50

    Public Sub Main(args As String())
        Dim port = Integer.Parse(args(0))
        Dim words As New List(Of String)
        Dim i = 1
        While i < args.Length
            Select Case args(i)
                Case "--redline" : redLine = Integer.Parse(args(i + 1)) : i += 2
                Case "--file"
                    For Each line In File.ReadAllLines(args(i + 1))
                        words.AddRange(line.Split("#"c)(0).Split({" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries))
                    Next
                    i += 2
                Case Else : words.Add(args(i)) : i += 1
            End Select
        End While
        If words.Count Mod 3 <> 0 Then Throw New ArgumentException("activities come as triples: year teacher planned|performed")
        For j = 0 To words.Count - 1 Step 3
            If words(j + 2) <> "planned" AndAlso words(j + 2) <> "performed" Then Throw New ArgumentException("not planned or performed: " & words(j + 2))
            activities.Add(New Activity With {.Year = Integer.Parse(words(j)), .Teacher = Integer.Parse(words(j + 1)), .Performed = words(j + 2) = "performed"})
        Next

        Dim listener As New HttpListener()
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        listener.Start()
        Console.WriteLine("PAA stand-in listening on http://127.0.0.1:" & port & "/ with " & activities.Count & " activities")
        Do
            Dim context = listener.GetContext()
            Dim status = 200
            Dim body As String = Nothing
            If String.IsNullOrEmpty(context.Request.Headers("RequestAppKey")) Then
                status = 401
            ElseIf context.Request.HttpMethod <> "GET" Then
                status = 405
            Else
                body = Answer(context.Request.Url.AbsolutePath)
                If body Is Nothing Then status = 404
            End If
            context.Response.StatusCode = status
            If body IsNot Nothing Then
                Dim bytes = Encoding.UTF8.GetBytes(body)
                context.Response.ContentType = "application/json; charset=utf-8"
                context.Response.OutputStream.Write(bytes, 0, bytes.Length)
            End If
            context.Response.Close()
        Loop
    End Sub

    ''' <summary>The JSON body for a path, or Nothing for an unknown one.</summary>
    Private Function Answer(path As String) As String
        Dim p = path.Trim("/"c).Split("/"c)
        Dim year, teacher As Integer
        If p.Length < 3 OrElse Not p(0).Equals("api", StringComparison.OrdinalIgnoreCase) OrElse Not Integer.TryParse(p(2), year) Then Return Nothing
        If p.Length = 4 AndAlso Not Integer.TryParse(p(3), teacher) Then Return Nothing
        Dim ofYear = activities.Where(Function(a) a.Year = year).ToList()
        Dim ofTeacher = ofYear.Where(Function(a) a.Teacher = teacher).ToList()
        Select Case p(1).ToLowerInvariant() & "/" & p.Length
            Case "performedactivities/3" : Return Gauge(ofYear)
            Case "userperformedactivities/4" : Return Gauge(ofTeacher)
            Case "useractivities/4" : Return ofTeacher.Count.ToString()
        End Select
        Return Nothing
    End Function

    ''' <summary>The rounded percentage of performed activities (0 when there are none) and the red line.</summary>
    Private Function Gauge(list As List(Of Activity)) As String
        Dim value = If(list.Count = 0, 0, CInt(Math.Round(100 * list.Where(Function(a) a.Performed).Count / list.Count, MidpointRounding.AwayFromZero)))
        Return "{""value"":" & value & ",""redLine"":" & redLine & "}"
    End Function

End Module
