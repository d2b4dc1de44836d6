''' <summary>
''' Calcul_Scoring returns a Boolean that nothing assigns, so it yields False for every t.
''' </summary>
Public Class ClsCalculs
#Region "Calcul Scoring"

    Public Function Calcul_Scoring(ByVal t As Integer) As Boolean

        Dim Return_Boolean As Boolean
        Return Return_Boolean

    End Function

#End Region


End Class
