' Stand-in for Office's ribbon interfaces (Microsoft.Office.Core, office.dll): the host program that loads the
' add-in implements IRibbonUI and IRibbonControl, the add-in implements IRibbonExtensibility.
Namespace Microsoft.Office.Core

    Public Interface IRibbonExtensibility
        Function GetCustomUI(RibbonID As String) As String
    End Interface

    Public Interface IRibbonUI
        Sub Invalidate()
        Sub InvalidateControl(ControlID As String)
    End Interface

    Public Interface IRibbonControl
        ReadOnly Property Id As String
        ReadOnly Property Context As Object
        ReadOnly Property Tag As String
    End Interface

End Namespace
