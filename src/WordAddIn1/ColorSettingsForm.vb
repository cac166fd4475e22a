' Shows Word's default highlight color as a Chinese name and a number in two labels, and keeps
' that pair in the user settings d1 (name) and d2 (number). On load, the form seeds the settings
' with yellow if d1 is empty. CheckButton reads the pair from Word's current option, SaveButton
' copies the labels into the settings, and LoadButton copies the settings back into the labels.
' The form only reads Word's option and never changes it.
Imports Microsoft.Office.Interop

Namespace WordAddIn1
Public Class ColorSettingsForm

    Private Sub ColorSettingsForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' An empty d1 means nothing has been stored yet, so both settings are seeded together with
        ' the yellow name and "7" to keep the name and number matched. Otherwise the stored pair
        ' is shown as it is.
        If My.Settings.d1 <> "" Then
            ColorNameLabel.Text = My.Settings.d1
            ColorValueLabel.Text = My.Settings.d2
        Else
            My.Settings.d1 = "黄色"
            My.Settings.d2 = "7"
            ColorNameLabel.Text = My.Settings.d1
            ColorValueLabel.Text = My.Settings.d2
        End If
        ' This runs on both branches, so seeded defaults are persisted even if the user never
        ' presses Save.
        My.Settings.Save()
    End Sub

    Private Sub ColorNameLabel_Click(sender As Object, e As EventArgs) Handles ColorNameLabel.Click

    End Sub

    Private Sub CheckButton_Click(sender As Object, e As EventArgs) Handles CheckButton.Click
        ' Each branch below reads Options.DefaultHighlightColorIndex again rather than caching it
        ' once.
        Dim wordApp As Microsoft.Office.Interop.Word.Application = Globals.ThisAddIn.Application
        ' Each branch shows a Chinese color name and the numeric value of the matching
        ' WdColorIndex member, for example wdBrightGreen gives 4. The Integer becomes label text
        ' through implicit conversion.
        If wordApp.Options.DefaultHighlightColorIndex = Word.WdColorIndex.wdYellow Then
            ColorNameLabel.Text = "黄色"
            ColorValueLabel.Text = 7
        ElseIf wordApp.Options.DefaultHighlightColorIndex = Word.WdColorIndex.wdBrightGreen Then
            ColorNameLabel.Text = "亮绿"
            ColorValueLabel.Text = 4
        ElseIf wordApp.Options.DefaultHighlightColorIndex = Word.WdColorIndex.wdTurquoise Then
            ColorNameLabel.Text = "绿松石"
            ColorValueLabel.Text = 3
        ElseIf wordApp.Options.DefaultHighlightColorIndex = Word.WdColorIndex.wdPink Then
            ColorNameLabel.Text = "粉红"
            ColorValueLabel.Text = 5
        ElseIf wordApp.Options.DefaultHighlightColorIndex = Word.WdColorIndex.wdBlue Then
            ColorNameLabel.Text = "蓝色"
            ColorValueLabel.Text = 2
        ElseIf wordApp.Options.DefaultHighlightColorIndex = Word.WdColorIndex.wdRed Then
            ColorNameLabel.Text = "红色"
            ColorValueLabel.Text = 6
        ElseIf wordApp.Options.DefaultHighlightColorIndex = Word.WdColorIndex.wdDarkBlue Then
            ColorNameLabel.Text = "深蓝"
            ColorValueLabel.Text = 9
        ElseIf wordApp.Options.DefaultHighlightColorIndex = Word.WdColorIndex.wdTeal Then
            ColorNameLabel.Text = "蓝绿"
            ColorValueLabel.Text = 10
        ElseIf wordApp.Options.DefaultHighlightColorIndex = Word.WdColorIndex.wdGreen Then
            ColorNameLabel.Text = "绿色"
            ColorValueLabel.Text = 11
        ElseIf wordApp.Options.DefaultHighlightColorIndex = Word.WdColorIndex.wdViolet Then
            ColorNameLabel.Text = "紫红"
            ColorValueLabel.Text = 12
        ElseIf wordApp.Options.DefaultHighlightColorIndex = Word.WdColorIndex.wdDarkRed Then
            ColorNameLabel.Text = "深红"
            ColorValueLabel.Text = 13
        ElseIf wordApp.Options.DefaultHighlightColorIndex = Word.WdColorIndex.wdDarkYellow Then
            ColorNameLabel.Text = "深黄"
            ColorValueLabel.Text = 14
        ElseIf wordApp.Options.DefaultHighlightColorIndex = Word.WdColorIndex.wdGray50 Then
            ColorNameLabel.Text = "灰色50%"
            ColorValueLabel.Text = 15
        ElseIf wordApp.Options.DefaultHighlightColorIndex = Word.WdColorIndex.wdGray25 Then
            ColorNameLabel.Text = "灰色25%"
            ColorValueLabel.Text = 16
        ElseIf wordApp.Options.DefaultHighlightColorIndex = Word.WdColorIndex.wdBlack Then
            ColorNameLabel.Text = "黑色"
            ColorValueLabel.Text = 1
        ElseIf wordApp.Options.DefaultHighlightColorIndex = Word.WdColorIndex.wdAuto Then
            ColorNameLabel.Text = "自动"
            ColorValueLabel.Text = 0

        Else
            ' Any index not listed above gets a notice text and the number 999, and Save would
            ' store these like a real pair.
            ColorNameLabel.Text = "Word存储的值目前不支持"
            ColorValueLabel.Text = 999
        End If
    End Sub

    Private Sub SaveButton_Click(sender As Object, e As EventArgs) Handles SaveButton.Click
        ' The labels are the only source, so Save stores whatever CheckButton or LoadButton last
        ' put there.
        My.Settings.d1 = ColorNameLabel.Text
        My.Settings.d2 = ColorValueLabel.Text
        My.Settings.Save()
        MsgBox("保存在设置中了")
    End Sub

    Private Sub LoadButton_Click(sender As Object, e As EventArgs) Handles LoadButton.Click
        ' This shows the stored pair without asking Word, so it can differ from Word's current
        ' option.
        ColorNameLabel.Text = My.Settings.d1
        ColorValueLabel.Text = My.Settings.d2
        MsgBox("从设置中加载出了值")
    End Sub

    Private Sub ValueCaptionLabel_Click(sender As Object, e As EventArgs) Handles ValueCaptionLabel.Click

    End Sub

End Class
End Namespace
