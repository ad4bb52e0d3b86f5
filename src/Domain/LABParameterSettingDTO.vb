Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>The lab's parameters that decide which blocks the result screen shows (Y/N).</summary>
    Public Class LABParameterSettingDTO
        Public Property WorkListRequired As String
        Public Property SCRequired As String
    End Class
End Namespace
