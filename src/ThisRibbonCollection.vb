' Typed access to the add-in's ribbons, built over the ribbon factory. Indexing by an Inspector or
' an Explorer returns that window's ribbons through GetRibbonContextCollection.
Option Strict Off
Option Explicit On


Imports System
Imports Microsoft.Office.Tools.Ribbon

<System.Diagnostics.DebuggerNonUserCode(), System.CodeDom.Compiler.GeneratedCode("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "11.0.0.0")> _
Friend NotInheritable Class ThisRibbonCollection
    Inherits Microsoft.Office.Tools.Ribbon.RibbonCollectionBase
   
    Friend Sub New(ByVal factory As RibbonFactory)
        MyBase.New(factory)
    End Sub
    
    ''' <summary>
    ''' Default, so Globals.Ribbons(window) selects the overload by the window's type.
    ''' </summary>
    Default Friend ReadOnly Property Item(ByVal inspector As Microsoft.Office.Interop.Outlook.Inspector) As ThisRibbonCollection
        Get
            Return Me.GetRibbonContextCollection(Of ThisRibbonCollection)(inspector)
        End Get
    End Property
    
    Default Friend ReadOnly Property Item(ByVal explorer As Microsoft.Office.Interop.Outlook.Explorer) As ThisRibbonCollection
        Get
            Return Me.GetRibbonContextCollection(Of ThisRibbonCollection)(explorer)
        End Get
    End Property
End Class
