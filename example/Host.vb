' The host's part only: starts Word's stand-in with a small document (and Excel's with a
' workbook), loads the add-in as Word would, and shows the ribbon tab in a window where each
' control raises its ribbon control's Click.
Module Host
    <STAThread>
    Sub Main()
        ' The loop gives the document three paragraphs, each followed by a 2 by 2 table, with the
        ' paragraph texts numbered 1 to 3.
        Dim doc As New Microsoft.Office.Interop.Word.Document()
        For i = 1 To 3
            doc.AddParagraph("Paragraph " & i, i)
            doc.AddTable(2, 2)
        Next
        Dim word As New Microsoft.Office.Interop.Word.Application()
        ' The add-in reaches this document only through the Word application, so ActiveDocument is
        ' set before the add-in is built.
        word.ActiveDocument = doc
        Dim excel As New Microsoft.Office.Interop.Excel.Application()
        excel.AddWorkbook()

        Dim services As New System.ComponentModel.Design.ServiceContainer()
        ' The add-in is given the Word application through this container. Excel is not registered
        ' here.
        services.AddService(GetType(Microsoft.Office.Interop.Word.Application), word)
        Dim addIn As New WordAddIn1.ThisAddIn(New Microsoft.Office.Tools.Word.ApplicationFactory(), services)
        Dim entry = CType(addIn, Microsoft.VisualStudio.Tools.Applications.Runtime.IEntryPoint)
        ' These three calls run in this order, and all of them finish before any ribbon object is
        ' created below.
        entry.Initialize()
        entry.InitializeDataBindings()
        entry.FinishInitialization()

        Dim window As New Form With {.Text = "Word", .Width = 1100, .Height = 420}
        Dim bar As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .AutoScroll = True}
        window.Controls.Add(bar)
        ' The tabs of every ribbon go into one scrolling bar, with one GroupBox for each ribbon
        ' group.
        For Each ribbon In entry.CreateRibbonObjects()
            For Each ribbonTab In ribbon.Tabs
                For Each ribbonGroup In ribbonTab.Groups
                    Dim box As New GroupBox With {.Text = ribbonGroup.Label, .AutoSize = True}
                    Dim items As New FlowLayoutPanel With {.FlowDirection = FlowDirection.TopDown, .AutoSize = True, .Dock = DockStyle.Fill}
                    box.Controls.Add(items)
                    For Each control In ribbonGroup.Items
                        AddControl(items, control)
                        Dim split = TryCast(control, RibbonSplitButton)
                        ' A split button's own items come right after it in the same column, so
                        ' they can be clicked directly.
                        If split IsNot Nothing Then split.Items.ForEach(Sub(c) AddControl(items, c))
                    Next
                    bar.Controls.Add(box)
                Next
            Next
        Next
        ' Run blocks until the window is closed, so OnShutdown is called only after that.
        Application.Run(window)
        entry.OnShutdown()
    End Sub

    Private Sub AddControl(ByVal items As Control, ByVal control As RibbonControl)
        ' A separator gets no window control.
        If TypeOf control Is RibbonSeparator Then Return
        Dim check = TryCast(control, RibbonCheckBox)
        If check IsNot Nothing Then
            ' With AutoCheck off the box never toggles itself. After PerformClick the box copies
            ' the ribbon check box's state, so both show the same value.
            Dim box As New CheckBox With {.Text = check.Label, .Checked = check.Checked, .AutoCheck = False, .AutoSize = True}
            AddHandler box.Click, Sub()
                                      check.PerformClick()
                                      box.Checked = check.Checked
                                  End Sub
            items.Controls.Add(box)
        Else
            Dim button As New Button With {.Text = control.Label, .AutoSize = True}
            ' The lambda captures this ribbon control, so each button clicks only its own control.
            AddHandler button.Click, Sub() control.PerformClick()
            items.Controls.Add(button)
        End If
    End Sub
End Module
