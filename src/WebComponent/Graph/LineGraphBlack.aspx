<%@ Page Language="C#" AutoEventWireup="false" Inherits="galnevex.Dashboard.LineGraphBlack" %>
<!DOCTYPE html>
<html style="height:100%;">
<head>
    <meta charset="utf-8" />
    <script src="https://www.gstatic.com/charts/loader.js"></script>
</head>
<body style="margin:0; height:100%; background:black;">
    <div id="chart" style="width:100%; height:100%;"></div>
<% if (TheData != null) { %>
    <script>
        google.charts.load('current', { packages: ['corechart'] });
        google.charts.setOnLoadCallback(function () {
            // The rows carry no header row: the first column names the series.
            var data = google.visualization.arrayToDataTable(<%= TheData %>, true);
            var chart = new google.visualization.LineChart(document.getElementById('chart'));
            chart.draw(data, { title: '<%= HttpUtility.JavaScriptStringEncode(Titutlo) %>', backgroundColor: 'black', titleTextStyle: { color: 'white' }, legend: { textStyle: { color: 'white' } }, hAxis: { textStyle: { color: 'white' } }, vAxis: { textStyle: { color: 'white' } } });
        });
    </script>
<% } %>
</body>
</html>
