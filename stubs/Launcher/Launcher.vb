' Stand-in for the Visual WebGUI host, which loads the start form by its type inside ASP.NET. It
' does the host's part and no more: the UI thread gets an HttpContext with an in-memory session
' (the views keep their chart data in HttpContext.Current.Session), then galnevex.Dashboard.Form1
' runs as a Windows Forms program. The connection strings are in App.config.
Imports System.IO
Imports System.Web
Imports System.Web.SessionState

Public Module Launcher

    <STAThread>
    Public Sub Main()
        HttpContext.Current = NewHttpContext()
        System.Windows.Forms.Application.Run(New galnevex.Dashboard.Form1())
    End Sub

    ''' <summary>
    ''' A request context for this machine with an empty in-process session.
    ''' </summary>
    Public Function NewHttpContext() As HttpContext
        ' An ASP.NET host gives its application domain a virtual and a physical root; System.Web
        ' reads the configuration through them once a request context is current.
        AppDomain.CurrentDomain.SetData(".appVPath", "/")
        AppDomain.CurrentDomain.SetData(".appPath", AppDomain.CurrentDomain.BaseDirectory)
        Dim context As New HttpContext(New HttpRequest("", "http://localhost/", ""), New HttpResponse(New StringWriter()))
        SessionStateUtility.AddHttpSessionStateToContext(context, New HttpSessionStateContainer(Guid.NewGuid().ToString(), New SessionStateItemCollection(), New HttpStaticObjectsCollection(), 20, True, HttpCookieMode.UseCookies, SessionStateMode.InProc, False))
        Return context
    End Function

End Module
