Namespace Passwordstate
    Public Class Common

        ''' <summary>
        ''' The site's own styling from the appSettings of Web.config, as one style element. A
        ''' setting that is missing or empty leaves its rule out, so the stylesheet's value stands.
        ''' </summary>
        Public Shared Function ReturnCSSStyling() As String
            Dim settings = System.Configuration.ConfigurationManager.AppSettings
            Dim css As String = "<style type=""text/css"">" & Environment.NewLine
            If settings("PageBackgroundColour") <> "" Then
                css &= ".PageBackground { background-color: " & settings("PageBackgroundColour") & "; }" & Environment.NewLine
            End If
            If settings("TitleColour") <> "" Then
                css &= ".title { color: " & settings("TitleColour") & "; }" & Environment.NewLine
            End If
            Return css & "</style>"
        End Function

    End Class
End Namespace
