' Stand-in for the outside activation library KSVE3Lib, which can't be had here. It is a licence
' check's stand-in, so it always refuses: nothing makes FindActivation report 0 or 256.
Namespace KSVE3Lib

    Public Class KSVE3

        Public Sub Initialize(ByVal value As Integer)
        End Sub

        Public Sub FindActivation(ByRef state As Integer, ByRef key1 As UInteger, ByRef key2 As UInteger)
            state = -1
            key1 = 0
            key2 = 0
        End Sub

    End Class

End Namespace
