' Stand-in for AjaxControlToolkit (not served by NuGet): the four extenders the pages declare, as
' plain server controls that keep their settings and render nothing; the browser-side behaviour
' (spin buttons, suggestions, confirm prompt, pinned panel) is left out.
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
    End Class

End Namespace
