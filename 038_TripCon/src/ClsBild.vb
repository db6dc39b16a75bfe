Partial Module m_Tools

    Friend Class ClsBild
        ''' <summary>
        ''' This is a Shared field rather than a constant, so other code can reassign the
        ''' placeholder file name.
        ''' </summary>
        Friend Shared NoPic As String = "NoPic.bmp"
    End Class

End Module
