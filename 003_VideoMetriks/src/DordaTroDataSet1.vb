''' <summary>
''' Typed dataset of the projects form: the recorded sessions, dbo.VIDEO_METRIKS.
''' </summary>
Public Class DordaTroDataSet1
    Inherits DataSet

    ''' <summary>
    ''' Id is the identity key, counting down from -1 for rows not yet saved. fec_ini and fec_fin go
    ''' to the server as DateTime, and the other five columns as NVarChar.
    ''' </summary>
    Public ReadOnly Property VIDEO_METRIKS As DataTable = TypedTable.Add(Me, "VIDEO_METRIKS", "Id", "video", GetType(String), "company", GetType(String), "proyect", GetType(String), "reference", GetType(String), "fec_ini", GetType(Date), "fec_fin", GetType(Date), "video_ruta", GetType(String))

End Class

Namespace DordaTroDataSet1TableAdapters

    Public Class VIDEO_METRIKSTableAdapter
        Inherits TypedTableAdapter
    End Class

    Public Class TableAdapterManager
        Inherits TypedTableAdapterManager

        Public Property VIDEO_METRIKSTableAdapter As VIDEO_METRIKSTableAdapter

        ''' <summary>
        ''' Inserts, then updates, then deletes VIDEO_METRIKS rows, skipping a step when no row is
        ''' in that state, and returns the sum of rows affected.
        ''' </summary>
        Public Function UpdateAll(ByVal dataSet As DordaTroDataSet1) As Integer
            Return UpdateTable(VIDEO_METRIKSTableAdapter, dataSet.VIDEO_METRIKS)
        End Function
    End Class

End Namespace
