Imports System
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace Docs
    
    ''' <summary>
    ''' Handler signatures for the completion events of the document service calls: CheckIn,
    ''' CheckOut, GenerateCounter, GetDocNumber, ListBinary, ListDigitalSignedFiles, ListDoc,
    ''' ListDocsTypes and ListDocsStatusTypes. Each takes the sender and the event args type with
    ''' the matching name.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub CheckInCompletedEventHandler(ByVal sender As Object, ByVal e As CheckInCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub CheckOutCompletedEventHandler(ByVal sender As Object, ByVal e As CheckOutCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub GenerateCounterCompletedEventHandler(ByVal sender As Object, ByVal e As GenerateCounterCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub GetDocNumberCompletedEventHandler(ByVal sender As Object, ByVal e As GetDocNumberCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub ListBinaryCompletedEventHandler(ByVal sender As Object, ByVal e As ListBinaryCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub ListDigitalSignedFilesCompletedEventHandler(ByVal sender As Object, ByVal e As ListDigitalSignedFilesCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub ListDocCompletedEventHandler(ByVal sender As Object, ByVal e As ListDocCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub ListDocsTypesCompletedEventHandler(ByVal sender As Object, ByVal e As ListDocsTypesCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub ListDocsStatusTypesCompletedEventHandler(ByVal sender As Object, ByVal e As ListDocsStatusTypesCompletedEventArgs)
End Namespace
