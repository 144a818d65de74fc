' Holds the add-in's shared entry points: the add-in instance, the Office tools factory, and
' ribbon and form region collections that are built lazily. Factory must be assigned before
' Ribbons is first read, and ThisAddIn before FormRegions. Each getter builds its collection from
' them on first access and reuses it afterwards.
Option Strict Off
Option Explicit On

Imports System
<System.Diagnostics.DebuggerNonUserCode(), System.CodeDom.Compiler.GeneratedCode("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "11.0.0.0")> _
Friend NotInheritable Class Globals

    Private Shared [_factory] As Microsoft.Office.Tools.Outlook.Factory
    Private Shared [_ThisRibbonCollection] As ThisRibbonCollection
    Private Shared [_ThisFormRegionCollection] As ThisFormRegionCollection

    ''' <summary>
    ''' Private, so the class is used only through its shared members.
    ''' </summary>
    Private Sub New()

    End Sub
    Friend Shared Property ThisAddIn As ThisAddIn

    Friend Shared Property [Factory] As Microsoft.Office.Tools.Outlook.Factory
        Get
            Return _factory
        End Get
        Set(value As Microsoft.Office.Tools.Outlook.Factory)
            ' Can be assigned once; any later assignment throws NotSupportedException, even one
            ' with the same value.
            If (_factory Is Nothing) Then
                _factory = value
            Else
                Throw New System.NotSupportedException
            End If
        End Set
    End Property
    Friend Shared ReadOnly Property Ribbons() As ThisRibbonCollection
        Get
            If [_ThisRibbonCollection] Is Nothing Then
                [_ThisRibbonCollection] = New ThisRibbonCollection(Globals.Factory.GetRibbonFactory())
            End If
            Return [_ThisRibbonCollection]
        End Get
    End Property
    Friend Shared ReadOnly Property FormRegions() As ThisFormRegionCollection
        Get
            If [_ThisFormRegionCollection] Is Nothing Then
                [_ThisFormRegionCollection] = New ThisFormRegionCollection(Globals.ThisAddIn.GetFormRegions())
            End If
            Return [_ThisFormRegionCollection]
        End Get
    End Property

End Class
