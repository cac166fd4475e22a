' Builds a Word ribbon from the add-in's ribbon factory, optionally registers it with a container
' that then disposes it, and frees owned components on disposal.
Imports System.ComponentModel
Imports Microsoft.Office.Tools.Ribbon

Namespace WordAddIn1
Partial Public Class Ribbon1
Inherits RibbonBase
''' <summary>
''' Owned child components, released only when Dispose runs with disposing set to True.
''' </summary>
Private _components As System.ComponentModel.IContainer
Private _ribbonGroup2 As RibbonGroup
Private _ribbonSeparator1 As RibbonSeparator
Private _ribbonSeparator2 As RibbonSeparator
Private _ribbonSeparator3 As RibbonSeparator
Private _ribbonGroup3 As RibbonGroup
Private _ribbonGroup6 As RibbonGroup
Private _ribbonSeparator4 As RibbonSeparator
Private _ribbonSeparator5 As RibbonSeparator
Private _ribbonSeparator6 As RibbonSeparator
Private _ribbonSeparator7 As RibbonSeparator
Private _ribbonSeparator9 As RibbonSeparator
Private _ribbonSeparator10 As RibbonSeparator

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        Me.New()
        ' A Nothing container is accepted and simply skips registration.
        If container IsNot Nothing Then
            container.Add(Me)
        End If
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        ' VB requires the base constructor first, so the ribbon factory is supplied before
        ' initialization.
        MyBase.New(CType(Globals.Factory, Microsoft.Office.Tools.Factory).GetRibbonFactory())
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            ' Sits in Finally so base cleanup still runs if disposing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
End Namespace
