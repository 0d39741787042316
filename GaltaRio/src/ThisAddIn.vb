''' <summary>
''' The VSTO glue that Globals reaches: the add-in object with its form regions, and the ribbon and
''' form-region collections Globals builds on first use. The add-in holds no VSTO form regions.
''' </summary>
Partial Friend NotInheritable Class Globals
    Private Shared _ThisAddIn As ThisAddIn
    Private Shared _ThisRibbonCollection As ThisRibbonCollection
    Private Shared _ThisFormRegionCollection As ThisFormRegionCollection
End Class

Friend NotInheritable Class ThisAddIn
    Private ReadOnly _formRegions As New List(Of Object)

    Friend Function GetFormRegions() As List(Of Object)
        Return _formRegions
    End Function
End Class

Friend NotInheritable Class ThisRibbonCollection
    Private ReadOnly _ribbonFactory As Object

    Friend Sub New(ByVal ribbonFactory As Object)
        _ribbonFactory = ribbonFactory
    End Sub
End Class

Friend NotInheritable Class ThisFormRegionCollection
    Private ReadOnly _formRegions As List(Of Object)

    Friend Sub New(ByVal formRegions As List(Of Object))
        _formRegions = formRegions
    End Sub
End Class
