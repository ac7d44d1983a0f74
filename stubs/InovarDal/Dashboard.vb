' Stands in for the maker's persisted dashboard models (InovarDal.Dashboard): figures another program
' computes and stores as JSON (ServiceStack.Text) in _NewModelPersistence of dInovarIdent, under the keys
' the Generate...Key functions give. Plain public properties, so the JSON round-trips.

Namespace InovarDal.Dashboard

    ''' <summary>Missing lesson summaries of one teacher; stored as a List under GenerateSumarioEmFaltaKey.</summary>
    Public Class SumariosEmFalta

        Public Property idProfessor As Integer

        Public Property numSumariosEmFalta As Integer

        Public Shared Function GenerateSumarioEmFaltaKey(anoLetivo As Integer) As String
            Return "SumariosEmFalta#" & anoLetivo
        End Function

    End Class

    ''' <summary>Fulfilment of the planned lessons of the whole school.</summary>
    Public Class CumprimentoDePrevistas

        Public Property dataSource As New Dictionary(Of String, Double)

        Public Property percentagemRedLine As Double

        ''' <summary>When the figures were computed.</summary>
        Public Property data As Date

        Public Shared Function GenerateCumprimentosDePrevistasKey(anoLetivo As Integer) As String
            Return "CumprimentoDePrevistas#" & anoLetivo
        End Function

    End Class

    ''' <summary>
    ''' Fulfilment of one teacher's planned lessons; stored as a Dictionary keyed by teacher id under
    ''' GenerateCumprimentosDePrevistasKey.
    ''' </summary>
    Public Class CumprimentoDePrevistasProfessor

        Public Property dSource As New Dictionary(Of String, Double)

        Public Property percentagemRedLine As Double

        ''' <summary>When the figures were computed.</summary>
        Public Property data As Date

        Public Shared Function GenerateCumprimentosDePrevistasKey(anoLetivo As Integer) As String
            Return "CumprimentoDePrevistasProfessor#" & anoLetivo
        End Function

    End Class

End Namespace
