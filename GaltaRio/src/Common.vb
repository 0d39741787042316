''' <summary>
''' The library's shared state: its own Context, the application variables and its texts.
''' </summary>
Friend Module Common

    Private _clsContext As Context

    Public ColApplicationVars As Collection

    Private resourceMan As System.Resources.ResourceManager

    Public Function GetContext() As Context
        If (_clsContext Is Nothing) Then
            _clsContext = New Context
        End If

        Return _clsContext
    End Function

    Public Function GetResource(key As String) As String
        If (resourceMan Is Nothing) Then
            resourceMan = New System.Resources.ResourceManager("GaltaRio.GlobalResources", System.Reflection.Assembly.GetExecutingAssembly())
        End If

        Return resourceMan.GetString(key)
    End Function

End Module
