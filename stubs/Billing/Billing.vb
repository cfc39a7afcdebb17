' A stand-in for the purchasing/billing service, which is not rebuilt; it always answers unpaid.
Imports System.Windows.Forms

Namespace Billing

    Public Class Store

        ''' <summary>
        ''' Says purchasing is unavailable and answers False (not paid).
        ''' </summary>
        Public Shared Function Purchase(ByVal strProduct As String) As Boolean
            MessageBox.Show("Purchasing is not available in this version.", strProduct, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End Function

    End Class

End Namespace
