' Stand-in for the maker's library Pelravia.UserControls: shows the message as an alert on the page.
Namespace Pelravia.UserControls
    Public Class MessageBox
        Public Enum eMessageType
            Warning
        End Enum

        Public Shared Sub Show(ByVal message As String, Optional ByVal messageType As eMessageType = eMessageType.Warning)
            If String.IsNullOrEmpty(message) Then Return
            Dim pPage As System.Web.UI.Page = System.Web.HttpContext.Current.Handler
            pPage.ClientScript.RegisterStartupScript(GetType(MessageBox), "MessageBox", "alert(""" & System.Web.HttpUtility.JavaScriptStringEncode(message) & """);", True)
        End Sub
    End Class
End Namespace
