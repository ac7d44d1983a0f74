<%@ Page Language="C#" AutoEventWireup="false" %>
<%-- For the chart page tests: a POST puts the GraphCache in its JSON body into the session under
     ID_Graf, as the dashboard's controls do; a GET gives back that entry's ImagemBase64Url. --%>
<%
    var id = Request.QueryString["ID_Graf"];
    if (Request.HttpMethod == "POST")
        galnevex.Dashboard.SessionH.GrafSession[id] = ServiceStack.Text.JsonSerializer.DeserializeFromString<galnevex.Dashboard.GraphCache>(new System.IO.StreamReader(Request.InputStream).ReadToEnd());
    else
        Response.Write(galnevex.Dashboard.SessionH.GrafSession[id].ImagemBase64Url);
%>
