<%@ Page Language="C#" AutoEventWireup="false" Inherits="galnevex.Dashboard.TreeGraphBlack" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <script src="https://www.gstatic.com/charts/loader.js"></script>
</head>
<body style="margin:0; background:black;">
    <div id="chart" style="<%= style %>"></div>
<% if (TheData != null) { %>
    <script>
        google.charts.load('current', { packages: ['treemap'] });
        google.charts.setOnLoadCallback(function () {
            var data = google.visualization.arrayToDataTable(<%= TheData %>);
            var chart = new google.visualization.TreeMap(document.getElementById('chart'));
            chart.draw(data, { headerHeight: 0, showScale: false, fontColor: 'black' });
        });
    </script>
<% } %>
</body>
</html>
