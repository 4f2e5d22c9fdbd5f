' Builds the page's control tree: a head that loads the jQuery scripts, three stylesheets and a
' literal from the string resource, then a form holding an iframe that first shows PageLoad.html.
' The shared fields are filled once by the first constructor and read on every request.
' FrameworkInitialize points at the string resource before it builds the tree, so the resource
' literal in the head can resolve.
Namespace ASP

    <System.Runtime.CompilerServices.CompilerGlobalScope>
    Public Class theatre_theatreoverlappingdetails_aspx
        Inherits Global.Theatre_TheatreOverlappingDetails

        ''' <summary>
        ''' Shared by all instances, so the resource and dependency reads below run only on the
        ''' first construction.
        ''' </summary>
        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/Theatre/TheatreOverlappingDetails.aspx"
            If Not __initialized Then
                ' Kept for SetStringResourcePointer in FrameworkInitialize, which
                ' CreateResourceBasedLiteralControl in the head depends on.
                __stringResource = Me.ReadStringResource()
                Dim dependencies(1) As String
                dependencies(0) = "~/Theatre/TheatreOverlappingDetails.aspx"
                dependencies(1) = "~/Theatre/TheatreOverlappingDetails.aspx.vb"
                ' Both the markup and its code-behind are recorded, so a change to either file
                ' counts as a dependency of this page.
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' Runs on every construction, not just the first; ScriptTimeout is measured in
            ' seconds.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' False means conventionally named handlers such as Page_Load are not wired automatically
        ''' and must be attached explicitly.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                Return False
            End Get
        End Property

        <DebuggerNonUserCode>
        Private Function __BuildControl__control3() As System.Web.UI.HtmlControls.HtmlLink
            Dim link As New System.Web.UI.HtmlControls.HtmlLink()
            ' This path and the EMRStyle path climb one folder from the page; TheatreStyle below
            ' resolves inside the page's own folder.
            link.Href = "../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css"
            CType(link, System.Web.UI.IAttributeAccessor).SetAttribute("rel", "stylesheet")
            Return link
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControl__control4() As System.Web.UI.HtmlControls.HtmlLink
            Dim link As New System.Web.UI.HtmlControls.HtmlLink()
            link.Href = "../css/EMRStyle.css"
            CType(link, System.Web.UI.IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControl__control5() As System.Web.UI.HtmlControls.HtmlLink
            Dim link As New System.Web.UI.HtmlControls.HtmlLink()
            link.Href = "css/TheatreStyle.css"
            CType(link, System.Web.UI.IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControl__control2() As System.Web.UI.HtmlControls.HtmlHead
            Dim head As New System.Web.UI.HtmlControls.HtmlHead("head")
            Dim parser As System.Web.UI.IParserAccessor = head
            ' jQuery core is emitted before jQuery UI, which needs it loaded first; the stylesheet
            ' links follow.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "    <script type=""text/javascript"" src=""../jqueryui/js/jquery-1.9.0.js""></script>" & vbCrLf & "    <script type=""text/javascript"" src=""../jqueryui/js/jquery-ui-1.10.0.custom.js""></script>" & vbCrLf & "    "))
            parser.AddParsedSubObject(__BuildControl__control3())
            parser.AddParsedSubObject(__BuildControl__control4())
            parser.AddParsedSubObject(__BuildControl__control5())
            ' Emits 98 characters from offset 0 of the string resource, so the pointer must
            ' already be set when the head is built.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 98, True))
            Return head
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlform1() As System.Web.UI.HtmlControls.HtmlForm
            Dim form As New System.Web.UI.HtmlControls.HtmlForm()
            ' Exposes the form through Me.form1 so the code-behind can reach it after the tree is
            ' built.
            Me.form1 = form
            form.ID = "form1"
            Dim parser As System.Web.UI.IParserAccessor = form
            ' The iframe fills the form and starts on PageLoad.html; its id and name,
            ' OverlappingDiv, are how other content can address it.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "    <iframe id=""OverlappingDiv"" style=""width: 100%;height:100%; border: 0px; background-color: rgba(249, 249, 244, 0.65);""" & vbCrLf & "            name=""OverlappingDiv"" src=""../html/PageLoad.html""></iframe>" & vbCrLf & "    "))
            Return form
        End Function

        <DebuggerNonUserCode>
        Private Sub __BuildControlTree(ByVal __ctrl As theatre_theatreoverlappingdetails_aspx)
            Me.InitializeCulture()
            Dim parser As System.Web.UI.IParserAccessor = __ctrl
            ' Controls render in the order they are added, so the doctype and opening html tag
            ' must come first.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            parser.AddParsedSubObject(__BuildControl__control2())
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
            parser.AddParsedSubObject(__BuildControlform1())
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        <DebuggerNonUserCode>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' Must run before __BuildControlTree, because the head's resource literal reads
            ' through this pointer.
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
            ' Turns on request validation, which checks the request collections when they are
            ' read.
            Me.Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode>
        Public Overrides Function GetTypeHashCode() As Integer
            ' A fixed constant; it is returned the same on every call.
            Return 801538466
        End Function

        <DebuggerNonUserCode>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            ' Adds nothing and hands the whole request to the base page.
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
