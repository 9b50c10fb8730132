' Stand-in for the ADODB COM library (ActiveX Data Objects), which cannot be had here: only the members the
' program uses, over MySqlConnector. A Recordset is read into memory when it is opened.
Imports MySqlConnector

Public Enum ObjectStateEnum
    adStateClosed = 0
    adStateOpen = 1
End Enum

Public Class Connection
    Public ReadOnly Property MySql As New MySqlConnection

    Public ReadOnly Property State As ObjectStateEnum
        Get
            Return If(MySql.State = ConnectionState.Open, ObjectStateEnum.adStateOpen, ObjectStateEnum.adStateClosed)
        End Get
    End Property

    Public Sub Open(connectionString As String)
        MySql.ConnectionString = connectionString
        MySql.Open()
    End Sub

    Public Sub Close()
        MySql.Close()
    End Sub

    Public Function CreateCommand(sql As String, valores() As Object) As MySqlCommand
        Dim cmd As New MySqlCommand(sql, MySql)
        If valores IsNot Nothing Then
            For i As Integer = 0 To valores.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, If(valores(i), DBNull.Value))
            Next
        End If
        Return cmd
    End Function

    ''' <summary>
    ''' Returns the number of affected rows, unlike ADODB, whose Execute returns a Recordset and
    ''' reports that count through an argument.
    ''' </summary>
    Public Function Execute(sql As String, Optional valores() As Object = Nothing, Optional timeout As Integer = 0) As Integer
        Using cmd = CreateCommand(sql, valores)
            If timeout > 0 Then cmd.CommandTimeout = timeout
            Return cmd.ExecuteNonQuery()
        End Using
    End Function
End Class

Public Class Field
    Private ReadOnly rs As Recordset
    Private ReadOnly coluna As Integer

    Friend Sub New(rs As Recordset, coluna As Integer)
        Me.rs = rs
        Me.coluna = coluna
    End Sub

    Public ReadOnly Property Name As String
        Get
            Return rs.Tabela.Columns(coluna).ColumnName
        End Get
    End Property

    Public ReadOnly Property Value As Object
        Get
            If rs.EOF Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted.")
            Return rs.Tabela.Rows(rs.Posicao)(coluna)
        End Get
    End Property
End Class

Public Class Fields
    Private ReadOnly rs As Recordset

    Friend Sub New(rs As Recordset)
        Me.rs = rs
    End Sub

    Public ReadOnly Property Count As Integer
        Get
            Return rs.Tabela.Columns.Count
        End Get
    End Property

    Default Public ReadOnly Property Item(index As Object) As Field
        Get
            Dim coluna As Integer
            If TypeOf index Is String Then
                coluna = rs.Tabela.Columns.IndexOf(CStr(index))
                If coluna < 0 Then Throw New IndexOutOfRangeException("Item cannot be found in the collection: " & CStr(index))
            Else
                coluna = CInt(index)
            End If
            Return New Field(rs, coluna)
        End Get
    End Property
End Class

Public Class Recordset
    Friend Tabela As New DataTable
    Friend Posicao As Integer

    Public ReadOnly Property Fields As Fields
        Get
            Return New Fields(Me)
        End Get
    End Property

    Default Public ReadOnly Property Item(index As Object) As Field
        Get
            Return Fields(index)
        End Get
    End Property

    ''' <summary>
    ''' This is always the number of rows read, unlike ADODB, where a forward-only cursor reports
    ''' -1.
    ''' </summary>
    Public ReadOnly Property RecordCount As Integer
        Get
            Return Tabela.Rows.Count
        End Get
    End Property

    Public ReadOnly Property EOF As Boolean
        Get
            Return Posicao >= Tabela.Rows.Count
        End Get
    End Property

    Public Sub Open(sql As String, conexao As Connection, Optional valores() As Object = Nothing)
        Dim nova As New DataTable
        Using cmd = conexao.CreateCommand(sql, valores), da As New MySqlDataAdapter(cmd)
            da.Fill(nova)
        End Using
        Tabela = nova
        Posicao = 0
    End Sub

    Public Sub MoveNext()
        Posicao += 1
    End Sub

    Public Sub MoveFirst()
        Posicao = 0
    End Sub

    ''' <summary>
    ''' Close never fails here, even on a recordset that was never opened or is already closed,
    ''' unlike ADODB, which raises an error on a closed object.
    ''' </summary>
    Public Sub Close()
        Tabela = New DataTable
        Posicao = 0
    End Sub
End Class
