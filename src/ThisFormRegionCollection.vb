' Typed wrappers around the add-in's form regions. The outer collection holds the regions it is
' given. Indexed by an Explorer or Inspector window, it asks ThisAddIn for only that window's
' regions and returns them as a WindowFormRegionCollection.
Option Strict Off
Option Explicit On

Imports System
Imports System.Collections.Generic
<System.Diagnostics.DebuggerNonUserCode()> _
Friend NotInheritable Class ThisFormRegionCollection
    Inherits Microsoft.Office.Tools.Outlook.FormRegionCollectionBase
    
    Public Sub New(ByVal list As IList(Of Microsoft.Office.Tools.Outlook.IFormRegion))
        MyBase.New(list)
    End Sub
    
    ''' <summary>
    ''' Both indexers are Default properties, so callers write FormRegions(window). The overload is
    ''' chosen by whether the window is an Explorer or an Inspector.
    ''' </summary>
    Friend Default ReadOnly Property Item(ByVal explorer As Microsoft.Office.Interop.Outlook.Explorer) As WindowFormRegionCollection
        Get
            Return CType(Globals.ThisAddIn.GetFormRegions(explorer, GetType(WindowFormRegionCollection)), WindowFormRegionCollection)
        End Get
    End Property
    
    Friend Default ReadOnly Property Item(ByVal inspector As Microsoft.Office.Interop.Outlook.Inspector) As WindowFormRegionCollection
        Get
            Return CType(Globals.ThisAddIn.GetFormRegions(inspector, GetType(WindowFormRegionCollection)), WindowFormRegionCollection)
        End Get
    End Property
End Class

#Region "Windows Form Region Collection"
<System.Diagnostics.DebuggerNonUserCode()> _
Friend NotInheritable Class WindowFormRegionCollection
    Inherits Microsoft.Office.Tools.Outlook.FormRegionCollectionBase
    
    Public Sub New(ByVal list As IList(Of Microsoft.Office.Tools.Outlook.IFormRegion))
        MyBase.New(list)
    End Sub
End Class
#End Region
