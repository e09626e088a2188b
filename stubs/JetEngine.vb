' Stand-in for JRO.JetEngine of Jet and Replication Objects, a COM library that does not exist
' here. CompactDatabase writes the database named by the first connection string's Data Source
' into the file named by the second's, with what the OleDb stand-in stores there.
Namespace Global.JRO
    Public Class JetEngine
        Public Sub CompactDatabase(ByVal SourceConnection As String, ByVal Destconnection As String)
            Dim data As Global.System.Data.DataSet = Global.System.Data.OleDb.OleDbConnection.Load(Global.System.Data.OleDb.OleDbConnection.DataSource(SourceConnection))
            data.WriteXml(Global.System.Data.OleDb.OleDbConnection.DataSource(Destconnection), Global.System.Data.XmlWriteMode.WriteSchema)
        End Sub
    End Class
End Namespace
