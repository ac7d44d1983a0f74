<%@ Page Language="C#" AutoEventWireup="false" Inherits="galnevex.Dashboard.MultipleBarGraphBlack" %>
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
        google.charts.load('current', { packages: ['corechart'] });
        google.charts.setOnLoadCallback(function () {
            var data = google.visualization.arrayToDataTable(<%= TheData %>);
            var chart = new google.visualization.ColumnChart(document.getElementById('chart'));
            chart.draw(data, { title: '<%= HttpUtility.JavaScriptStringEncode(Titutlo) %>', backgroundColor: 'black', titleTextStyle: { color: 'white' }, legend: { textStyle: { color: 'white' } }, hAxis: { textStyle: { color: 'white' } }, vAxis: { textStyle: { color: 'white' } } });
        });
    </script>
<% } %>
</body>
</html>
