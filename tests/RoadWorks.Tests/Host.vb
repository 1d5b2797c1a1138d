Imports Excel = Microsoft.Office.Interop.Excel

''' <summary>The Excel stand-in, its file dialogs answered by the test.</summary>
Friend Class TestExcel
    Inherits Excel.Application
    Public ReadOnly Answers As New Queue(Of String)

    Public Overrides Function GetOpenFilename(Optional FileFilter As Object = Nothing, Optional FilterIndex As Object = Nothing, Optional Title As Object = Nothing) As Object
        Return If(Answers.Count > 0, Answers.Dequeue(), CObj(False))
    End Function

    Public Overrides Function GetSaveAsFilename(Optional InitialFilename As Object = Nothing, Optional FileFilter As Object = Nothing, Optional FilterIndex As Object = Nothing, Optional Title As Object = Nothing) As Object
        Return If(Answers.Count > 0, Answers.Dequeue(), CObj(False))
    End Function
End Class

Friend Module Host
    Public Excel As TestExcel
    Public Ribbon As Ribbon1

    ''' <summary>As the example: the Excel stand-in, the add-in and its ribbon; Startup and Load raised.</summary>
    Public Sub Start()
        Excel = New TestExcel
        xlApp = Nothing : xlBook = Nothing
        booDxdPath = False : booDLpath = False : booPmpath = False : booZmpath = False : booHPpath = False : booJKpath = False : booCfgpath = False
        strDxdPath = "" : strDLpath = "" : strPmpath = "" : strZmpath = "" : strHPpath = "" : strJKpath = "" : strCfgpath = ""
        PlanPM = Nothing : PlanZM = Nothing : PlanDL = Nothing : PlanHP = Nothing : PlanJK = Nothing
        Dim addIn As New ThisAddIn(Excel)
        addIn.OnStartup()
        Ribbon = CType(addIn.CreateRibbonObjects()(0), Ribbon1)
        Ribbon.OnLoad()
    End Sub

    ''' <summary>
    ''' Behind the licence check: the template opened through the stand-in, with what a registered
    ''' 打开模板 sets.
    ''' </summary>
    Public Sub OpenTemplate()
        Start()
        xlApp = Excel
        xlBook = xlApp.Workbooks.Open(TemplatePath)
        booXltOpend = True
        form1ReAddSheetsNames = True
        WhosYourDaddy = 0
    End Sub

    Public ReadOnly Property TemplatePath As String
        Get
            Dim folder = AppDomain.CurrentDomain.BaseDirectory
            Do Until IO.File.Exists(IO.Path.Combine(folder, "template", "RoadWorks.xlt"))
                folder = IO.Path.GetDirectoryName(folder.TrimEnd("/"c))
            Loop
            Return IO.Path.Combine(folder, "template", "RoadWorks.xlt")
        End Get
    End Property

    Public Function Sheet(name As String) As Excel.Worksheet
        Return xlBook.Worksheets(name)
    End Function

    ''' <summary>Sets cells from "A4", value pairs.</summary>
    Public Sub Fill(sheetName As String, ParamArray cells() As Object)
        For i = 0 To cells.Length - 1 Step 2
            Sheet(sheetName).Range(cells(i)).Value = cells(i + 1)
        Next
    End Sub

    Public Function TempFile(extension As String) As String
        Return IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & extension)
    End Function

    ''' <summary>
    ''' Runs the act; every modal form that opens meanwhile is answered: a message box with the next
    ''' DialogResult given (OK when none is), another form by the next Action(Of Form). Returns the
    ''' texts of the message boxes shown.
    ''' </summary>
    Public Function Answering(act As Action, ParamArray answers() As Object) As List(Of String)
        Dim shown As New List(Of String)
        Dim queue As New Queue(Of Object)(answers)
        Dim handled As New HashSet(Of Form)
        Using timer As New Timer With {.Interval = 50}
            AddHandler timer.Tick,
                Sub()
                    For Each f In Application.OpenForms.Cast(Of Form)().ToList()
                        If Not (f.Modal AndAlso f.Visible AndAlso handled.Add(f)) Then Continue For
                        If f.GetType().Name = "MessageBoxForm" Then
                            shown.Add(CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                            ' Mono's finalizer of an owned message box trips over its disposed owner.
                            f.Owner = Nothing
                            f.DialogResult = If(queue.Count > 0 AndAlso TypeOf queue.Peek() Is DialogResult, CType(queue.Dequeue(), DialogResult), DialogResult.OK)
                        Else
                            ' Run from the form's own loop, so that message boxes it opens are answered too.
                            Dim answer = CType(queue.Dequeue(), Action(Of Form))
                            f.BeginInvoke(Sub() answer(f))
                        End If
                    Next
                End Sub
            timer.Start()
            act()
        End Using
        Return shown
    End Function
End Module
