Namespace Cylaza.Mediware.CAS.Domain
    Public Class DoctorDto
        Public Property DocName As String
    End Class

    ''' <summary>
    ''' Holds one Boolean flag, which is False until a caller sets it.
    ''' </summary>
    Public Class CareDeskSettingsDto
        Public Property ShowSignificantData As Boolean
    End Class
End Namespace
