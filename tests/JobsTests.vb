Imports Xunit

Public Class JobsTests

    <Fact>
    Public Sub CargaCadenaArmaLasCadenasDeConexion()
        ' Every Postgres global is set, so the expected string fully fixes the field order:
        ' Server, Port, User Id, Password, Database.
        HostPostgres = "localhost" : PortPostgres = "5433" : UserPostgres = "pos" : PassPostgres = "clave" : DataBasePostgres = "ventas"
        CargaCadena()
        Assert.Equal("Server=localhost;Port=5433;User Id=pos;Password=clave;Database=ventas;", CadenaConexionPostgres)
        ' Only the host and password are set, yet the expected string fixes port 5432, user
        ' postgres and database clientesglobal.
        HostPostgres2 = "127.0.0.1" : PassPostgres2 = "otra"
        CargaCadena2()
        Assert.Equal("Server=127.0.0.1;Port=5432;User Id=postgres;Password=otra;Database=clientesglobal;", CadenaConexionPostgres2)
    End Sub

    <Fact>
    Public Sub RangeContieneSeSolapaYCompara()
        ' Both bounds count as inside the range, as the checks on the 10th and 20th show; the 21st
        ' does not.
        Dim dia As New Range(Of Date)(#1/10/2026#, #1/20/2026#)
        Assert.True(dia.Contains(#1/15/2026#) AndAlso dia.Contains(#1/10/2026#) AndAlso dia.Contains(#1/20/2026#))
        Assert.False(dia.Contains(#1/21/2026#))
        Assert.True(dia.Contains(New Range(Of Date)(#1/12/2026#, #1/18/2026#)))
        ' A range is contained only if both of its ends fall inside, and the 25th is past the
        ' 20th.
        Assert.False(dia.Contains(New Range(Of Date)(#1/12/2026#, #1/25/2026#)))
        Assert.True(dia.Overlaps(New Range(Of Date)(#1/18/2026#, #1/25/2026#)))
        ' Overlaps also holds when the other range fully encloses this one.
        Assert.True(dia.Overlaps(New Range(Of Date)(#1/1/2026#, #1/31/2026#)))
        ' A range starting one day after this one ends does not overlap.
        Assert.False(dia.Overlaps(New Range(Of Date)(#1/21/2026#, #1/25/2026#)))
        Assert.True(New Range(Of TimeSpan)().IsEmpty)
        Assert.False(dia.IsEmpty)
        ' CObj makes the call go to the Object overload; a value of another type, such as a
        ' string, gives False.
        Assert.True(dia.Equals(CObj(New Range(Of Date)(#1/10/2026#, #1/20/2026#))))
        Assert.False(dia.Equals(New Range(Of Date)(#1/10/2026#, #1/21/2026#)))
        Assert.False(dia.Equals("texto"))
        Assert.Equal(dia.GetHashCode, New Range(Of Date)(#1/10/2026#, #1/20/2026#).GetHashCode)
    End Sub

    <Fact>
    Public Sub EncriptarYDesencriptarDevuelvenElTexto()
        Dim uno As String = Encriptar("clave secreta ñ")
        Dim dos As String = Encriptar("otra?>>>")
        Assert.NotEqual("clave secreta ñ", uno)
        ' The encrypted text must contain no '+' character.
        Assert.DoesNotContain("+", uno & dos)
        Assert.Equal("clave secreta ñ", Desencriptar(uno))
        Assert.Equal("otra?>>>", Desencriptar(dos))
        ' Base64 text that was never encrypted must make Desencriptar throw.
        Assert.ThrowsAny(Of Exception)(Function() Desencriptar(System.Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes("no cifrado 16 b"))))
    End Sub

    <Fact>
    Public Sub DecryptQuitaElCorrimientoDeLaClave()
        Dim texto As String = "12345", key As String = "#!$", corrido As String = ""
        For i As Integer = 0 To texto.Length - 1
            ' The key index is i Mod 2, so only '#' (35) and '!' (33) are used; '1' (49) + 35
            ' gives 'T'. Decrypt must undo this same cycle.
            corrido &= Chr(Asc(texto(i)) + Asc(key(i Mod (key.Length - 1))))
        Next
        Assert.Equal(texto, Decrypt(System.Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(corrido)), key))
    End Sub

    <Fact>
    Public Sub CogetarjetamadreDaSerieMaquinaYUsuario()
        ' The result is expected to be serial|machine name|user name.
        Dim partes() As String = cogetarjetamadre().Split("|"c)
        Assert.Equal(3, partes.Length)
        Assert.NotEmpty(partes(0))
        Assert.Equal(System.Environment.MachineName, partes(1))
        Assert.Equal(System.Environment.UserName, partes(2))
    End Sub

    <Fact>
    Public Sub GrabarGenInicializacionAgregaLineas()
        Dim archivo As String = System.Environment.CurrentDirectory & "\winins.conf"
        ' The file is deleted first so that only the two appended lines remain, one per call.
        System.IO.File.Delete(archivo)
        GrabarGenInicializacion("inicio 1")
        GrabarGenInicializacion("inicio 2")
        Assert.Equal({"inicio 1", "inicio 2"}, System.IO.File.ReadAllLines(archivo))
    End Sub

    <Fact>
    Public Sub FormacionSrtingRellenaOCorta()
        ' Left alignment trims the surrounding spaces, then pads on the right; right alignment
        ' pads on the left, and text that is too long is cut to the width either way.
        Assert.Equal("Total   ", FormacionSrting("Izquierda", " Total ", 8))
        Assert.Equal("   12.50", FormacionSrting("Derecha", "12.50", 8))
        Assert.Equal("Descu", FormacionSrting("Izquierda", "Descuento", 5))
        Assert.Equal("Descu", FormacionSrting("Derecha", "Descuento", 5))
        ' The caption form pads on the right, or cuts the text to the width.
        Assert.Equal("IVA  ", FormacionSrtingCaption("IVA", 5))
        Assert.Equal("Subt", FormacionSrtingCaption("Subtotal", 4))
    End Sub

End Class
