Namespace Config

    ''' <summary>
    ''' Each Instance is a reassignable delegate; ProgramTests points special folders under its own
    ''' temporary root by replacing this one.
    ''' </summary>
    Friend Module SpecialFolderResolver
        Friend Instance As Func(Of Environment.SpecialFolder, String) = Function(folder) Environment.GetFolderPath(folder)
    End Module

    Friend Module PathCombiner
        Friend Instance As Func(Of String, String, String, String) = Function(a, b, c) Path.Combine(a, b, c)
    End Module

    Friend Module AppNameProvider
        ''' <summary>
        ''' Yields the name of the assembly that holds this module, not of the entry assembly.
        ''' </summary>
        Friend Instance As Func(Of String) = Function() GetType(AppNameProvider).Assembly.GetName().Name
    End Module

    Friend Module PathPartsCombiner
        Friend Instance As Func(Of String(), String) = Function(parts) Path.Combine(parts)
    End Module

    Friend Module PathAppender
        Friend Instance As Func(Of String, String, String) = Function(a, b) a & b
    End Module

End Namespace
