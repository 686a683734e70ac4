' Stand-in for Microsoft ADO (adodb.dll, "Microsoft ActiveX Data Objects 2.x") over the
' MySqlConnector package: Connection, Recordset, Fields/Field, Command, Parameters/Parameter
' and the enums the program uses. A Recordset is always a client-side static cursor: every
' row is read into memory at Open and the reader is closed at once, so the Connection (one
' MySQL session: USE, autocommit, transactions, TEMPORARY tables) is free for the next
' statement while the Recordset stays open.

Imports System.Runtime.InteropServices
Imports MySqlConnector

Public Enum CursorLocationEnum
    adUseServer = 2
    adUseClient = 3
End Enum

Public Enum CursorTypeEnum
    adOpenForwardOnly = 0
    adOpenKeyset = 1
    adOpenDynamic = 2
    adOpenStatic = 3
End Enum

Public Enum LockTypeEnum
    adLockReadOnly = 1
    adLockOptimistic = 3
End Enum

Public Enum ObjectStateEnum
    adStateClosed = 0
    adStateOpen = 1
End Enum

Public Enum PositionEnum
    adPosUnknown = -1
    adPosBOF = -2
    adPosEOF = -3
End Enum

Public Enum DataTypeEnum
    adInteger = 3
    adDouble = 5
    adCurrency = 6
    adDate = 7
    adBoolean = 11
    adDecimal = 14
    adBigInt = 20
    adVarChar = 200
    adLongVarChar = 201
    adVarWChar = 202
    adLongVarBinary = 205
End Enum

Public Enum ParameterDirectionEnum
    adParamInput = 1
End Enum

' ADO's own errors, with ADO's numbers (HRESULT 0x800A0000 + número) and texts.
Friend Module ErrosADO

    Friend Function SemRegistroAtual() As Exception
        Return New COMException("Either BOF or EOF is True, or the current record has been deleted. Requested operation requires a current record.", &H800A0BCD)
    End Function

    Friend Function ObjetoFechado() As Exception
        Return New COMException("Operation is not allowed when the object is closed.", &H800A0E78)
    End Function

    Friend Function ObjetoAberto() As Exception
        Return New COMException("Operation is not allowed when the object is open.", &H800A0E79)
    End Function

    Friend Function ItemInexistente(ByVal Index As Object) As Exception
        Return New COMException("Item cannot be found in the collection corresponding to the requested name or ordinal: " & Convert.ToString(Index) & ".", &H800A0CC1)
    End Function

End Module

Public Class Connection

    Private mConexao As MySqlConnection

    Public Property ConnectionString As String = ""
    ''' <summary>
    ''' Never read in this stub: every Recordset is filled client-side whatever this holds, whereas
    ''' ADO would use it for recordsets opened on this connection.
    ''' </summary>
    Public Property CursorLocation As CursorLocationEnum = CursorLocationEnum.adUseServer

    Public Sub Open(Optional ByVal ConnectionString As String = "")
        If mConexao IsNot Nothing Then Throw ObjetoAberto()
        If ConnectionString <> "" Then Me.ConnectionString = ConnectionString
        Dim cn As New MySqlConnection(Me.ConnectionString)
        cn.Open()
        mConexao = cn
    End Sub

    Public Sub Close()
        If mConexao Is Nothing Then Throw ObjetoFechado()
        Dim cn = mConexao
        mConexao = Nothing
        cn.Dispose()
    End Sub

    Public ReadOnly Property State As Integer
        Get
            If mConexao Is Nothing Then Return ObjectStateEnum.adStateClosed
            Return ObjectStateEnum.adStateOpen
        End Get
    End Property

    Public Function Execute(ByVal CommandText As String, Optional ByRef RecordsAffected As Object = Nothing, Optional ByVal Options As Integer = -1) As Recordset
        Using cmd As New MySqlCommand(CommandText, Conexao)
            Return Recordset.Executar(cmd, RecordsAffected)
        End Using
    End Function

    ' The open MySqlConnection, for Recordset and Command.
    Friend ReadOnly Property Conexao As MySqlConnection
        Get
            If mConexao Is Nothing Then Throw ObjetoFechado()
            Return mConexao
        End Get
    End Property

End Class

