''' <summary>
''' Holds shared settings for two PostgreSQL connections as separate host, port, user, password and
''' database fields, which CargaCadena and CargaCadena2 join into connection strings. It also holds
''' the error-log folder, a shared tax list and a generic inclusive Range structure. The connection
''' strings are plain fields that only those two calls rebuild, so the parts must be set first and
''' the call repeated after any change.
''' </summary>
Public Module mod_variables


    Public Const topOffset As Double = 20
    Public Const leftOffset As Double = 380

    ''' <summary>
    ''' Set once from the working directory when the module is first initialized; the trailing
    ''' backslash lets a file name be appended directly.
    ''' </summary>
    Public ArchivosErrolog As String = System.Environment.CurrentDirectory & "\errores\"
    Public ListaImpuestos As New List(Of EstructuraTablaImpuestos)

    Public DataBasePostgres As String = ""
    Public HostPostgres As String = ""
    Public PassPostgres As String = ""
    Public PortPostgres As String = "5432"
    Public UserPostgres As String = "postgres"
    Public CadenaConexionPostgres As String = ""

    Public https As Boolean = True

    Public DataBasePostgres2 As String = "clientesglobal"
    Public HostPostgres2 As String = "192.168.2.2"
    Public PassPostgres2 As String = "<password>"
    Public PortPostgres2 As String = "5432"
    Public UserPostgres2 As String = "postgres"
    Public CadenaConexionPostgres2 As String = ""

    Public Sub CargaCadena()
        ' Values go in unquoted, exactly as they stand, so the defaults give 'Port=5432' and 'User
        ' Id=postgres' with empty Server, Password and Database entries.
        CadenaConexionPostgres = "Server=" + HostPostgres + ";Port=" + PortPostgres + ";User Id=" + UserPostgres + ";Password=" + PassPostgres + ";Database=" + DataBasePostgres + ";"
    End Sub

    Public Sub CargaCadena2()
        CadenaConexionPostgres2 = "Server=" + HostPostgres2 + ";Port=" + PortPostgres2 + ";User Id=" + UserPostgres2 + ";Password=" + PassPostgres2 + ";Database=" + DataBasePostgres2 + ";"
    End Sub

    Public Structure Range(Of T As {IComparable(Of T), IEquatable(Of T)})
        Implements IEquatable(Of Range(Of T))
        Public Sub New(ByVal start As T, ByVal [end] As T)
            Me.m_start = start
            Me.m_end = [end]
        End Sub

        Public ReadOnly Property Start() As T
            Get
                Return Me.m_start
            End Get
        End Property

        Public ReadOnly Property [End]() As T
            Get
                Return Me.m_end
            End Get
        End Property

        Public ReadOnly Property IsEmpty() As Boolean
            Get
                ' Empty only when both ends compare equal to the default of T, for example
                ' Range(Of Integer)(0, 0), which is also what an unconstructed Range holds.
                Return Me.m_start.CompareTo(CType(Nothing, T)) = 0 AndAlso Me.m_end.CompareTo(CType(Nothing, T)) = 0
            End Get
        End Property

        Public Function Contains(ByVal value As T) As Boolean
            ' Both ends are inclusive and start is never checked against end: Range(1,
            ' 5).Contains(5) is True, while Range(5, 1) contains no value at all.
            Return Me.m_start.CompareTo(value) <= 0 AndAlso value.CompareTo(Me.m_end) <= 0
        End Function

        Public Function Contains(ByVal value As Range(Of T)) As Boolean
            Return Me.Contains(value.m_start) AndAlso Me.Contains(value.m_end)
        End Function

        Public Function Overlaps(ByVal value As Range(Of T)) As Boolean
            ' Covers nesting and partial overlap: for (1, 5) against (4, 8) the first test fails
            ' because 8 lies outside, but (4, 8) contains 5, so the result is True.
            Return Me.Contains(value) OrElse value.Contains(Me.m_start) OrElse value.Contains(Me.m_end)
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return Me.m_start.GetHashCode() Xor Me.m_end.GetHashCode()
        End Function

        Public Overrides Function Equals(ByVal obj As Object) As Boolean

            If TypeOf obj Is Range(Of T) Then
                Return Me.Equals(DirectCast(obj, Range(Of T)))
            End If
            Return False
        End Function

        Public Overloads Function Equals(ByVal other As Range(Of T)) As Boolean Implements IEquatable(Of Range(Of T)).Equals
            Return Me.m_start.Equals(other.m_start) AndAlso Me.m_end.Equals(other.m_end)
        End Function

        Private ReadOnly m_start As T
        Private ReadOnly m_end As T
    End Structure

    Public Class EstructuraTablaImpuestos
        Public Property Nombre As String
        Public Property Valor As Double
        Public Property Simbolo As String
    End Class

End Module
