''' <summary>
'''   Contains the design-time constant values.
''' </summary>
Friend Module DesignTimeConstants
    ''' <summary>
    '''   The fully qualified type name of the Outlook ribbon type code serializer
    '''   for code elements compatibility with previous versions.
    ''' </summary>
    Public Const RibbonTypeSerializer As String = "Microsoft.VisualStudio.Tools.Office.Ribbon.Serialization.RibbonTypeCodeDomSerializer, Microsoft.VisualStudio.Tools.Office.Designer, Version=10.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a"

    ''' <summary>
    '''   The fully qualified type name of the OfficeRibbonType base
    '''   code serializer for code elements compatibility with previous versions.
    ''' </summary>
    Public Const RibbonBaseTypeSerializer As String = "System.ComponentModel.Design.Serialization.TypeCodeDomSerializer, System.Design"

    ''' <summary>
    '''   The fully qualified type name of the Outlook ribbon designer
    '''   for design-time compatibility with previous versions.
    ''' </summary>
    Public Const RibbonDesigner As String = "Microsoft.VisualStudio.Tools.Office.Ribbon.Design.RibbonDesigner, Microsoft.VisualStudio.Tools.Office.Designer, Version=10.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a"

End Module
