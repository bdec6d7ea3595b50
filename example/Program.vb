Imports Variables

Module Program
    Sub Main()
        ' CargaCadena reads these globals, so they must be set before it runs; any not set here
        ' keep their current values.
        HostPostgres = "127.0.0.1" : DataBasePostgres = "ventas" : PassPostgres = "clave"
        CargaCadena()
        Console.WriteLine(CadenaConexionPostgres)

        ' Left-aligns the item in 20 columns and right-aligns the price in 10, giving one
        ' fixed-width line.
        Console.WriteLine(FormacionSrting("Izquierda", "Cafe", 20) & FormacionSrting("Derecha", "2.50", 10))

        Dim cifrada As String = Encriptar("clave del cajero")
        Console.WriteLine(cifrada & " -> " & Desencriptar(cifrada))
    End Sub
End Module
