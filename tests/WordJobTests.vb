Imports Word = Microsoft.Office.Interop.Word

''' <summary>
''' Tests of the Word-side ribbon commands. Each test builds an AddInHost over a document, usually
''' AddInHost.ThreeTables(), and then drives ribbon controls or the forms they open. AddInHost.Click
''' and AddInHost.Answer return the message texts shown during a click, and any DialogResult
''' arguments answer the prompts, so the assertions compare those texts. The constructor resets
''' settings and Dispose closes leftover forms, so every test in the shared "AddIn" collection
''' starts from the same settings with no form open.
''' </summary>
<Collection("AddIn")>
Public Class WordJobTests
    Implements IDisposable

    Public Sub New()
        AddInHost.ResetSettings()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        AddInHost.CloseForms()
    End Sub

    <Fact>
    Public Sub StartSeedsSettingsOnceAndBuildsTheRibbon()
        ' Starting the first host after the reset fills d1 and d2; the second start below leaves
        ' the changed d1 alone.
        Dim host As New AddInHost(AddInHost.ThreeTables())
        Assert.Equal("level 7", My.MySettings.Default.d1)
        Assert.Equal("7", My.MySettings.Default.d2)
        My.MySettings.Default.d1 = "mine"
        Dim again As New AddInHost(AddInHost.ThreeTables())
        Assert.Equal("mine", My.MySettings.Default.d1)
        Assert.Single(host.Ribbon.Tabs)
        Assert.Equal(7, host.Ribbon.Tabs(0).Groups.Count)
        ' Globals.ThisAddIn points at the add-in of the most recently started host, not the first.
        Assert.Same(again.AddIn, WordAddIn1.Globals.ThisAddIn)
    End Sub

    <Fact>
    Public Sub CountTablesInSelectionShowsTheCursorsTablePosition()
        Dim doc = AddInHost.ThreeTables()
        Dim host As New AddInHost(doc)
        doc.Tables(2).Cell(2, 1).Range.Select()
        ' Collapse(1) collapses to the start, leaving the cursor in table 2, which the command
        ' reports as "2".
        host.Word.Selection.Collapse(1)
        Assert.Equal({"2"}, AddInHost.Click(host.Ribbon.ButtonNine))
        doc.Range(0, 0).Select()
        ' With the cursor outside every table the command shows no message at all.
        Assert.Empty(AddInHost.Click(host.Ribbon.ButtonNine))
    End Sub

    <Fact>
    Public Sub DeleteBookmarksAsksThenClearsHiddenOnesToo()
        Dim doc = AddInHost.ThreeTables()
        doc.Bookmarks.Add("shown", doc.Range(0, 2))
        doc.Bookmarks.Add("_hidden", doc.Range(0, 1))
        Dim host As New AddInHost(doc)
        ' With Cancel, the only message is the question itself, and the bookmarks stay.
        Dim asked = AddInHost.Click(host.Ribbon.ButtonSeventeen, DialogResult.Cancel)
        Assert.Single(asked)
        Assert.True(doc.Bookmarks.Exists("shown"))
        ' With OK, the same question comes first and the confirmation second.
        Assert.Equal({asked(0), "书签已清除。"}, AddInHost.Click(host.Ribbon.ButtonSeventeen, DialogResult.OK))
        Assert.Equal(0, doc.Bookmarks.Count)
        ' Turning ShowHidden off before Exists shows that "_hidden" was deleted, not just left out
        ' of the count.
        doc.Bookmarks.ShowHidden = False
        Assert.False(doc.Bookmarks.Exists("_hidden"))
    End Sub

    <Fact>
    Public Sub RemoveBookmarksStopsAtItsHiddenMemberName()
        Dim doc = AddInHost.ThreeTables()
        doc.Bookmarks.Add("kept", doc.Range(0, 2))
        Dim host As New AddInHost(doc)
        ' Even after OK, the click ends on these two messages and "kept" survives.
        Assert.Equal({"-1402912788", "-1402914324"}, AddInHost.Click(host.Ribbon.ButtonThirteen, DialogResult.OK))
        Assert.True(doc.Bookmarks.Exists("kept"))
    End Sub

    <Fact>
    Public Sub ShowHighlightColorNamesTheDefaultHighlight()
        Dim host As New AddInHost(AddInHost.ThreeTables())
        Assert.Equal({"当前的高亮颜色是黄色"}, AddInHost.Click(host.Ribbon.ButtonTwenty))
        host.Word.Options.DefaultHighlightColorIndex = Word.WdColorIndex.wdWhite
        ' A white default highlight gets the other message instead of a colour name.
        Assert.Equal({"输入行不是有效的值"}, AddInHost.Click(host.Ribbon.ButtonTwenty))
    End Sub

    <Fact>
    Public Sub ReportParagraphTypeGivesEachSelectedParagraphsLevel()
        Dim doc As New Word.Document()
        Dim first = doc.AddParagraph("title", 1)
        doc.AddParagraph("body")
        Dim third = doc.AddParagraph("other", 8)
        Dim host As New AddInHost(doc)
        ' The range ends one character into the third paragraph, so all three are reported: the
        ' body paragraph as "level 10" and level 8 with its own capitalised text.
        doc.Range(first.Start, third.Start + 1).Select()
        Assert.Equal({"level 1", "level 10", "Level 8"}, AddInHost.Click(host.Ribbon.ButtonFourteen))
    End Sub

    <Fact>
    Public Sub ColorSettingsFormReadsSavesAndLoadsTheHighlight()
        Dim host As New AddInHost(AddInHost.ThreeTables())
        host.Word.Options.DefaultHighlightColorIndex = Word.WdColorIndex.wdBrightGreen
        host.Ribbon.ButtonSixteen.PerformClick()
        Dim form = AddInHost.OpenForm(Of WordAddIn1.ColorSettingsForm)()
        ' The label starts with the seeded d1; CheckButton then reads Word's current highlight,
        ' bright green with index 4.
        Assert.Equal("level 7", form.ColorNameLabel.Text)
        form.CheckButton.PerformClick()
        Assert.Equal({"亮绿", "4"}, {form.ColorNameLabel.Text, form.ColorValueLabel.Text})
        Assert.Equal({"保存在设置中了"}, AddInHost.Answer(Sub() form.SaveButton.PerformClick()))
        Assert.Equal({"亮绿", "4"}, {My.MySettings.Default.d1, My.MySettings.Default.d2})
        form.ColorNameLabel.Text = "x"
        ' Load has to overwrite the "x" with the saved d1 for the next assertion to hold.
        Assert.Equal({"从设置中加载出了值"}, AddInHost.Answer(Sub() form.LoadButton.PerformClick()))
        Assert.Equal("亮绿", form.ColorNameLabel.Text)
    End Sub

    <Fact>
    Public Sub CheckBox1ShowsOrSeedsTheSetting()
        Dim host As New AddInHost(AddInHost.ThreeTables())
        ' With d1 emptied, the first click seeds the settings again (d2 becomes "7"), and a second
        ' click gives a different message and leaves the box unchecked.
        My.MySettings.Default.d1 = String.Empty
        Assert.Equal({"-1402913773-1402913067"}, AddInHost.Click(host.Ribbon.CheckBox1))
        Assert.Equal("7", My.MySettings.Default.d2)
        Assert.Equal({"-1402913736"}, AddInHost.Click(host.Ribbon.CheckBox1))
        Assert.False(host.Ribbon.CheckBox1.Checked)
    End Sub

    <Fact>
    Public Sub WeChatButtonsOpenTheForm()
        Dim host As New AddInHost(AddInHost.ThreeTables())
        host.Ribbon.ButtonEighteen.PerformClick()
        host.Ribbon.ButtonNineteen.PerformClick()
        ' Each button opens its own visible, topmost form, so two are counted.
        Assert.Equal(2, Application.OpenForms.OfType(Of WordAddIn1.微信)().Count(Function(f) f.Visible AndAlso f.TopMost))
    End Sub

    <Fact>
    Public Sub LicenceGatedCommandsRefuse()
        Dim host As New AddInHost(AddInHost.ThreeTables())
        Dim r = host.Ribbon
        ' All seven controls show the licence message instead of running their command.
        For Each control In {r.ButtonOne, r.ButtonTwo, r.ButtonTwelve, r.ButtonFive, r.ButtonEleven, r.ButtonSix, r.FourthButton}
            Assert.Equal({"This command needs a registered copy or an active trial."}, AddInHost.Click(control))
        Next
    End Sub
End Class
