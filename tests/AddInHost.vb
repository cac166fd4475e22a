Imports System.Reflection
Imports Microsoft.Office.Tools.Ribbon

''' <summary>Loads the add-in as Word would, and answers its dialogs from a timer.</summary>
Friend NotInheritable Class AddInHost
    Public ReadOnly Word As New Microsoft.Office.Interop.Word.Application()
    Public ReadOnly AddIn As WordAddIn1.ThisAddIn
    Public ReadOnly Ribbon As WordAddIn1.Ribbon1

    Public Sub New(ByVal doc As Microsoft.Office.Interop.Word.Document)
        Word.ActiveDocument = doc
        Dim services As New System.ComponentModel.Design.ServiceContainer()
        services.AddService(GetType(Microsoft.Office.Interop.Word.Application), Word)
        AddIn = New WordAddIn1.ThisAddIn(New Microsoft.Office.Tools.Word.ApplicationFactory(), services)
        Dim entry = CType(AddIn, Microsoft.VisualStudio.Tools.Applications.Runtime.IEntryPoint)
        entry.Initialize()
        entry.InitializeDataBindings()
        entry.FinishInitialization()
        Ribbon = CType(entry.CreateRibbonObjects().Single(), WordAddIn1.Ribbon1)
    End Sub

    Public Shared Sub ResetSettings()
        My.MySettings.Default.Reset()
    End Sub

    ''' <summary>Runs the action; each message box is read and answered in turn (OK when no answer is left), other modal dialogs get OK.</summary>
    Public Shared Function Answer(ByVal action As Action, ParamArray answers() As DialogResult) As List(Of String)
        Return Answer(action, answers, New DialogResult() {})
    End Function

    ''' <summary>As Answer, and the other modal dialogs (colour pickers) are answered in turn by picks (OK when none is left).</summary>
    Public Shared Function Answer(ByVal action As Action, ByVal answers() As DialogResult, ByVal picks() As DialogResult) As List(Of String)
        Dim texts As New List(Of String)
        Dim dialogs = 0
        Dim seen As New HashSet(Of Form)
        Dim timer As New Timer With {.Interval = 30}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                       Dim field = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                       Dim isDialog = f.GetType().Name.EndsWith("DialogForm")
                                       If Not f.Visible OrElse seen.Contains(f) OrElse (field Is Nothing AndAlso Not isDialog) Then Continue For
                                       seen.Add(f)
                                       If field Is Nothing Then
                                           ' One ColorDialog may be shown again (two picks); once hidden it is answered anew.
                                           AddHandler f.VisibleChanged, Sub() If Not f.Visible Then seen.Remove(f)
                                           dialogs += 1
                                           f.DialogResult = If(dialogs <= picks.Length, picks(dialogs - 1), DialogResult.OK)
                                       Else
                                           texts.Add(CStr(field.GetValue(f)))
                                           f.DialogResult = If(texts.Count <= answers.Length, answers(texts.Count - 1), DialogResult.OK)
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Stop()
            timer.Dispose()
        End Try
        Return texts
    End Function

    Public Shared Function Click(ByVal control As RibbonControl, ParamArray answers() As DialogResult) As List(Of String)
        Return Answer(Sub() control.PerformClick(), answers)
    End Function

    ''' <summary>Clicks on a background thread, so a click that never returns fails the test instead of hanging it; False after 10 s.</summary>
    Public Shared Function ClickReturns(ByVal control As RibbonControl) As Boolean
        Dim click As New Threading.Thread(Sub() control.PerformClick()) With {.IsBackground = True}
        click.Start()
        Return click.Join(10000)
    End Function

    ''' <summary>The open form of that type, closing every other non-modal form the command opened.</summary>
    Public Shared Function OpenForm(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().Last()
    End Function

    Public Shared Sub CloseForms()
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            f.Close()
        Next
    End Sub

    ''' <summary>A document of paragraph, table, paragraph, table, paragraph, table (2 x 2 each).</summary>
    Public Shared Function ThreeTables() As Microsoft.Office.Interop.Word.Document
        Dim doc As New Microsoft.Office.Interop.Word.Document()
        For i = 1 To 3
            doc.AddParagraph("p" & i)
            doc.AddTable(2, 2)
        Next
        Return doc
    End Function
End Class
