' Stand-in for AjaxControlToolkit (not served by NuGet): the four extenders the pages declare, as
' plain server controls that keep their settings and render nothing; of the browser-side behaviour
' only the confirm prompt is kept (spin buttons, suggestions and the pinned panel are left out).
Namespace AjaxControlToolkit

    Public Class ExtenderStub
        Inherits System.Web.UI.Control
        Public Property TargetControlID As String
        Public Property Enabled As Boolean = True
    End Class

    Public Class AlwaysVisibleControlExtender
        Inherits ExtenderStub
    End Class

    Public Class NumericUpDownExtender
        Inherits ExtenderStub
    End Class

    Public Class AutoCompleteExtender
        Inherits ExtenderStub
    End Class

    Public Class ConfirmButtonExtender
        Inherits ExtenderStub
        Public Property ConfirmText As String

        ''' <summary>While enabled, a click on the target asks confirm(ConfirmText); Cancel stops its postback.</summary>
        Protected Overrides Sub OnPreRender(ByVal e As System.EventArgs)
            MyBase.OnPreRender(e)
            Dim target As System.Web.UI.Control = NamingContainer.FindControl(TargetControlID)
            If Enabled AndAlso target IsNot Nothing Then
                Page.ClientScript.RegisterStartupScript(GetType(ConfirmButtonExtender), ClientID,
                    "document.getElementById('" & target.ClientID & "').addEventListener('click', function (e) { if (!confirm(" &
                    System.Web.HttpUtility.JavaScriptStringEncode(ConfirmText, True) & ")) e.preventDefault(); });", True)
            End If
        End Sub
    End Class

End Namespace
