Imports InovarDal
Imports System.Data.SqlClient

Partial Public Class DashBoardDirecao
    Inherits Gizmox.WebGUI.Forms.UserControl

    'Required by the Windows Form Designer

    ''' <summary>
    ''' Uses the default comparer, so keys are case-sensitive: names differing only in case become
    ''' separate entries.
    ''' </summary>
    Dim escolhaTurma As Dictionary(Of String, Boolean) = New Dictionary(Of String, Boolean)

    Public Sub New()
        InitializeComponent()
    End Sub

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs on every path, including when disposing is False.
        MyBase.Dispose(disposing)
    End Sub

End Class
