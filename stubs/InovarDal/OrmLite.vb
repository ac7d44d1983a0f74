' Stands in for the few ServiceStack.OrmLite members the project names: the connection factory that
' IdentDataConnection.DBFactory holds, and the SQL Server dialect it is created with. The factory only
' keeps its connection string; the models are read through the InovarMais.Core SQL stand-in.

Namespace ServiceStack.OrmLite

    ''' <summary>The SQL dialect a factory speaks.</summary>
    Public Interface IOrmLiteDialectProvider
    End Interface

    Public NotInheritable Class SqlServerDialect

        Private Sub New()
        End Sub

        Public Shared ReadOnly Property Provider As IOrmLiteDialectProvider = New SqlServer.SqlServerOrmLiteDialectProvider()

    End Class

    Public Class OrmLiteConnectionFactory

        Public Sub New(connectionString As String, dialectProvider As IOrmLiteDialectProvider)
            Me.ConnectionString = connectionString
        End Sub

        Public ReadOnly Property ConnectionString As String

    End Class

End Namespace

Namespace ServiceStack.OrmLite.SqlServer

    Public Class SqlServerOrmLiteDialectProvider
        Implements IOrmLiteDialectProvider
    End Class

End Namespace
