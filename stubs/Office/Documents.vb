' Stand-in for Microsoft Word, Excel and PowerPoint (Microsoft.Office.Interop.Word, .Excel and
' .PowerPoint), which cannot run here: each application holds the documents opened from files on
' disk, the last opened being the active one. A document is its file plus its document properties
' (see Microsoft.Office.Core.OfficeDocument); its content is not edited, only saved as it was opened.
Namespace Microsoft.Office.Interop.Word

    Public MustInherit Class _Application
        Public ReadOnly Property Name As String = "Microsoft Word"
        Public ReadOnly Property Documents As New Documents()

        ''' <summary>Throws, as Word does, when no document is open.</summary>
        Public ReadOnly Property ActiveDocument As Document
            Get
                If Documents.Active Is Nothing Then Throw New InvalidOperationException("This command is not available because no document is open.")
                Return Documents.Active
            End Get
        End Property
    End Class

    Public NotInheritable Class Application
        Inherits _Application
    End Class

    Public NotInheritable Class Documents
        Inherits Core.OfficeDocuments(Of Document)
    End Class

    Public NotInheritable Class Document
        Inherits Core.OfficeDocument
    End Class

End Namespace

Namespace Microsoft.Office.Interop.Excel

    Public MustInherit Class _Application
        Public ReadOnly Property Name As String = "Microsoft Excel"
        Public ReadOnly Property Workbooks As New Workbooks()

        ''' <summary>Nothing, as in Excel, when no workbook is open.</summary>
        Public ReadOnly Property ActiveWorkbook As Workbook
            Get
                Return Workbooks.Active
            End Get
        End Property
    End Class

    Public NotInheritable Class Application
        Inherits _Application
    End Class

    Public NotInheritable Class Workbooks
        Inherits Core.OfficeDocuments(Of Workbook)
    End Class

    Public NotInheritable Class Workbook
        Inherits Core.OfficeDocument
    End Class

End Namespace

Namespace Microsoft.Office.Interop.PowerPoint

    Public MustInherit Class _Application
        Public ReadOnly Property Name As String = "Microsoft PowerPoint"
        Public ReadOnly Property Presentations As New Presentations()

        ''' <summary>Throws, as PowerPoint does, when no presentation is open.</summary>
        Public ReadOnly Property ActivePresentation As Presentation
            Get
                If Presentations.Active Is Nothing Then Throw New InvalidOperationException("No presentation is currently open.")
                Return Presentations.Active
            End Get
        End Property
    End Class

    Public NotInheritable Class Application
        Inherits _Application
    End Class

    Public NotInheritable Class Presentations
        Inherits Core.OfficeDocuments(Of Presentation)
    End Class

    Public NotInheritable Class Presentation
        Inherits Core.OfficeDocument
    End Class

End Namespace
