''' <summary>
''' Shared add-in state: one Context and one ResourceManager, both created lazily on first use.
''' </summary>
Public Module Common

    Public Const ADPassword As String = "§AD§"
    Public Enum DocStatusTypes
        SentByEmail = 15
    End Enum

    Public Enum DocSubTypes
        Internal = 1
        [In] = 2
        Out = 3
    End Enum

    Public _clsContext As Context

    ''' <summary>
    ''' Replaces the shared context. References obtained earlier still point to the previous
    ''' instance.
    ''' </summary>
    Public Function GetNewContext() As Context

        _clsContext = New Context
        Return _clsContext

    End Function

    Public Function GetContext() As Context
        If (_clsContext Is Nothing) Then
            _clsContext = GetNewContext()
        End If

        Return _clsContext
    End Function

    Private resourceMan As System.Resources.ResourceManager

    ''' <summary>
    ''' Uses the context's LanguageKey and falls back to pt-PT when it is empty. GetResourceApp uses
    ''' the current culture instead.
    ''' </summary>
    Public Function GetResource(key As String) As String
        If (resourceMan Is Nothing) Then
            resourceMan = New System.Resources.ResourceManager("RaldaRia.GlobalResources", System.Reflection.Assembly.GetExecutingAssembly())
        End If

        'If the language is empty, get resource values for the return of pt-pt language
        Return resourceMan.GetString(key, New System.Globalization.CultureInfo(If(GetContext().LanguageKey = "", "pt-PT", GetContext().LanguageKey)))
    End Function

    Public Function GetResourceApp(key As String) As String

        ' The invariant culture has an empty name, which maps to pt-PT below.
        Dim currentCulture As String = System.Globalization.CultureInfo.CurrentCulture.ToString()

        If (resourceMan Is Nothing) Then
            resourceMan = New System.Resources.ResourceManager("RaldaRia.GlobalResources", System.Reflection.Assembly.GetExecutingAssembly())
        End If

        'If the language is empty, get resource values for the return of pt-pt language
        Return resourceMan.GetString(key, New System.Globalization.CultureInfo(If(currentCulture = "", "pt-PT", currentCulture)))
    End Function

    Public ColApplicationVars As Collection

    ''' <summary>
    ''' BelrozoControled is always set. BelrozoDocID is set only for a non-empty docID, so an empty ID
    ''' leaves any earlier ID in place. Errors are logged and swallowed.
    ''' </summary>
    Public Sub MarkControledID(ByRef mailItem As Microsoft.Office.Interop.Outlook.MailItem, docID As String)
        Try

            'mark mail
            BelroZoFunctions.SetMailProperty(mailItem, New MailProperty() With {
            .Name = "BelrozoControled",
            .Type = Microsoft.Office.Interop.Outlook.OlUserPropertyType.olYesNo,
            .Value = True
            }, True)

            If Not String.IsNullOrEmpty(docID) Then

                'mark doc id
                BelroZoFunctions.SetMailProperty(mailItem, New MailProperty() With {
                .Name = "BelrozoDocID",
                .Type = Microsoft.Office.Interop.Outlook.OlUserPropertyType.olText,
                .Value = docID
                }, True)

            End If

        Catch ex As Exception
            BelroZoFunctions.ErrorLog(ex, "MarkControledID")
        End Try
    End Sub

End Module
