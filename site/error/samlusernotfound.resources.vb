' The compiled page reads its form text from a string resource that this build does not hold, and
' Mono cannot load it: the resource is read as none and its slices write nothing, so the page runs
' and renders everything else (no text is put in the resource's place).
Partial Public Class error_samlusernotfound

    Protected Shadows Function ReadStringResource() As Object
        Return Nothing
    End Function

    Protected Shadows Sub SetStringResourcePointer(ByVal stringResourcePointer As Object, ByVal maxResourceOffset As Integer)
    End Sub

    Protected Shadows Sub WriteUTF8ResourceString(ByVal output As System.Web.UI.HtmlTextWriter, ByVal offset As Integer, ByVal size As Integer, ByVal fAsciiOnly As Boolean)
    End Sub

End Class
