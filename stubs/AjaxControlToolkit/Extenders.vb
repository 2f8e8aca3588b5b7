' Stand-in for the AjaxControlToolkit library, which no package registry here serves.
' It holds only the controls and properties that this program's code and markup use. The
' extenders keep their settings and render nothing; ModalPopupExtender does its server-side part
' for real: Show() and Hide() make the popup panel render visible or hidden.
Namespace AjaxControlToolkit

    Public Class ToolkitScriptManager
        Inherits ScriptManager
    End Class

    Public MustInherit Class ExtenderStandIn
        Inherits Control
        Public Property TargetControlID As String
        Public Property Enabled As Boolean = True
        Public Property BehaviorID As String
    End Class

    Public Class ModalPopupExtender
        Inherits ExtenderStandIn
        Private shown As Boolean
        Public Property PopupControlID As String
        Public Property BackgroundCssClass As String
        Public Property CancelControlID As String
        Public Property OkControlID As String
        Public Property DropShadow As Boolean
        Public Property PopupDragHandleControlID As String

        Public Sub Show()
            shown = True
        End Sub

        Public Sub Hide()
            shown = False
        End Sub

        ' Set when the page prerenders, before the popup's own controls do: a hidden popup's
        ' controls (check boxes) then ask for no post data on the next postback, which the browser
        ' could not send them.
        Protected Overrides Sub OnInit(e As EventArgs)
            MyBase.OnInit(e)
            AddHandler Page.PreRender, Sub(s, a) Mostrar()
        End Sub

        ' A popup shows only on the response in which the code asked for it, as on the client.
        Protected Overrides Sub OnPreRender(e As EventArgs)
            MyBase.OnPreRender(e)
            Mostrar()
        End Sub

        Private Sub Mostrar()
            Dim popup As Control = NamingContainer.FindControl(PopupControlID)
            If popup IsNot Nothing Then popup.Visible = shown
        End Sub
    End Class

    Public Class CalendarExtender
        Inherits ExtenderStandIn
        Public Property Format As String
        Public Property PopupButtonID As String
        Public Property CssClass As String
    End Class

    <Flags>
    Public Enum FilterTypes
        Custom = 1
        Numbers = 2
        UppercaseLetters = 4
        LowercaseLetters = 8
    End Enum

    Public Class FilteredTextBoxExtender
        Inherits ExtenderStandIn
        Public Property FilterType As FilterTypes
        Public Property ValidChars As String
        Public Property InvalidChars As String
    End Class

    Public Enum MaskedEditType
        None
        [Date]
        Number
        Time
        DateTime
    End Enum

    Public Class MaskedEditExtender
        Inherits ExtenderStandIn
        Public Property Mask As String
        Public Property MaskType As MaskedEditType
        Public Property AcceptAMPM As Boolean
        Public Property CultureName As String
    End Class

    Public Class ColorPickerExtender
        Inherits ExtenderStandIn
        Public Property SampleControlID As String
        Public Property PopupButtonID As String
        Public Property SelectedColor As String
    End Class

End Namespace
