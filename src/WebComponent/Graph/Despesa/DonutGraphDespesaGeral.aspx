<%@ Page Language="C#" AutoEventWireup="false" Inherits="galnevex.Dashboard.DonutGraphBlack" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <script src="https://www.gstatic.com/charts/loader.js"></script>
</head>
<body style="margin:0;">
    <div id="chart" style="<%= style %>"></div>
<% if (TheData != null) { %>
    <script>
        google.charts.load('current', { packages: ['corechart'] });
        google.charts.setOnLoadCallback(function () {
            var data = new google.visualization.DataTable();
            data.addColumn(<%= Column1 %>);
            data.addColumn(<%= Column2 %>);
            data.addRows(<%= TheData %>);
            var chart = new google.visualization.PieChart(document.getElementById('chart'));
            google.visualization.events.addListener(chart, 'ready', function () {
                var request = new XMLHttpRequest();
                request.open('POST', location.href);
                request.setRequestHeader('Content-Type', 'application/x-www-form-urlencoded');
                request.send('ImagemBase64Url=' + encodeURIComponent(chart.getImageURI()));
            });
            chart.draw(data, { title: '<%= HttpUtility.JavaScriptStringEncode(Titutlo) %>', pieHole: 0.4, <%= Cor %> });
        });
    </script>
<% } %>
</body>
</html>
