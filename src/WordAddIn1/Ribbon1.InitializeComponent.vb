Namespace WordAddIn1
    Partial Public Class Ribbon1
        Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

        <System.Diagnostics.DebuggerStepThrough()>
        Private Sub InitializeComponent()
            Me.MainTab = Me.Factory.CreateRibbonTab
            Me.FirstGroup = Me.Factory.CreateRibbonGroup
            Me.ButtonOne = Me.Factory.CreateRibbonButton
            Me.ButtonTwo = Me.Factory.CreateRibbonButton
            Me.ButtonThree = Me.Factory.CreateRibbonButton
            Me.Separator4 = Me.Factory.CreateRibbonSeparator
            Me.CheckBox2 = Me.Factory.CreateRibbonCheckBox
            Me.CheckBox3 = Me.Factory.CreateRibbonCheckBox
            Me.ThirdGroup = Me.Factory.CreateRibbonGroup
            Me.SplitButtonOne = Me.Factory.CreateRibbonSplitButton
            Me.FirstButton = Me.Factory.CreateRibbonButton
            Me.FirstSeparator = Me.Factory.CreateRibbonSeparator
            Me.ButtonFour = Me.Factory.CreateRibbonButton
            Me.Separator1 = Me.Factory.CreateRibbonSeparator
            Me.SplitButtonTwo = Me.Factory.CreateRibbonSplitButton
            Me.SecondButton = Me.Factory.CreateRibbonButton
            Me.SecondSeparator = Me.Factory.CreateRibbonSeparator
            Me.ButtonEleven = Me.Factory.CreateRibbonButton
            Me.Separator6 = Me.Factory.CreateRibbonSeparator
            Me.ButtonFive = Me.Factory.CreateRibbonButton
            Me.Separator2 = Me.Factory.CreateRibbonSeparator
            Me.SplitButtonThree = Me.Factory.CreateRibbonSplitButton
            Me.ThirdButton = Me.Factory.CreateRibbonButton
            Me.ThirdSeparator = Me.Factory.CreateRibbonSeparator
            Me.ButtonSix = Me.Factory.CreateRibbonButton
            Me.Separator3 = Me.Factory.CreateRibbonSeparator
            Me.SplitButtonFour = Me.Factory.CreateRibbonSplitButton
            Me.ButtonTwentyTwo = Me.Factory.CreateRibbonButton
            Me.Separator7 = Me.Factory.CreateRibbonSeparator
            Me.ButtonSeven = Me.Factory.CreateRibbonButton
            Me.Separator5 = Me.Factory.CreateRibbonSeparator
            Me.CheckBox1 = Me.Factory.CreateRibbonCheckBox
            Me.ButtonSixteen = Me.Factory.CreateRibbonButton
            Me.ButtonTwenty = Me.Factory.CreateRibbonButton
            Me.FifthGroup = Me.Factory.CreateRibbonGroup
            Me.ButtonEight = Me.Factory.CreateRibbonButton
            Me.ButtonTwelve = Me.Factory.CreateRibbonButton
            Me.ButtonThirteen = Me.Factory.CreateRibbonButton
            Me.FourthGroup = Me.Factory.CreateRibbonGroup
            Me.SplitButtonFive = Me.Factory.CreateRibbonSplitButton
            Me.ButtonFifteen = Me.Factory.CreateRibbonButton
            Me.SplitButtonSix = Me.Factory.CreateRibbonSplitButton
            Me.ButtonTwentyOne = Me.Factory.CreateRibbonButton
            Me.ButtonFourteen = Me.Factory.CreateRibbonButton
            Me.SixthGroup = Me.Factory.CreateRibbonGroup
            Me.ButtonNine = Me.Factory.CreateRibbonButton
            Me.ButtonTen = Me.Factory.CreateRibbonButton
            Me.ButtonGroup = Me.Factory.CreateRibbonGroup
            Me.FourthButton = Me.Factory.CreateRibbonButton
            Me.FifthButton = Me.Factory.CreateRibbonButton
            Me.SixthButton = Me.Factory.CreateRibbonButton
            Me.SeventhGroup = Me.Factory.CreateRibbonGroup
            Me.ButtonSeventeen = Me.Factory.CreateRibbonButton
            Me.ButtonEighteen = Me.Factory.CreateRibbonButton
            Me.ButtonNineteen = Me.Factory.CreateRibbonButton
            Me.MainTab.SuspendLayout()
            Me.FirstGroup.SuspendLayout()
            Me.ThirdGroup.SuspendLayout()
            Me.FifthGroup.SuspendLayout()
            Me.FourthGroup.SuspendLayout()
            Me.SixthGroup.SuspendLayout()
            Me.ButtonGroup.SuspendLayout()
            Me.SeventhGroup.SuspendLayout()
            Me.SuspendLayout()
            '
            'MainTab
            '
            Me.MainTab.Groups.Add(Me.FirstGroup)
            Me.MainTab.Groups.Add(Me.ThirdGroup)
            Me.MainTab.Groups.Add(Me.FifthGroup)
            Me.MainTab.Groups.Add(Me.FourthGroup)
            Me.MainTab.Groups.Add(Me.SixthGroup)
            Me.MainTab.Groups.Add(Me.ButtonGroup)
            Me.MainTab.Groups.Add(Me.SeventhGroup)
            Me.MainTab.Label = ResourceStrings.GetResourceString(-1402916577)
            Me.MainTab.Name = ResourceStrings.GetResourceString(-1402916593)
            '
            'FirstGroup
            '
            Me.FirstGroup.Items.Add(Me.ButtonOne)
            Me.FirstGroup.Items.Add(Me.ButtonTwo)
            Me.FirstGroup.Items.Add(Me.ButtonThree)
            Me.FirstGroup.Items.Add(Me.Separator4)
            Me.FirstGroup.Items.Add(Me.CheckBox2)
            Me.FirstGroup.Items.Add(Me.CheckBox3)
            Me.FirstGroup.Label = ResourceStrings.GetResourceString(-1402916606)
            Me.FirstGroup.Name = ResourceStrings.GetResourceString(-1402916555)
            '
            'ButtonOne
            '
            Me.ButtonOne.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
            Me.ButtonOne.Image = RibbonImageResources.xp()
            Me.ButtonOne.Label = ResourceStrings.GetResourceString(-1402916570)
            Me.ButtonOne.Name = ResourceStrings.GetResourceString(-1402916657)
            Me.ButtonOne.ShowImage = True
            '
            'ButtonTwo
            '
            Me.ButtonTwo.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
            Me.ButtonTwo.Image = RibbonImageResources.xq()
            Me.ButtonTwo.Label = ResourceStrings.GetResourceString(-1402916671)
            Me.ButtonTwo.Name = ResourceStrings.GetResourceString(-1402916634)
            Me.ButtonTwo.ShowImage = True
            '
            'ButtonThree
            '
            Me.ButtonThree.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
            Me.ButtonThree.Image = RibbonImageResources.xi()
            Me.ButtonThree.Label = ResourceStrings.GetResourceString(-1402916712)
            Me.ButtonThree.Name = ResourceStrings.GetResourceString(-1402916735)
            Me.ButtonThree.ShowImage = True
            '
            'Separator4
            '
            Me.Separator4.Name = ResourceStrings.GetResourceString(-1402916688)
            '
            'CheckBox2
            '
            Me.CheckBox2.Label = ResourceStrings.GetResourceString(-1402916703)
            Me.CheckBox2.Name = ResourceStrings.GetResourceString(-1402916784)
            '
            'CheckBox3
            '
            Me.CheckBox3.Checked = True
            Me.CheckBox3.Label = ResourceStrings.GetResourceString(-1402916800)
            Me.CheckBox3.Name = ResourceStrings.GetResourceString(-1402916749)
            '
            'ThirdGroup
            '
            Me.ThirdGroup.Items.Add(Me.SplitButtonOne)
            Me.ThirdGroup.Items.Add(Me.Separator1)
            Me.ThirdGroup.Items.Add(Me.SplitButtonTwo)
            Me.ThirdGroup.Items.Add(Me.Separator2)
            Me.ThirdGroup.Items.Add(Me.SplitButtonThree)
            Me.ThirdGroup.Items.Add(Me.Separator3)
            Me.ThirdGroup.Items.Add(Me.SplitButtonFour)
            Me.ThirdGroup.Items.Add(Me.Separator5)
            Me.ThirdGroup.Items.Add(Me.CheckBox1)
            Me.ThirdGroup.Items.Add(Me.ButtonSixteen)
            Me.ThirdGroup.Items.Add(Me.ButtonTwenty)
            Me.ThirdGroup.Label = ResourceStrings.GetResourceString(-1402916765)
            Me.ThirdGroup.Name = ResourceStrings.GetResourceString(-1402916846)
            '
            'SplitButtonOne
            '
            Me.SplitButtonOne.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
            Me.SplitButtonOne.Image = RibbonImageResources.xl()
            Me.SplitButtonOne.Items.Add(Me.FirstButton)
            Me.SplitButtonOne.Items.Add(Me.FirstSeparator)
            Me.SplitButtonOne.Items.Add(Me.ButtonFour)
            Me.SplitButtonOne.Label = ResourceStrings.GetResourceString(-1402916857)
            Me.SplitButtonOne.Name = ResourceStrings.GetResourceString(-1402916810)
            '
            'FirstButton
            '
            Me.FirstButton.Image = RibbonImageResources.xm()
            Me.FirstButton.Label = ResourceStrings.GetResourceString(-1402916827)
            Me.FirstButton.Name = ResourceStrings.GetResourceString(-1402914864)
            Me.FirstButton.ShowImage = True
            '
            'FirstSeparator
            '
            Me.FirstSeparator.Name = ResourceStrings.GetResourceString(-1402914878)
            '
            'ButtonFour
            '
            Me.ButtonFour.Image = RibbonImageResources.xn()
            Me.ButtonFour.Label = ResourceStrings.GetResourceString(-1402914829)
            Me.ButtonFour.Name = ResourceStrings.GetResourceString(-1402914914)
            Me.ButtonFour.ShowImage = True
            '
            'Separator1
            '
            Me.Separator1.Name = ResourceStrings.GetResourceString(-1402914927)
            '
            'SplitButtonTwo
            '
            Me.SplitButtonTwo.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
            Me.SplitButtonTwo.Image = RibbonImageResources.wx()
            Me.SplitButtonTwo.Items.Add(Me.SecondButton)
            Me.SplitButtonTwo.Items.Add(Me.SecondSeparator)
            Me.SplitButtonTwo.Items.Add(Me.ButtonEleven)
            Me.SplitButtonTwo.Items.Add(Me.Separator6)
            Me.SplitButtonTwo.Items.Add(Me.ButtonFive)
            Me.SplitButtonTwo.Label = ResourceStrings.GetResourceString(-1402914882)
            Me.SplitButtonTwo.Name = ResourceStrings.GetResourceString(-1402914895)
            '
            'SecondButton
            '
            Me.SecondButton.Image = RibbonImageResources.xb()
            Me.SecondButton.Label = ResourceStrings.GetResourceString(-1402914980)
            Me.SecondButton.Name = ResourceStrings.GetResourceString(-1402914997)
            Me.SecondButton.ShowImage = True
            '
            'SecondSeparator
            '
            Me.SecondSeparator.Name = ResourceStrings.GetResourceString(-1402914947)
            '
            'ButtonEleven
            '
            Me.ButtonEleven.Image = RibbonImageResources.xh()
            Me.ButtonEleven.Label = ResourceStrings.GetResourceString(-1402914966)
            Me.ButtonEleven.Name = ResourceStrings.GetResourceString(-1402915051)
            Me.ButtonEleven.ShowImage = True
            '
            'Separator6
            '
            Me.Separator6.Name = ResourceStrings.GetResourceString(-1402915068)
            '
            'ButtonFive
            '
            Me.ButtonFive.Image = RibbonImageResources.xe()
            Me.ButtonFive.Label = ResourceStrings.GetResourceString(-1402915022)
            Me.ButtonFive.Name = ResourceStrings.GetResourceString(-1402915039)
            Me.ButtonFive.ShowImage = True
            '
            'Separator2
            '
            Me.Separator2.Name = ResourceStrings.GetResourceString(-1402915120)
            '
            'SplitButtonThree
            '
            Me.SplitButtonThree.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
            Me.SplitButtonThree.Image = RibbonImageResources.wu()
            Me.SplitButtonThree.Items.Add(Me.ThirdButton)
            Me.SplitButtonThree.Items.Add(Me.ThirdSeparator)
            Me.SplitButtonThree.Items.Add(Me.ButtonSix)
            Me.SplitButtonThree.Label = ResourceStrings.GetResourceString(-1402915135)
            Me.SplitButtonThree.Name = ResourceStrings.GetResourceString(-1402915090)
            '
            'ThirdButton
            '
            Me.ThirdButton.Image = RibbonImageResources.xc()
            Me.ThirdButton.Label = ResourceStrings.GetResourceString(-1402915171)
            Me.ThirdButton.Name = ResourceStrings.GetResourceString(-1402915194)
            Me.ThirdButton.ShowImage = True
            '
            'ThirdSeparator
            '
            Me.ThirdSeparator.Name = ResourceStrings.GetResourceString(-1402915144)
            '
            'ButtonSix
            '
            Me.ButtonSix.Image = RibbonImageResources.wt()
            Me.ButtonSix.Label = ResourceStrings.GetResourceString(-1402915162)
            Me.ButtonSix.Name = ResourceStrings.GetResourceString(-1402915245)
            Me.ButtonSix.ShowImage = True
            '
            'Separator3
            '
            Me.Separator3.Name = ResourceStrings.GetResourceString(-1402915262)
            '
            'SplitButtonFour
            '
            Me.SplitButtonFour.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
            Me.SplitButtonFour.Image = RibbonImageResources.xo()
            Me.SplitButtonFour.Items.Add(Me.ButtonTwentyTwo)
            Me.SplitButtonFour.Items.Add(Me.Separator7)
            Me.SplitButtonFour.Items.Add(Me.ButtonSeven)
            Me.SplitButtonFour.Label = ResourceStrings.GetResourceString(-1402915213)
            Me.SplitButtonFour.Name = ResourceStrings.GetResourceString(-1402915232)
            '
            'ButtonTwentyTwo
            '
            Me.ButtonTwentyTwo.Image = RibbonImageResources.xg()
            Me.ButtonTwentyTwo.Label = ResourceStrings.GetResourceString(-1402915313)
            Me.ButtonTwentyTwo.Name = ResourceStrings.GetResourceString(-1402915272)
            Me.ButtonTwentyTwo.ShowImage = True
            '
            'Separator7
            '
            Me.Separator7.Name = ResourceStrings.GetResourceString(-1402915286)
            '
            'ButtonSeven
            '
            Me.ButtonSeven.Image = RibbonImageResources.xo()
            Me.ButtonSeven.Label = ResourceStrings.GetResourceString(-1402915368)
            Me.ButtonSeven.Name = ResourceStrings.GetResourceString(-1402915387)
            Me.ButtonSeven.ShowImage = True
            '
            'Separator5
            '
            Me.Separator5.Name = ResourceStrings.GetResourceString(-1402915340)
            '
            'CheckBox1
            '
            Me.CheckBox1.Label = ResourceStrings.GetResourceString(-1402915355)
            Me.CheckBox1.Name = ResourceStrings.GetResourceString(-1402915440)
            '
            'ButtonSixteen
            '
            Me.ButtonSixteen.Image = RibbonImageResources.ww()
            Me.ButtonSixteen.Label = ResourceStrings.GetResourceString(-1402915456)
            Me.ButtonSixteen.Name = ResourceStrings.GetResourceString(-1402915409)
            Me.ButtonSixteen.ShowImage = True
            '
            'ButtonTwenty
            '
            Me.ButtonTwenty.Image = RibbonImageResources.xk()
            Me.ButtonTwenty.Label = ResourceStrings.GetResourceString(-1402915490)
            Me.ButtonTwenty.Name = ResourceStrings.GetResourceString(-1402915503)
            Me.ButtonTwenty.ShowImage = True
            '
            'FifthGroup
            '
            Me.FifthGroup.Items.Add(Me.ButtonEight)
            Me.FifthGroup.Items.Add(Me.ButtonTwelve)
            Me.FifthGroup.Items.Add(Me.ButtonThirteen)
            Me.FifthGroup.Label = ResourceStrings.GetResourceString(-1402915517)
            Me.FifthGroup.Name = ResourceStrings.GetResourceString(-1402915470)
            '
            'ButtonEight
            '
            Me.ButtonEight.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
            Me.ButtonEight.Image = RibbonImageResources.xr()
            Me.ButtonEight.Label = ResourceStrings.GetResourceString(-1402915517)
            Me.ButtonEight.Name = ResourceStrings.GetResourceString(-1402915481)
            Me.ButtonEight.ShowImage = True
            '
            'ButtonTwelve
            '
            Me.ButtonTwelve.Image = RibbonImageResources.xl()
            Me.ButtonTwelve.Label = ResourceStrings.GetResourceString(-1402915562)
            Me.ButtonTwelve.Name = ResourceStrings.GetResourceString(-1402915579)
            Me.ButtonTwelve.ShowImage = True
            '
            'ButtonThirteen
            '
            Me.ButtonThirteen.Image = RibbonImageResources.wx()
            Me.ButtonThirteen.Label = ResourceStrings.GetResourceString(-1402915532)
            Me.ButtonThirteen.Name = ResourceStrings.GetResourceString(-1402915549)
            Me.ButtonThirteen.ShowImage = True
            '
            'FourthGroup
            '
            Me.FourthGroup.Items.Add(Me.SplitButtonFive)
            Me.FourthGroup.Items.Add(Me.SplitButtonSix)
            Me.FourthGroup.Items.Add(Me.ButtonFourteen)
            Me.FourthGroup.Label = ResourceStrings.GetResourceString(-1402915630)
            Me.FourthGroup.Name = ResourceStrings.GetResourceString(-1402915643)
            '
            'SplitButtonFive
            '
            Me.SplitButtonFive.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
            Me.SplitButtonFive.Image = RibbonImageResources.ws()
            Me.SplitButtonFive.Items.Add(Me.ButtonFifteen)
            Me.SplitButtonFive.Label = ResourceStrings.GetResourceString(-1402915594)
            Me.SplitButtonFive.Name = ResourceStrings.GetResourceString(-1402915611)
            '
            'ButtonFifteen
            '
            Me.ButtonFifteen.Image = RibbonImageResources.ws()
            Me.ButtonFifteen.Label = ResourceStrings.GetResourceString(-1402915696)
            Me.ButtonFifteen.Name = ResourceStrings.GetResourceString(-1402915653)
            Me.ButtonFifteen.ShowImage = True
            '
            'SplitButtonSix
            '
            Me.SplitButtonSix.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
            Me.SplitButtonSix.Image = RibbonImageResources.xt()
            Me.SplitButtonSix.Items.Add(Me.ButtonTwentyOne)
            Me.SplitButtonSix.Label = ResourceStrings.GetResourceString(-1402915670)
            Me.SplitButtonSix.Name = ResourceStrings.GetResourceString(-1402915747)
            '
            'ButtonTwentyOne
            '
            Me.ButtonTwentyOne.Image = RibbonImageResources.xt()
            Me.ButtonTwentyOne.Label = ResourceStrings.GetResourceString(-1402915768)
            Me.ButtonTwentyOne.Name = ResourceStrings.GetResourceString(-1402915721)
            Me.ButtonTwentyOne.ShowImage = True
            '
            'ButtonFourteen
            '
            Me.ButtonFourteen.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
            Me.ButtonFourteen.Image = RibbonImageResources.xj()
            Me.ButtonFourteen.Label = ResourceStrings.GetResourceString(-1402915735)
            Me.ButtonFourteen.Name = ResourceStrings.GetResourceString(-1402915824)
            Me.ButtonFourteen.ShowImage = True
            '
            'SixthGroup
            '
            Me.SixthGroup.Items.Add(Me.ButtonNine)
            Me.SixthGroup.Items.Add(Me.ButtonTen)
            Me.SixthGroup.Label = ResourceStrings.GetResourceString(-1402915837)
            Me.SixthGroup.Name = ResourceStrings.GetResourceString(-1402915790)
            '
            'ButtonNine
            '
            Me.ButtonNine.Image = RibbonImageResources.xs()
            Me.ButtonNine.Label = ResourceStrings.GetResourceString(-1402915804)
            Me.ButtonNine.Name = ResourceStrings.GetResourceString(-1402913851)
            Me.ButtonNine.ShowImage = True
            '
            'ButtonTen
            '
            Me.ButtonTen.Image = RibbonImageResources.wv()
            Me.ButtonTen.Label = ResourceStrings.GetResourceString(-1402913804)
            Me.ButtonTen.Name = ResourceStrings.GetResourceString(-1402913891)
            Me.ButtonTen.ShowImage = True
            '
            'ButtonGroup
            '
            Me.ButtonGroup.Items.Add(Me.FourthButton)
            Me.ButtonGroup.Items.Add(Me.FifthButton)
            Me.ButtonGroup.Items.Add(Me.SixthButton)
            Me.ButtonGroup.Label = ResourceStrings.GetResourceString(-1402913908)
            Me.ButtonGroup.Name = ResourceStrings.GetResourceString(-1402913857)
            '
            'FourthButton
            '
            Me.FourthButton.Image = RibbonImageResources.xa()
            Me.FourthButton.Label = ResourceStrings.GetResourceString(-1402913872)
            Me.FourthButton.Name = ResourceStrings.GetResourceString(-1402913959)
            Me.FourthButton.ShowImage = True
            '
            'FifthButton
            '
            Me.FifthButton.Image = RibbonImageResources.xf()
            Me.FifthButton.Label = ResourceStrings.GetResourceString(-1402913973)
            Me.FifthButton.Name = ResourceStrings.GetResourceString(-1402913926)
            Me.FifthButton.ShowImage = True
            '
            'SixthButton
            '
            Me.SixthButton.Image = RibbonImageResources.wy()
            Me.SixthButton.Label = ResourceStrings.GetResourceString(-1402913939)
            Me.SixthButton.Name = ResourceStrings.GetResourceString(-1402914020)
            Me.SixthButton.ShowImage = True
            '
            'SeventhGroup
            '
            Me.SeventhGroup.Items.Add(Me.ButtonSeventeen)
            Me.SeventhGroup.Items.Add(Me.ButtonEighteen)
            Me.SeventhGroup.Items.Add(Me.ButtonNineteen)
            Me.SeventhGroup.Label = ResourceStrings.GetResourceString(-1402914033)
            Me.SeventhGroup.Name = ResourceStrings.GetResourceString(-1402913998)
            '
            'ButtonSeventeen
            '
            Me.ButtonSeventeen.Image = RibbonImageResources.wz()
            Me.ButtonSeventeen.Label = ResourceStrings.GetResourceString(-1402914012)
            Me.ButtonSeventeen.Name = ResourceStrings.GetResourceString(-1402914051)
            Me.ButtonSeventeen.ShowImage = True
            '
            'ButtonEighteen
            '
            Me.ButtonEighteen.Image = RibbonImageResources.xu()
            Me.ButtonEighteen.Label = ResourceStrings.GetResourceString(-1402914068)
            Me.ButtonEighteen.Name = ResourceStrings.GetResourceString(-1402914175)
            Me.ButtonEighteen.ShowImage = True
            '
            'ButtonNineteen
            '
            Me.ButtonNineteen.Image = RibbonImageResources.xd()
            Me.ButtonNineteen.Label = ResourceStrings.GetResourceString(-1402916199)
            Me.ButtonNineteen.Name = ResourceStrings.GetResourceString(-1402914128)
            Me.ButtonNineteen.ShowImage = True
            '
            'Ribbon1
            '
            Me.Name = ResourceStrings.GetResourceString(-1402914141)
            Me.RibbonType = ResourceStrings.GetResourceString(-1402914219)
            Me.Tabs.Add(Me.MainTab)
            Me.MainTab.ResumeLayout(False)
            Me.MainTab.PerformLayout()
            Me.FirstGroup.ResumeLayout(False)
            Me.FirstGroup.PerformLayout()
            Me.ThirdGroup.ResumeLayout(False)
            Me.ThirdGroup.PerformLayout()
            Me.FifthGroup.ResumeLayout(False)
            Me.FifthGroup.PerformLayout()
            Me.FourthGroup.ResumeLayout(False)
            Me.FourthGroup.PerformLayout()
            Me.SixthGroup.ResumeLayout(False)
            Me.SixthGroup.PerformLayout()
            Me.ButtonGroup.ResumeLayout(False)
            Me.ButtonGroup.PerformLayout()
            Me.SeventhGroup.ResumeLayout(False)
            Me.SeventhGroup.PerformLayout()
            Me.ResumeLayout(False)

        End Sub

    End Class
End Namespace
