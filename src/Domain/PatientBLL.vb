Imports System.Configuration

Namespace Cylaza.Mediware.CAS.Domain
    Public Class PatientBLL

        ' A stored patient number is the prefix and a zero-padded serial, both set in Web.config.
        Public Function PatientNumberConvert(ByVal typed As String) As String
            typed = typed.Trim().ToUpperInvariant()
            If typed.Length > 0 AndAlso typed.All(AddressOf Char.IsDigit) Then
                Return ConfigurationManager.AppSettings("PatientNoPrefix") & typed.PadLeft(CInt(ConfigurationManager.AppSettings("PatientNoLength")), "0"c)
            End If
            Return typed
        End Function

    End Class
End Namespace
