Imports System.Configuration
Imports System.Web

Namespace Cylaza.Mediware.CAS.Core
    Public Class GenFunction
        ' A request whose session holds no signed-in user goes to the sign-in page (the SignInUrl
        ' setting), which sends it back to ReturnUrl afterwards.
        Public Sub CheckSession()
            Dim ctx As HttpContext = HttpContext.Current
            If ctx.Session("UserName") Is Nothing Then
                ctx.Response.Redirect(ConfigurationManager.AppSettings("SignInUrl") & "?ReturnUrl=" & HttpUtility.UrlEncode(ctx.Request.RawUrl))
            End If
        End Sub

        Public Function GetGender(ByVal code As String) As String
            Select Case code
                Case "M" : Return "Male"
                Case "F" : Return "Female"
                Case Else : Return code
            End Select
        End Function
    End Class
End Namespace
