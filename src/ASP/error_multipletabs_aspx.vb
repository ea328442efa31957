' Builds the server control tree for the multiple-tabs error page and hooks it into the page
' lifecycle. FrameworkInitialize points the page at a shared string resource, then
' __BuildControlTree adds the head and the form in document order. Each builder creates one
' control, stores it in the matching base-class field and nests its children. Static markup comes
' from consecutive slices of that resource. The shared fields are filled once, by the first
' instance constructed.
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports Telerik.Web.UI

Namespace ASP
    Public Class error_multipletabs_aspx
        Inherits Global.error_multipletabs

        ''' <summary>
        ''' Set by the first constructor call, so the resource read and the dependency list are
        ''' built once per type and later instances reuse the shared values below.
        ''' </summary>
        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/error/multipletabs.aspx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                Dim dependencies(1) As String
                dependencies(0) = "~/error/multipletabs.aspx"
                dependencies(1) = "~/error/multipletabs.aspx.vb"
                __fileDependencies = GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
        End Sub

        ''' <summary>
        ''' False turns off name-based event wiring; Page_Load in the partial class still runs
        ''' because it is bound with a Handles clause.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                Return False
            End Get
        End Property

        <DebuggerNonUserCode>
        Private Function __BuildControl__control2() As HtmlLink
            Dim link As New HtmlLink()
            CType(link, IAttributeAccessor).SetAttribute("rel", "shortcut icon")
            CType(link, IAttributeAccessor).SetAttribute("type", "image/x-icon")
            link.Href = "~/images/favicon.ico"
            Return link
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControl__control3() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "~/App_Themes/stylesheet-8000.css"
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControl__control4() As HtmlTitle
            Dim title As New HtmlTitle()
            Dim parser As IParserAccessor = title
            parser.AddParsedSubObject(New LiteralControl("Passwordstate"))
            Return title
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControllitHead() As Literal
            Dim control As New Literal()
            ' Storing the control in the base-class field is what lets Page_Load write styling
            ' markup into this literal on the first request.
            litHead = control
            control.ID = "litHead"
            Return control
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlHead1() As HtmlHead
            Dim head As New HtmlHead("head")
            Head1 = head
            head.ID = "Head1"
            Dim parser As IParserAccessor = head
            parser.AddParsedSubObject(__BuildControl__control2())
            parser.AddParsedSubObject(__BuildControl__control3())
            parser.AddParsedSubObject(__BuildControl__control4())
            parser.AddParsedSubObject(__BuildControllitHead())
            ' Appends 679 characters of head markup starting at resource offset 0. Each later
            ' slice starts where the previous one ends (0+679=679, 679+689=1368, 1368+439=1807),
            ' so the offsets and lengths must stay consistent with each other.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 679, True))
            Return head
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlRadScriptManager1() As RadScriptManager
            Dim manager As New RadScriptManager()
            RadScriptManager1 = manager
            manager.ID = "RadScriptManager1"
            ' Lets asynchronous postbacks run for up to 3600 seconds, one hour, before the script
            ' manager gives up on them.
            manager.AsyncPostBackTimeout = 3600
            Return manager
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlPasswordstateLogo() As HtmlImage
            Dim logo As New HtmlImage()
            PasswordstateLogo = logo
            logo.ID = "PasswordstateLogo"
            logo.Src = "/images/logos/passwordstate_logo.png"
            logo.Alt = "Passwordstate Home Page"
            CType(logo, IAttributeAccessor).SetAttribute("style", "float: left; border-style: none; margin-left: -3px; padding-right: 10px;")
            Return logo
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlImage2() As Image
            Dim img As New Image()
            Image2 = img
            ' The theme skin is applied before the properties below are set, so the ID, URL and
            ' alignment set here win over any skin values.
            img.ApplyStyleSheetSkin(Me)
            img.ID = "Image2"
            img.ImageUrl = "~/images/black-error-16.png"
            img.ImageAlign = ImageAlign.Baseline
            Return img
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlPageNotFoundDiv() As HtmlGenericControl
            Dim div As New HtmlGenericControl("div")
            PageNotFoundDiv = div
            div.ID = "PageNotFoundDiv"
            div.Visible = True
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        <div class=""title"">"))
            parser.AddParsedSubObject(__BuildControlImage2())
            ' Takes the 689 characters that follow the head slice, starting at offset 679, to
            ' finish the error message block after the icon.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(679, 689, True))
            Return div
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlform1() As HtmlForm
            Dim form As New HtmlForm()
            form1 = form
            form.ID = "form1"
            Dim parser As IParserAccessor = form
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            parser.AddParsedSubObject(__BuildControlRadScriptManager1())
            ' The 439-character slice at offset 1368 follows the 689-character one (679+689). It
            ' places the body markup between the script manager and the logo.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1368, 439, True))
            parser.AddParsedSubObject(__BuildControlPasswordstateLogo())
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1807, 542, True))
            parser.AddParsedSubObject(__BuildControlPageNotFoundDiv())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                </div>" & vbCrLf & "            </div>" & vbCrLf & "        </div>" & vbCrLf & "    </div>" & vbCrLf))
            Return form
        End Function

        <DebuggerNonUserCode>
        Private Sub __BuildControlTree(__ctrl As error_multipletabs_aspx)
            ' Encrypts view state on every response from this page, whether or not any control
            ' asks for it.
            __ctrl.ViewStateEncryptionMode = ViewStateEncryptionMode.Always
            ' Runs before any child control is added, so the page culture is in place before the
            ' parsed content is built.
            InitializeCulture()
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html>" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            parser.AddParsedSubObject(__BuildControlHead1())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body class=""PageBackground"">" & vbCrLf))
            parser.AddParsedSubObject(__BuildControlform1())
            parser.AddParsedSubObject(New LiteralControl("            " & vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        <DebuggerNonUserCode>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' Must come before __BuildControlTree, because every resource-based literal reads its
            ' slice through this pointer. Offset 0 means the slice offsets count from the start of
            ' the resource.
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            ' Registers the page markup and its code file as dependencies of this page.
            AddWrappedFileDependencies(__fileDependencies)
            ' Turns on request validation, so suspicious values in the form, query string or
            ' cookie collections raise an error when those collections are read.
            Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode>
        Public Overrides Function GetTypeHashCode() As Integer
            ' Returns a fixed value per page type, which the runtime uses to tie view state to
            ' this page type.
            Return 313646687
        End Function

        <DebuggerNonUserCode>
        Public Overrides Sub ProcessRequest(context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
