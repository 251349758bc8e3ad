Imports DrareDor

''' <summary>
''' The main window on a model database of the test's own. form1's Load stays behind the licence,
''' which tests cannot pass, so what Load sets after the check (SETTINGS into the globals, the
''' translations) is set here, and each test then calls the job itself.
''' </summary>
Public Module MainWindow
    Public Function Open(db As String, Optional model As String = "LAGAS", Optional market As String = "TEST MARKET", Optional fill As Action = Nothing) As form1
        TestDb.NewModel(db, model, market)
        If fill IsNot Nothing Then fill()
        Utilities.MODEL = model
        Utilities.Market_Name = market
        Utilities.Photos_Dir = IO.Path.Combine(TestDb.OutDir, "photos") & "/"
        Utilities.Language = "English"
        Utilities.gTreeCheckNodeWhere = ""
        Utilities.tbTranslation = BD.QueryView("Select English, upper(TEXTO) as `TEXT` from TRANSLATIONS", "")
        Dim fo As New form1
        For i = 1 To 50
            If Utilities.webBrowser1.Document IsNot Nothing Then Exit For
            TestDb.Pump(1)
        Next
        Return fo
    End Function

    ''' <summary>The map calls (as the browser's stand-in prints them) that a job makes.</summary>
    Public Function MapCalls(job As Action) As List(Of String)
        Dim w As New IO.StringWriter, old = Console.Out
        Console.SetOut(w)
        Try
            job()
            TestDb.Pump(2)
        Finally
            Console.SetOut(old)
        End Try
        Return w.ToString().Split(ChrW(10)).Where(Function(l) l.StartsWith("MAP: ")).Select(Function(l) l.Substring(5).TrimEnd()).ToList()
    End Function

    ''' <summary>Calls a member of the window that the page or a control's event reaches.</summary>
    Public Function Run(fo As Object, name As String, ParamArray args As Object()) As Object
        Dim m = fo.GetType().GetMethod(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic)
        Return m.Invoke(fo, args)
    End Function

    ''' <summary>Clicks a menu item or button of a window through its handler.</summary>
    Public Sub Click(f As Object, handler As String)
        Run(f, handler, Nothing, EventArgs.Empty)
    End Sub

    ''' <summary>The window of that type opened last, or Nothing.</summary>
    Public Function OpenForm(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().LastOrDefault()
    End Function

    ''' <summary>A control or field of a window, by name.</summary>
    Public Function Member(o As Object, name As String) As Object
        Dim flags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic
        Dim p = o.GetType().GetProperty(name, flags)
        If p IsNot Nothing Then Return p.GetValue(o)
        Return o.GetType().GetField(name, flags).GetValue(o)
    End Function

    ''' <summary>
    ''' Runs a job up to its map call padded with Nothing, which Mono's HtmlDocument.InvokeScript refuses
    ''' with NullReferenceException before the engine sees it (Mono's limitation, not the program's),
    ''' and gives the map calls made before it.
    ''' </summary>
    Public Function UpToPaddedMapCall(job As Action) As List(Of String)
        Dim ex As Exception = Nothing
        Dim calls = MapCalls(Sub() ex = Record.Exception(job))
        While TypeOf ex Is Reflection.TargetInvocationException
            ex = ex.InnerException
        End While
        Assert.IsType(Of NullReferenceException)(ex)
        Assert.Contains("HtmlDocument.InvokeScript", ex.StackTrace)
        Return calls
    End Function
End Module
