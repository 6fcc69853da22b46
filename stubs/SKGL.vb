' Stand-in for the SKGL serial key library, which NuGet does not serve. As a licence check that
' cannot be had here, it refuses every key.
Namespace SKGL
    Public Class Validate
        Public Property secretPhase As String
        Public Property Key As String

        Public ReadOnly Property IsValid As Boolean
            Get
                Return False
            End Get
        End Property
    End Class
End Namespace
