' Stand-in for the ElectricUI framework: the window. It shows no HTML; it reads typed commands,
' raises the program's page, modal and include events, and prints each write to the page.

''' <summary>
''' The window and the page in it. Page, modal and include classes are the program's own: a page
''' html/NAME.html is the IPageHandler class named NAME, a modal the IPageModal class of its name,
''' and every IPageIncludeHandler class is included in every page.
''' </summary>
Public Class WebUI
    ''' <summary>
    ''' What each element (by selector) and window region now holds.
    ''' </summary>
    Public ReadOnly Elements As New Dictionary(Of String, String)
    ''' <summary>
    ''' Every script run in the page, in order.
    ''' </summary>
    Public ReadOnly Scripts As New List(Of String)

    Private activePage As IPageHandler
    Private openModal As IPageModal
    Private ReadOnly includes As New List(Of IPageIncludeHandler)

    Public Sub New()
        For Each includeType In ProgramTypes(GetType(IPageIncludeHandler))
            includes.Add(CType(Activator.CreateInstance(includeType), IPageIncludeHandler))
        Next
    End Sub

    Public Sub html(selector As String, html As String, Optional flag As Boolean = False)
        Write(selector, html)
    End Sub

    Public Sub setCenterWindowRegion(html As String)
        Write("center region", html)
    End Sub

    Public Sub setRightWindowRegion(html As String)
        Write("right region", html)
    End Sub

    Public Sub executeJavaScript(script As String)
        Scripts.Add(script)
        Console.WriteLine("script: " & script)
    End Sub

    Private Sub Write(target As String, html As String)
        Elements(target) = html
        Console.WriteLine(target & ": " & html)
    End Sub

    ''' <summary>
    ''' Leaves the page (unless its QueryUnload cancels) and opens html/NAME.html. Where the program
    ''' has no page of that name, only says which page was asked for.
    ''' </summary>
    Public Sub GoToPage(url As String, flag As Boolean)
        Dim pageType = FindType(GetType(IPageHandler), IO.Path.GetFileNameWithoutExtension(url))
        If pageType Is Nothing Then
            Console.WriteLine("page asked for: " & url & " (not in this program)")
            Return
        End If
        If activePage IsNot Nothing Then
            Dim cancel As Boolean
            activePage.QueryUnload(Me, cancel)
            If cancel Then Return
            activePage.CloseDown(Me)
            For Each include In includes
                include.CloseDown(Me)
            Next
        End If
        If openModal IsNot Nothing Then
            openModal.OnHostPageCloseDown(Me)
            openModal = Nothing
        End If

        Console.WriteLine("page: " & url)
        Dim queryStringParams As New NameValueCollection
        activePage = CType(Activator.CreateInstance(pageType), IPageHandler)
        activePage.OnLoadStart(Me, queryStringParams)
        For Each include In includes
            include.OnLoadStart(Me, queryStringParams)
        Next
        activePage.JavaScriptContextCreated(Me)
        For Each include In includes
            include.JavaScriptContextCreated(Me)
        Next
        activePage.OnLoadEnd(Me, queryStringParams)
        For Each include In includes
            include.OnLoadEnd(Me, queryStringParams)
        Next
        If TypeOf activePage Is ICustomPageBackground Then
            Console.WriteLine("background: " & CType(activePage, ICustomPageBackground).GetBackgroundURL())
        End If
    End Sub

    ''' <summary>
    ''' Reads commands until quit or the end of input. An error in a command is printed, and the
    ''' window goes on.
    ''' </summary>
    Public Sub Run(input As IO.TextReader)
        Dim line = input.ReadLine()
        Do While line IsNot Nothing AndAlso line.Trim() <> "quit"
            Try
                Execute(line)
            Catch ex As Exception
                Console.WriteLine("error: " & If(ex.InnerException, ex).Message)
            End Try
            line = input.ReadLine()
        Loop
    End Sub

    ''' <summary>
    ''' Runs one command: page NAME, modal NAME [key=value ...], call NAME [key=value ...] or
    ''' close. Returns what a called function returns.
    ''' </summary>
    Public Function Execute(command As String) As Object
        Dim words = command.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
        If words.Length = 0 Then Return Nothing
        Dim name = If(words.Length > 1, words(1), "")
        Dim values = LinkValues(words.Skip(2))
        Select Case words(0)
            Case "page"
                GoToPage("html/" & name & ".html", False)
            Case "modal"
                Dim modalType = FindType(GetType(IPageModal), name)
                If modalType Is Nothing Then
                    Console.WriteLine("no modal named " & name)
                Else
                    openModal = CType(Activator.CreateInstance(modalType), IPageModal)
                    openModal.OnShowFromLink(Me, activePage, values)
                    openModal.OnShow(Me, activePage, Nothing)
                End If
            Case "call"
                Return CallFunction(name, values)
            Case "close"
                If openModal IsNot Nothing Then openModal.OnClose(Me, activePage)
                openModal = Nothing
            Case Else
                Console.WriteLine("unknown command: " & words(0))
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' key=value words as a link or a page script hands them on. A word without = belongs to the
    ''' value before it, so a value may hold spaces.
    ''' </summary>
    Private Function LinkValues(words As IEnumerable(Of String)) As Dictionary(Of String, Object)
        Dim values As New Dictionary(Of String, Object)
        Dim key As String = Nothing
        For Each word In words
            Dim equals = word.IndexOf("="c)
            If equals > 0 Then
                key = word.Substring(0, equals)
                values(key) = word.Substring(equals + 1)
            ElseIf key IsNot Nothing Then
                values(key) = values(key) & " " & word
            End If
        Next
        Return values
    End Function

    ''' <summary>
    ''' Calls a function as the page script would: on the open modal, else the page, else an
    ''' include. A function taking (webui, jsonObj) gets values as its data object. Prints and
    ''' returns what it returns.
    ''' </summary>
    Private Function CallFunction(name As String, values As Dictionary(Of String, Object)) As Object
        Dim targets As New List(Of Object) From {openModal, activePage}
        targets.AddRange(includes)
        For Each target In targets.Where(Function(t) t IsNot Nothing)
            Dim method = target.GetType().GetMethod(name, BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
            If method IsNot Nothing Then
                Dim args = If(method.GetParameters().Length = 2, New Object() {Me, values}, New Object() {})
                Dim result = method.Invoke(target, args)
                If TypeOf result Is IDictionary(Of String, Object) Then
                    For Each item In CType(result, IDictionary(Of String, Object))
                        Dim shown = If(TypeOf item.Value Is Array, String.Join(",", CType(item.Value, Array).Cast(Of Object)()), item.Value)
                        Console.WriteLine(item.Key & " = " & shown)
                    Next
                ElseIf result IsNot Nothing Then
                    Console.WriteLine(result)
                End If
                Return result
            End If
        Next
        Console.WriteLine("no function named " & name)
        Return Nothing
    End Function

    ''' <summary>
    ''' The classes of the program (the assemblies that use this framework) that are a kind of
    ''' contract and can be created.
    ''' </summary>
    Private Shared Function ProgramTypes(contract As Type) As IEnumerable(Of Type)
        Dim framework = GetType(WebUI).Assembly.GetName().Name
        Return From programAssembly In AppDomain.CurrentDomain.GetAssemblies()
               Where programAssembly.GetReferencedAssemblies().Any(Function(r) r.Name = framework)
               From candidate In programAssembly.GetTypes()
               Where contract.IsAssignableFrom(candidate) AndAlso Not candidate.IsAbstract AndAlso Not candidate.IsInterface
               Select candidate
    End Function

    Private Shared Function FindType(contract As Type, name As String) As Type
        Return ProgramTypes(contract).FirstOrDefault(Function(t) String.Equals(t.Name, name, StringComparison.OrdinalIgnoreCase))
    End Function
End Class
