''' <summary>
''' Typed dataset of the Segments form: the marked segments of the videos, dbo.VIDEO_SEGMENTS.
''' </summary>
Public Class DordaTroDataSet
    Inherits DataSet

    ''' <summary>
    ''' TypedTable.Add makes Id_segment an Integer identity key that counts down from -1 for unsaved
    ''' rows. It then adds the four columns; ini_sec and fin_sec are Integer.
    ''' </summary>
    Public ReadOnly Property VIDEO_SEGMENTS As DataTable = TypedTable.Add(Me, "VIDEO_SEGMENTS", "Id_segment", "name_segment", GetType(String), "ini_sec", GetType(Integer), "fin_sec", GetType(Integer), "video_segment", GetType(String))

End Class

Namespace DordaTroDataSetTableAdapters

    Public Class VIDEO_SEGMENTSTableAdapter
        Inherits TypedTableAdapter
    End Class

    Public Class TableAdapterManager
        Inherits TypedTableAdapterManager

        Public Property VIDEO_SEGMENTSTableAdapter As VIDEO_SEGMENTSTableAdapter

        ''' <summary>
        ''' Saves added, then modified, then deleted rows and returns the total affected. The
        ''' adapter property must be set first, or the call throws.
        ''' </summary>
        Public Function UpdateAll(ByVal dataSet As DordaTroDataSet) As Integer
            Return UpdateTable(VIDEO_SEGMENTSTableAdapter, dataSet.VIDEO_SEGMENTS)
        End Function
    End Class

End Namespace
