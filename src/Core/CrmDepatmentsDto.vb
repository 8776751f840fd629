Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>
    ''' Holds one CRM_DEPARTMENTS row; CrmBLL binds each property as the same-named SQL parameter.
    ''' </summary>
    Public Class CrmDepatmentsDto
        Public Property GR_CODE As Integer
        Public Property US_CODE As Integer
        Public Property GRC_DESC As String
        Public Property GRC_DESCINFO As String
        Public Property GRC_ALIAS As String
        Public Property GRC_STATUS As String
    End Class
End Namespace
