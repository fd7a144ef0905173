' Stand-in for the ElectricUI framework: the page, modal and include contracts that the program's
' screen classes implement, with only the members that the program and the stand-in's WebUI use.

''' <summary>
''' A page of the window. WebUI raises these events when it opens or leaves the page.
''' </summary>
Public Interface IPageHandler
    Sub OnLoadStart(webui As WebUI, queryStringParams As NameValueCollection)
    Sub JavaScriptContextCreated(webui As WebUI)
    Sub OnLoadEnd(webui As WebUI, queryStringParams As NameValueCollection)
    Sub CloseDown(webui As WebUI)
    Sub QueryUnload(webui As WebUI, ByRef cancel As Boolean)
End Interface

Public MustInherit Class BasePageHandler
    Implements IPageHandler

    Public MustOverride Sub OnLoadStart(webui As WebUI, queryStringParams As NameValueCollection) Implements IPageHandler.OnLoadStart
    Public MustOverride Sub JavaScriptContextCreated(webui As WebUI) Implements IPageHandler.JavaScriptContextCreated
    Public MustOverride Sub OnLoadEnd(webui As WebUI, queryStringParams As NameValueCollection) Implements IPageHandler.OnLoadEnd
    Public MustOverride Sub CloseDown(webui As WebUI) Implements IPageHandler.CloseDown
    Public MustOverride Sub QueryUnload(webui As WebUI, ByRef cancel As Boolean) Implements IPageHandler.QueryUnload

    ''' <summary>
    ''' A page without a background of its own returns Nothing.
    ''' </summary>
    Public Overridable Function GetBackgroundURL() As String
        Return Nothing
    End Function
End Class

Public Interface ICustomPageBackground
    Function GetBackgroundURL() As String
End Interface

''' <summary>
''' A modal shown over the page, opened from a link (OnShowFromLink with the link's values) and
''' then shown (OnShow).
''' </summary>
Public Interface IPageModal
    Sub OnShowFromLink(webui As WebUI, activePageHandler As IPageHandler, queryStringParams As Dictionary(Of String, Object))
    Sub OnHostPageLoad(webui As WebUI, activePageHandler As IPageHandler)
    Sub OnHostPageCloseDown(webui As WebUI)
    Sub OnShow(webui As WebUI, activePageHandler As IPageHandler, params As Object)
    Sub OnClose(webui As WebUI, activePageHandler As IPageHandler)
End Interface

''' <summary>
''' A part included in every page, such as a menu. It gets the page's load events after the page.
''' </summary>
Public Interface IPageIncludeHandler
    Sub OnLoadStart(webui As WebUI, queryStringParams As NameValueCollection)
    Sub JavaScriptContextCreated(webui As WebUI)
    Sub OnLoadEnd(webui As WebUI, queryStringParams As NameValueCollection)
    Sub CloseDown(webui As WebUI)
End Interface
