<%@ Page Language="C#" AutoEventWireup="false" Inherits="galnevex.Dashboard.GaugeGraphBlack" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <script src="https://www.gstatic.com/charts/loader.js"></script>
</head>
<body style="margin:0; background:black;">
    <div style="color:white; font-family:Arial; font-size:13px; text-align:center;"><%= HttpUtility.HtmlEncode(Titutlo) %></div>
    <div id="chart" style="<%= style %> margin:auto;" title="<%= HttpUtility.HtmlAttributeEncode(TheTooltip) %>"></div>
    <script>
        google.charts.load('current', { packages: ['gauge'] });
        google.charts.setOnLoadCallback(function () {
            // Red below the red line (MixRedLine is 100 minus it); the needle moves from 0 to the value.
            var options = { redFrom: 0, redTo: <%= 100 - MixRedLine %>, minorTicks: 5, animation: { duration: 1000 } };
            var chart = new google.visualization.Gauge(document.getElementById('chart'));
            chart.draw(google.visualization.arrayToDataTable(<%= TheEmptyData %>), options);
            setTimeout(function () { chart.draw(google.visualization.arrayToDataTable(<%= TheData %>), options); }, 100);
        });
    </script>
</body>
</html>
