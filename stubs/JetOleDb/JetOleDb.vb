' Stand-in for the Jet OLE DB provider behind OleDb.* in the control. Mono's System.Data.OleDb is
' not implemented and the Jet database engine cannot run here, so this namespace, which Visual
' Basic finds before the imported System.Data.OleDb, reads the database named by the connection
' string's Data Source as a DataSet XML file (written with its schema) and answers a plain
' "select columns from table".
Imports System.Data
Imports System.Data.Common
Imports System.Text.RegularExpressions

Namespace OleDb
    Public Class OleDbConnection
        Public Property ConnectionString As String

        Public Sub New(ByVal ConnectionString As String)
            Me.ConnectionString = ConnectionString
        End Sub

        Friend Function ReadDatabase() As DataSet
            Dim Builder As New DbConnectionStringBuilder With {.ConnectionString = ConnectionString}
            Dim Database As New DataSet
            Database.ReadXml(Builder("Data Source").ToString)
            Return Database
        End Function
    End Class

    Public Class OleDbCommand
        Public Property CommandText As String
        Public Property Connection As OleDbConnection

        Public Sub New(ByVal CommandText As String, ByVal Connection As OleDbConnection)
            Me.CommandText = CommandText
            Me.Connection = Connection
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Public Property SelectCommand As OleDbCommand

        Public Sub New(ByVal SelectCommand As OleDbCommand)
            Me.SelectCommand = SelectCommand
        End Sub

        Public Function Fill(ByVal DataSet As DataSet, ByVal SrcTable As String) As Integer
            Dim Query = Regex.Match(SelectCommand.CommandText, "^\s*select\s+(.+?)\s+from\s+(\w+)\s*$", RegexOptions.IgnoreCase)
            If Not Query.Success Then Throw New NotSupportedException("Only a plain select of columns from one table is answered: " & SelectCommand.CommandText)
            Dim Columns = Array.ConvertAll(Query.Groups(1).Value.Split(","c), Function(Column) Column.Trim)
            Dim Result = SelectCommand.Connection.ReadDatabase.Tables(Query.Groups(2).Value).DefaultView.ToTable(SrcTable, False, Columns)
            DataSet.Tables.Add(Result)
            Return Result.Rows.Count
        End Function
    End Class
End Namespace
