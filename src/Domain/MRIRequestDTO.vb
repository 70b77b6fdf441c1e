Namespace Cylaza.Mediware.CAS.Domain
    Public Class MRIRequestDTO
        Public Property Ptno As String
        Public Property Visitno As String
        Public Property Docode As String
        Public Property ReqDate As Date
        ''' <summary>
        ''' Date.MinValue here means no appointment; SaveMRIRequest stores that as NULL.
        ''' </summary>
        Public Property AppDate As Date
        Public Property ClinicalFindings As String
        Public Property Diagnosis As String
        ''' <summary>
        ''' Stored as given. PrintPreview prints "Yes" only for "Y" and "No" for anything else.
        ''' </summary>
        Public Property Implant As String
        Public Property Other As String
    End Class
End Namespace