Public Class Recordset

    Private mFields As Fields
    Private mLinhas As List(Of Object())
    Private mPosicao As Integer          ' 0-based; -1 = BOF, mLinhas.Count = EOF

    ''' <summary>
    ''' Also never read, and it defaults to adUseClient, whereas an ADO Recordset defaults to
    ''' adUseServer.
    ''' </summary>
    Public Property CursorLocation As CursorLocationEnum = CursorLocationEnum.adUseClient

    Public Sub New()
    End Sub

    ''' <summary>
    ''' CursorType, LockType and Options are ignored: the rows are always a static, read-only copy
    ''' in memory, so RecordCount is always the row count, where ADO with a server-side forward-only
    ''' cursor gives -1.
    ''' </summary>
    Public Sub Open(ByVal Source As Object, Optional ByVal ActiveConnection As Object = Nothing, Optional ByVal CursorType As CursorTypeEnum = CursorTypeEnum.adOpenStatic, Optional ByVal LockType As LockTypeEnum = LockTypeEnum.adLockReadOnly, Optional ByVal Options As Integer = -1)
        If mLinhas IsNot Nothing Then Throw ObjetoAberto()
        Dim rs As Recordset
        If TypeOf Source Is Command Then
            Dim cmd = DirectCast(Source, Command)
            If ActiveConnection IsNot Nothing Then cmd.ActiveConnection = DirectCast(ActiveConnection, Connection)
            rs = cmd.Execute()
        Else
            ' ADO also accepts a connection string as ActiveConnection and opens its own
            ' connection; this stub rejects it.
            If Not TypeOf ActiveConnection Is Connection Then Throw New ArgumentException("Recordset.Open: ActiveConnection deve ser uma ADODB.Connection.", "ActiveConnection")
            rs = DirectCast(ActiveConnection, Connection).Execute(CStr(Source))
        End If
        ' Where ADO leaves the Recordset closed after a statement that returns no rows, this stub
        ' throws.
        If rs.mLinhas Is Nothing Then Throw New InvalidOperationException("Recordset.Open: o comando não devolveu registros.")
        Carregar(rs.mFields.Nomes, rs.mLinhas)
    End Sub

    ' Runs cmd and returns an open Recordset with the first result set's rows, or a closed one
    ' when the statement yields none. RecordsAffected is MySqlConnector's count (matched rows).
    Friend Shared Function Executar(ByVal cmd As MySqlCommand, ByRef RecordsAffected As Object) As Recordset
        Dim rs As New Recordset
        Using rd = cmd.ExecuteReader()
            Do
                If rd.FieldCount > 0 AndAlso rs.mLinhas Is Nothing Then
                    Dim nomes(rd.FieldCount - 1) As String
                    For i = 0 To rd.FieldCount - 1
                        nomes(i) = rd.GetName(i)
                    Next
                    Dim linhas As New List(Of Object())
                    While rd.Read()
                        Dim valores(rd.FieldCount - 1) As Object
                        rd.GetValues(valores)
                        linhas.Add(valores)
                    End While
                    rs.Carregar(nomes, linhas)
                End If
            Loop While rd.NextResult()
            rd.Close()
            RecordsAffected = If(rd.RecordsAffected < 0, 0, rd.RecordsAffected)
        End Using
        Return rs
    End Function

    Private Sub Carregar(ByVal nomes As String(), ByVal linhas As List(Of Object()))
        mFields = New Fields(Me, nomes)
        mLinhas = linhas
        mPosicao = If(linhas.Count = 0, -1, 0)
    End Sub

    Private Sub TestarAberto()
        If mLinhas Is Nothing Then Throw ObjetoFechado()
    End Sub

    ' The value of column intColuna in the current row.
    Friend Function ValorAtual(ByVal intColuna As Integer) As Object
        TestarAberto()
        If mPosicao < 0 OrElse mPosicao >= mLinhas.Count Then Throw SemRegistroAtual()
        Dim v = mLinhas(mPosicao)(intColuna)
        If v Is Nothing Then Return DBNull.Value
        Return v
    End Function

    Public ReadOnly Property Fields As Fields
        Get
            TestarAberto()
            Return mFields
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal Index As Object) As Field
        Get
            Return Fields(Index)
        End Get
    End Property

    Public ReadOnly Property RecordCount As Integer
        Get
            TestarAberto()
            Return mLinhas.Count
        End Get
    End Property

    Public ReadOnly Property EOF As Boolean
        Get
            TestarAberto()
            Return mLinhas.Count = 0 OrElse mPosicao >= mLinhas.Count
        End Get
    End Property

    Public ReadOnly Property BOF As Boolean
        Get
            TestarAberto()
            Return mLinhas.Count = 0 OrElse mPosicao < 0
        End Get
    End Property

    Public ReadOnly Property AbsolutePosition As PositionEnum
        Get
            TestarAberto()
            If mLinhas.Count = 0 Then Return PositionEnum.adPosUnknown
            If mPosicao < 0 Then Return PositionEnum.adPosBOF
            If mPosicao >= mLinhas.Count Then Return PositionEnum.adPosEOF
            Return CType(mPosicao + 1, PositionEnum)
        End Get
    End Property

    Public ReadOnly Property State As Integer
        Get
            If mLinhas Is Nothing Then Return ObjectStateEnum.adStateClosed
            Return ObjectStateEnum.adStateOpen
        End Get
    End Property

    Public Sub Close()
        TestarAberto()
        mLinhas = Nothing
        mFields = Nothing
    End Sub

    ' On an empty Recordset MoveFirst and MoveLast leave BOF and EOF True.
    Public Sub MoveFirst()
        TestarAberto()
        If mLinhas.Count > 0 Then mPosicao = 0
    End Sub

    Public Sub MoveLast()
        TestarAberto()
        If mLinhas.Count > 0 Then mPosicao = mLinhas.Count - 1
    End Sub

    Public Sub MoveNext()
        If EOF Then Throw SemRegistroAtual()
        mPosicao += 1
    End Sub

    Public Sub MovePrevious()
        If BOF Then Throw SemRegistroAtual()
        mPosicao -= 1
    End Sub

End Class

Public Class Fields
    Implements IEnumerable

    Private ReadOnly mLista As New List(Of Field)
    Private ReadOnly mPorNome As New Dictionary(Of String, Field)(StringComparer.OrdinalIgnoreCase)

    Friend Sub New(ByVal rs As Recordset, ByVal nomes As String())
        For i = 0 To nomes.Length - 1
            Dim f As New Field(rs, i, nomes(i))
            mLista.Add(f)
            If Not mPorNome.ContainsKey(nomes(i)) Then mPorNome.Add(nomes(i), f)
        Next
    End Sub

    Friend ReadOnly Property Nomes As String()
        Get
            Return mLista.Select(Function(f) f.Name).ToArray()
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal Index As Object) As Field
        Get
            If TypeOf Index Is String Then
                Dim f As Field = Nothing
                If mPorNome.TryGetValue(CStr(Index), f) Then Return f
            ElseIf Index IsNot Nothing AndAlso IsNumeric(Index) Then
                Dim i = CInt(Index)
                If i >= 0 AndAlso i < mLista.Count Then Return mLista(i)
            End If
            Throw ItemInexistente(Index)
        End Get
    End Property

    Public ReadOnly Property Count As Integer
        Get
            Return mLista.Count
        End Get
    End Property

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return mLista.GetEnumerator()
    End Function

End Class

Public Class Field

    Private ReadOnly mRs As Recordset
    Private ReadOnly mColuna As Integer

    Friend Sub New(ByVal rs As Recordset, ByVal intColuna As Integer, ByVal strNome As String)
        mRs = rs
        mColuna = intColuna
        Name = strNome
    End Sub

    Public ReadOnly Property Name As String

    Public ReadOnly Property Value As Object
        Get
            Return mRs.ValorAtual(mColuna)
        End Get
    End Property

End Class

Public Class Command

    Public Property ActiveConnection As Connection
    Public Property CommandText As String = ""
    Public ReadOnly Property Parameters As New Parameters

    Public Function CreateParameter(Optional ByVal Name As String = "", Optional ByVal Type As DataTypeEnum = DataTypeEnum.adVarChar, Optional ByVal Direction As ParameterDirectionEnum = ParameterDirectionEnum.adParamInput, Optional ByVal Size As Integer = 0, Optional ByVal Value As Object = Nothing) As Parameter
        ' Size and Direction are dropped, and Type is kept but never read when the command runs;
        ' the value is bound as it is.
        Return New Parameter With {.Name = Name, .Type = Type, .Value = Value}
    End Function

    ' The ? placeholders of CommandText are bound in the order of Parameters.
    Public Function Execute(Optional ByRef RecordsAffected As Object = Nothing) As Recordset
        If ActiveConnection Is Nothing Then Throw ObjetoFechado()
        Using cmd As New MySqlCommand(CommandText, ActiveConnection.Conexao)
            For i = 0 To Parameters.Count - 1
                Dim v = Parameters(i).Value
                cmd.Parameters.Add(New MySqlParameter With {.Value = If(v Is Nothing, DBNull.Value, v)})
            Next
            Return Recordset.Executar(cmd, RecordsAffected)
        End Using
    End Function

End Class

Public Class Parameters

    Private ReadOnly mLista As New List(Of Parameter)

    Public Sub Append(ByVal p As Parameter)
        mLista.Add(p)
    End Sub

    Public ReadOnly Property Count As Integer
        Get
            Return mLista.Count
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal Index As Integer) As Parameter
        Get
            If Index < 0 OrElse Index >= mLista.Count Then Throw ItemInexistente(Index)
            Return mLista(Index)
        End Get
    End Property

End Class

Public Class Parameter
    Public Property Name As String = ""
    Public Property Type As DataTypeEnum = DataTypeEnum.adVarChar
    Public Property Value As Object
End Class
