''' <summary>
''' Holds the row and column counts as module-level properties, so both forms and the settings code
''' read and write one shared pair.
''' </summary>
Module mdlValue

    Private prow, pcolumn As Integer

    Public Property RowCount() As Integer
        Get
            Return prow
        End Get
        Set(ByVal value As Integer)
            prow = value
        End Set
    End Property

    Public Property ColumnCount() As Integer
        Get
            Return pcolumn
        End Get
        Set(ByVal value As Integer)
            pcolumn = value
        End Set
    End Property

End Module
