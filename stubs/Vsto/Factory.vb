' Stand-in for the Visual Studio Tools for Office runtime (Microsoft.Office.Tools.Outlook), which
' runs only inside Office on Windows. It holds just what GaltaRio's Globals calls.
Namespace Microsoft.Office.Tools.Outlook

    ''' <summary>The VSTO factory that Globals asks for the ribbon factory.</summary>
    Public Interface Factory
        Function GetRibbonFactory() As Object
    End Interface

End Namespace
