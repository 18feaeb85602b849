Namespace My.Resources

    ''' <summary>The project's resources, embedded in its assembly.</summary>
    Friend Module Resources

        ''' <summary>The window icon: a blank placeholder for the missing art.</summary>
        Friend ReadOnly Property LogoPT() As Icon
            Get
                Return New Icon(GetType(Resources).Assembly.GetManifestResourceStream("LogoPT.ico"))
            End Get
        End Property

    End Module

End Namespace
