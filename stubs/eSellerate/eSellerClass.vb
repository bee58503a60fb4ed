' Stand-in for the eSellerate licence and purchase service (ESELLERATECONTROL300Lib.eSellerClass),
' which cannot be had here. As a licence server it always refuses: no serial number is valid, no
' purchase is paid, no serial number is held.
Namespace ESELLERATECONTROL300Lib

    Public Class eSellerClass

        ' The code's "not valid" answer.
        Private Const NotValid As Integer = -1
        ' Any non-zero purchase answer means the purchase did not complete.
        Private Const Unpaid As Integer = 1

        Public Function ValidateSerialNumber(ByVal serial As String, ByVal name As String, ByVal extra As String, ByVal publisherKey As String) As Integer
            Return NotValid
        End Function

        Public Function Purchase(ByVal publisherId As String, ByVal skuId As String, ByVal a As String, ByVal url As String, ByVal b As String, ByVal c As String, ByVal d As Integer, ByVal e As String, ByVal f As String, ByVal g As String, ByVal h As String, ByVal i As String) As Integer
            Return Unpaid
        End Function

        Public Function GetSerialNumberCount() As Integer
            Return 0
        End Function

        Public Function GetSerialNumber(ByVal index As Integer) As String
            Return ""
        End Function

        Public Function GetSerialNumberKey(ByVal index As Integer) As String
            Return ""
        End Function

    End Class

End Namespace
