<%@ Page Language="C#" AutoEventWireup="false" Inherits="galnevex.Dashboard.MiniDashGraphBlack" %>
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
        google.charts.load('current', { packages: ['table'] });
        google.charts.setOnLoadCallback(function () {
            var data = new google.visualization.DataTable();
            data.addColumn('string', 'Aluno');
            data.addColumn('string', 'Processo');
            data.addColumn('number', 'N.º FD');
            data.addColumn('string', 'Disciplinas das faltas');
            data.addColumn('boolean', 'Risco proced. disciplinar');
            data.addRows(<%= TheData %>);
            var chart = new google.visualization.Table(document.getElementById('chart'));
            chart.draw(data, { width: '100%', height: '100%' });
        });
    </script>
<% } %>
</body>
</html>
