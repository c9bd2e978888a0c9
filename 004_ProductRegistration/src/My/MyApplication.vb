Namespace My

    ''' <summary>
    ''' My Application Events
    ''' </summary>
    Partial Class MyApplication

    End Class

End Namespace
