Namespace WordAddIn1
Partial Class Ribbon1
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    Friend WithEvents MainTab As Microsoft.Office.Tools.Ribbon.RibbonTab
    Friend WithEvents FirstGroup As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents ButtonOne As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents ButtonTwo As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents ButtonThree As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents ThirdGroup As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents SplitButtonOne As Microsoft.Office.Tools.Ribbon.RibbonSplitButton
    Friend WithEvents ButtonFour As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents SplitButtonTwo As Microsoft.Office.Tools.Ribbon.RibbonSplitButton
    Friend WithEvents ButtonFive As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents SplitButtonThree As Microsoft.Office.Tools.Ribbon.RibbonSplitButton
    Friend WithEvents SplitButtonFour As Microsoft.Office.Tools.Ribbon.RibbonSplitButton
    Friend WithEvents ButtonSix As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents ButtonSeven As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents ButtonEight As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents FourthGroup As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents ButtonNine As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents ButtonTen As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents ButtonEleven As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Separator1 As Microsoft.Office.Tools.Ribbon.RibbonSeparator
    Friend WithEvents Separator2 As Microsoft.Office.Tools.Ribbon.RibbonSeparator
    Friend WithEvents Separator3 As Microsoft.Office.Tools.Ribbon.RibbonSeparator
    Friend WithEvents FifthGroup As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents ButtonTwelve As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents ButtonThirteen As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents ButtonFourteen As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents SixthGroup As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents SplitButtonFive As Microsoft.Office.Tools.Ribbon.RibbonSplitButton
    Friend WithEvents ButtonFifteen As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents CheckBox1 As Microsoft.Office.Tools.Ribbon.RibbonCheckBox
    Friend WithEvents ButtonSixteen As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents SeventhGroup As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents ButtonSeventeen As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents ButtonEighteen As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents ButtonNineteen As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents ButtonTwenty As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents SplitButtonSix As Microsoft.Office.Tools.Ribbon.RibbonSplitButton
    Friend WithEvents ButtonTwentyOne As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Separator4 As Microsoft.Office.Tools.Ribbon.RibbonSeparator
    Friend WithEvents CheckBox2 As Microsoft.Office.Tools.Ribbon.RibbonCheckBox
    Friend WithEvents CheckBox3 As Microsoft.Office.Tools.Ribbon.RibbonCheckBox
    Friend WithEvents ButtonTwentyTwo As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Separator5 As Microsoft.Office.Tools.Ribbon.RibbonSeparator
    Friend WithEvents Separator6 As Microsoft.Office.Tools.Ribbon.RibbonSeparator
    Friend WithEvents Separator7 As Microsoft.Office.Tools.Ribbon.RibbonSeparator
End Class
End Namespace
