<%@ Page Language="C#" AutoEventWireup="false" Inherits="galnevex.Dashboard.SingleBarGraphDTBlack" %>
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
            var data = google.visualization.arrayToDataTable(<%= TheData %>);
            var chart = new google.visualization.ColumnChart(document.getElementById('chart'));
            google.visualization.events.addListener(chart, 'ready', function () {
                var request = new XMLHttpRequest();
                request.open('POST', location.href);
                request.setRequestHeader('Content-Type', 'application/x-www-form-urlencoded');
                request.send('ImagemBase64Url=' + encodeURIComponent(chart.getImageURI()));
            });
            chart.draw(data, { title: '<%= HttpUtility.JavaScriptStringEncode(Titutlo) %>', vAxis: { maxValue: <%= maxValue %> }, <%= Cor %> });
        });
    </script>
<% } %>
</body>
</html>
