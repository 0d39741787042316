' Declares the callback signature raised when an asynchronous ListAppVars web service call
' completes.
Imports System
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace App
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub ListAppVarsCompletedEventHandler(ByVal sender As Object, ByVal e As ListAppVarsCompletedEventArgs)
End Namespace
