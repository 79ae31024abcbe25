''' <summary>
''' The program's settings, read from the appSettings of the program's App.config at each call, so
''' a changed setting holds from the next call on.
''' </summary>
Public Class ConnectionInfo
    Private Shared Function setting(ByVal key As String) As String
        Dim file As New Configuration.ExeConfigurationFileMap With {.ExeConfigFilename = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile}
        Return Configuration.ConfigurationManager.OpenMappedExeConfiguration(file, Configuration.ConfigurationUserLevel.None).AppSettings.Settings(key).Value
    End Function

    ''' <summary>Operator's login name.</summary>
    Public Function name() As String
        Return setting("name")
    End Function

    ''' <summary>Counter number.</summary>
    Public Function tai() As String
        Return setting("tai")
    End Function

    ''' <summary>是 when card tiers give discounts.</summary>
    Public Function jibie() As String
        Return setting("jibie")
    End Function

    ''' <summary>yes to ask for a salesperson number with each sale.</summary>
    Public Function shouhuo() As String
        Return setting("shouhuo")
    End Function

    ''' <summary>Stock alert quantity.</summary>
    Public Function baojing() As Integer
        Return CInt(setting("baojing"))
    End Function

    ''' <summary>SQL Server connection prefix; callers append "initial catalog = ...".</summary>
    Public Function str() As String
        Return setting("str")
    End Function
End Class
