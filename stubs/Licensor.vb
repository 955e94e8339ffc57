' Stand-in for the outside licence library Licensor, which can't be had here. It holds only the
' members Form1.LimitedUsage calls, and it always refuses: no key, setting or date passes it.
Namespace Global.Licensor

    Public Class Licensor

        Public ServiceMode As Boolean = False
        Public ErrorMsg As String = ""

        ''' <summary>
        ''' Always -6, activation required: there is no licence server to activate against.
        ''' </summary>
        Public Function ValidateKey(ByVal product As String) As Integer
            ErrorMsg = "Product " & product & " is not activated: no licence service is available"
            Return -6
        End Function

    End Class

End Namespace
