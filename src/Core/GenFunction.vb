Namespace Cylaza.Mediware.CAS.Core
    Public Class GenFunction

        ''' <summary>
        ''' Sends a visitor without Session("UserCode") to the sign-in page with the raw URL encoded
        ''' as ReturnUrl; True ends the response, so the rest of the page doesn't run.
        ''' </summary>
        Public Sub CheckCRMSession()
            Dim context As HttpContext = HttpContext.Current
            If context.Session("UserCode") Is Nothing Then
                context.Response.Redirect("~/CRM/CRMLogin.aspx?ReturnUrl=" & HttpUtility.UrlEncode(context.Request.RawUrl), True)
            End If
        End Sub

        Public Sub RunScript(ByVal page As Page, ByVal script As String, ByVal startup As Boolean)
            ' A new GUID key per call keeps several scripts in one request from being dropped as
            ' duplicates.
            Dim key As String = Guid.NewGuid().ToString()
            If startup Then
                ScriptManager.RegisterStartupScript(page, page.GetType(), key, script & ";", True)
            Else
                ScriptManager.RegisterClientScriptBlock(page, page.GetType(), key, script & ";", True)
            End If
        End Sub

    End Class
End Namespace
