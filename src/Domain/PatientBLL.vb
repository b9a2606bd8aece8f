Namespace Cylaza.Mediware.CAS.Domain
    Public Class PatientBLL
        ''' <summary>
        ''' Returns the stored form of a patient number: digits only are padded with zeros to 10 characters,
        ''' anything else is upper-cased.
        ''' </summary>
        Public Function PatientNumberConvert(ByVal PtNo As String) As String
            If Regex.IsMatch(PtNo, "^[0-9]+$") Then
                Return PtNo.PadLeft(10, "0"c)
            End If
            Return PtNo.ToUpper()
        End Function
    End Class
End Namespace
