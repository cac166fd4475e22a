' Ribbon click handlers for a Word add-in. One reports the outline level of each selected
' paragraph in a message box. Another calls LicenseGuard.Connect and calls Disconnect when it
' returns False. A third opens an excelchange form that stays above other windows.
Imports Microsoft.Office.Tools.Ribbon
Imports Microsoft.Office.Interop.Word
Namespace WordAddIn1
Partial Public Class Ribbon1
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase


    ''' <summary>
    ''' Shows one message box per paragraph in the current selection, so selecting five paragraphs
    ''' gives five boxes in document order.
    ''' </summary>
    Private Sub ReportParagraphType(ByVal sender As System.Object, ByVal e As RibbonControlEventArgs) Handles ButtonFourteen.Click
        Dim application As Microsoft.Office.Interop.Word.Application = Globals.ThisAddIn.Application
        ' Because para is declared as Object, Format.OutlineLevel is resolved late-bound at run
        ' time, which requires Option Strict Off.
        Dim para As Object

        For Each para In application.Selection.Paragraphs

            ' Select Case True runs the first Case whose comparison is true. The levels listed are
            ' all distinct, so their order does not change the result.
            Select Case True

                Case para.Format.OutlineLevel = 7

                    MsgBox("level 7")

                Case para.Format.OutlineLevel = 4
                    MsgBox("level 4")
                Case para.Format.OutlineLevel = 3
                    MsgBox("level 3")

                Case para.Format.OutlineLevel = 5
                    MsgBox("level 5")
                Case para.Format.OutlineLevel = 2
                    MsgBox("level 2")

                Case para.Format.OutlineLevel = 6
                    MsgBox("level 6")
                Case para.Format.OutlineLevel = 9
                    MsgBox("level 9")

                Case para.Format.OutlineLevel = 10
                    MsgBox("level 10")
                Case para.Format.OutlineLevel = 11
                    MsgBox("level 11")

                Case para.Format.OutlineLevel = 12
                    MsgBox("level 12")
                Case para.Format.OutlineLevel = 13
                    MsgBox("level 13")

                Case para.Format.OutlineLevel = 14
                    MsgBox("level 14")
                Case para.Format.OutlineLevel = 15
                    MsgBox("level 15")

                Case para.Format.OutlineLevel = 16
                    MsgBox("level 16")


                Case para.Format.OutlineLevel = 1
                    MsgBox("level 1")
                Case para.Format.OutlineLevel = 0
                    MsgBox("level 0")

                ' Any level not matched above, 8 included, lands here. A paragraph at level 8
                ' therefore reports "Level 8", and so does any other unlisted value.
                Case Else
                    MsgBox("Level 8")

            End Select

        Next para

    End Sub


    Private Sub OnSecondButtonClick(ByVal sender As System.Object, ByVal e As RibbonControlEventArgs) Handles SecondButton.Click


    End Sub

    Private Sub OnCheckStatusClick(ByVal sender As System.Object, ByVal e As RibbonControlEventArgs) Handles FourthButton.Click

        ' When Connect returns True, nothing further happens. Only a False result leads to
        ' Disconnect.
        If LicenseGuard.Connect Then

        Else
            LicenseGuard.Disconnect()
        End If

    End Sub

    Private Sub OnThirdButtonClick(ByVal sender As System.Object, ByVal e As RibbonControlEventArgs) Handles ThirdButton.Click

    End Sub

    Private Sub OnShowChangeFormClick(ByVal sender As System.Object, ByVal e As RibbonControlEventArgs) Handles ButtonSeven.Click


        ' Each click creates a new form instance, so repeated clicks open several windows.
        Dim n As New excelchange
        n.Show()
        ' Show is non-modal and returns at once. Setting TopMost afterwards keeps the form above
        ' other windows while Word stays usable.
        n.TopMost = True
    End Sub
End Class
End Namespace
