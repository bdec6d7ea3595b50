''' <summary>
''' Keeps process-wide local settings as shared fields: option flags, time windows for happy hour,
''' liquidation, cover and consumption, ID and card lengths, backup hours and print spacing.
''' VariablesLocales numbers the local options from 1 to 34. Helpers sit beside them.
''' cogetarjetamadre builds a machine fingerprint from WMI serial numbers, the computer name and the
''' user name. Encriptar and Desencriptar wrap a Rijndael cipher and swap '+' and '~' in the Base64
''' text, so only a matching pair round-trips. Decrypt undoes a character-shift cipher over Base64,
''' and the FormacionSrting functions pad or cut labels to fixed widths.
''' </summary>
Public Module mod_variablesglobales

    Public Enum PosicionGrid
        Codigo
        Producto
    End Enum

    Public Enum VariablesLocales
        multiple_moneda = 1
        UnCajeroPorTerminal = 2
        teclado = 3
        moneda_predeterminada = 4
        Nacionalidad_predeterminada = 5
        largo_tarjeta = 6
        cupo_tarjeta = 7
        CambiaFechaFactura = 8
        formato_tarjeta = 9
        cantidad_tarjetas = 10
        numero_establecimiento = 11
        sucursal_empresa = 12
        imprimir_productos_en_cero = 13
        nota_nc = 14
        nota_fc = 15
        desplazamiento_pie_factura = 16
        con_factura_manual = 17
        activar_liquidacion = 18
        hora_activacion_liquidacion = 19
        hora_desactivacion_liqudacion = 20
        permite_cambiar_producto = 21
        cierre_caja_extendido = 22
        ConsumoCliente = 23
        permitir_anular_factura_despues_cierre = 24
        espaciado_impresion = 25
        con_lista_precios_por_local = 26
        lista_precios_local = 27
        backup_horas = 28
        backup_hora_inicio = 29
        backup_hora_fin = 30
        nro_menu = 31
        comanderas_utilizadas = 32
        frase_del_dia = 33
        encabezados_imp_80col = 34
    End Enum

    Public encabezados_imp_80col As String
    Public Frase_del_dia As String


    Public backup_hora_inicio As TimeSpan
    Public backup_hora_fin As TimeSpan

    Public backup_horas As Integer

    Public versionSinc As String      'version del sincronizador
    Public versionPrac As String     'version del alritix

    Public NumerTablasIdeal As Integer
    Public ConsumoCliente As Boolean

    Public con_factura_manual As Boolean
    Public imprimir_productos_en_cero As Boolean

    Public ServicioNombre As String
    Public Id_Barras_Cajas_Actual As Integer

    Public multiple_moneda As Boolean
    Public Moneda_Predeterminada As Integer
    Public UnCajeroPorTerminal As Boolean

    'Control de dias
    Public dias_licencia As Integer

    Public Nacionalidad_Predeterminada As Integer
    Public mitarjetamadre As String

    Public Hora_Inicio_Happy As TimeSpan
    Public Hora_Fin_Happy As TimeSpan

    'Parametros de Happy Hour y liquidacion
    Public ActivarLiquidacion As Boolean
    Public Hora_Inicio_Liquidacion As TimeSpan
    Public Hora_Fin_Liquidacion As TimeSpan

    Public empleadosistema As String

    Public LargoCedula As Integer
    Public LargoRUC As Integer
    Public EtiquetaCedula As String
    Public EtiquetaRUC As String
    Public Pais_id As Integer

    Public LargoTarjeta As Integer

    Public activarcajero As Boolean
    Public CambiaFechaFactura As Boolean

    Public Id_del_Local As Integer
    Public numero_establecimiento As String
    Public sucursal_empresa As String

    Public ActivaCoverHombres As Boolean
    Public CoverHombres As Double
    Public Hora_Inicio_CoverHombres As TimeSpan
    Public Hora_Fin_CoverHombres As TimeSpan

    Public ActivaCoverMujeres As Boolean
    Public CoverMujeres As Double
    Public Hora_Inicio_CoverMujeres As TimeSpan
    Public Hora_Fin_CoverMujeres As TimeSpan

    Public Activa_ConsumoHombres As Boolean
    Public ConsumoHombres As Double
    Public Hora_Inicio_ConsumoHombres As TimeSpan
    Public Hora_Fin_ConsumoHombres As TimeSpan

    Public Activa_ConsumoMujeres As Boolean
    Public ActivarConsumoMujeres As Double
    Public Hora_Inicio_ConsumoMujeres As TimeSpan
    Public Hora_Fin_ConsumoMujeres As TimeSpan

    Public sistemapiramide As Boolean
    Public DatosAleatorio As Boolean
    Public cupotarjeta As Boolean
    Public meseroenactivacion As Boolean

    Public ColumnaGrid As PosicionGrid
    Public VisualizarProId As Boolean
    Public VisualizarDescuento As Boolean
    Public Con_TerminalMesas As Boolean
    Public Con_TerminalFastFood As Boolean
    Public Con_TerminalBar As Boolean
    Public Con_TerminalShop As Boolean
    Public Con_Descuento As Boolean

    Public tiemporefrescarmenumesas As Integer

    Public TipoClientePredeterminadoSinAutorizacion As Integer

    Public FormatoDeFecha As String   '1 MMddyyyy     2 ddMMyyyy
    Public formato_tarjeta As String
    Public cantidad_tarjetas As Long
    Public desplazamiento_pie_factura As Integer
    Public nota_nc As String     'nota a credito
    Public nota_fc As String     'factura nota de credito

    Public TamañosDisponibles() As String

    Public IPServer As String
    Public PermiteCambiarProducto As Boolean
    Public Cierre_Caja_Extendido As Boolean

    Public DebugAlritix As Boolean
    Public permitir_anular_factura_despues_cierre As Boolean

    Public espaciado_impresion As Integer
    Public con_lista_precios_por_local As Boolean
    Public lista_precios_local As Integer
    Public sincronizar_pass As Boolean

    Public PrecioLocal() As String

    Public Empresa_id As Long
    Public TarjetaMAdreEnc As String
    Public NombreMaquina As String
    Public LineasPorFacturacion() As Integer

    Public Function cogetarjetamadre() As String
        Dim strProcessorArchitecture As String = System.Environment.GetEnvironmentVariable("PROCESSOR_ARCHITECTURE")
        ' Any non-empty value whose first three letters are not x86, compared ignoring case,
        ' counts as 64-bit; an unset variable or x86 counts as 32-bit.
        Dim strArchitecture As String = If(Not String.IsNullOrEmpty(strProcessorArchitecture) AndAlso (String.Compare(strProcessorArchitecture, 0, "x86", 0, 3, True) <> 0), "64", "32")
        Dim strClass As String = ""
        ' The class queried depends on that result: the base board on 32-bit and the operating
        ' system on 64-bit, each read through its SerialNumber property.
        If strArchitecture = "32" Then
            strClass = "Win32_BaseBoard"
        ElseIf strArchitecture = "64" Then
            strClass = "Win32_OperatingSystem"
        End If
        ' Late-bound WMI moniker, so InstancesOf and SerialNumber are resolved at run time.
        Dim objClass As Object = GetObject("WinMgmts:")
        Dim strSerNum As String = ""
        For Each ComputerPart As Object In objClass.InstancesOf(strClass)
            ' Each instance adds a comma and space before its serial, so two instances A and B
            ' give ', A, B'.
            strSerNum &= ", " & ComputerPart.SerialNumber
        Next
        If strSerNum.Length > 0 Then
            ' Drops the leading separator: ', A, B' becomes 'A, B'; with no instances the string
            ' stays empty.
            strSerNum = strSerNum.Substring(2)
        End If
        If strSerNum.ToUpper.Contains("BASE BOARD") Then
            ' Serial text containing BASE BOARD, in any case, is replaced by a fixed prefix plus
            ' the architecture digits, such as ABCDEFGH64.
            strSerNum = "ABCDEFGH" & strArchitecture
        End If
        Dim Hostname As String = My.Computer.Name + "|" + System.Environment.UserName
        ' The result has three parts split by '|': serial text, computer name and user name, e.g.
        ' 'A, B|HOST|USER'.
        Return strSerNum + "|" + Hostname
    End Function
    ''' <summary>
    ''' Parameters have no type, so key is late-bound and must offer Substring and Length at run
    ''' time; cadena must be valid Base64 or FromBase64String throws.
    ''' </summary>
    Public Function Decrypt(ByVal cadena, ByVal key)

        ' Lista de caracteres Ascii
        ' el caracter 1 se encuentra en el Char(0)
        ' el caracter 256 se encuentra en el Char(255)

        Dim chrCaracter As String
        Dim strPassCaracter As String
        Dim strCadenaDesencriptada As String = ""
        Dim bytCadena() As Byte
        Dim strCadena As String
        Dim lngContador As Integer

        bytCadena = System.Convert.FromBase64String(cadena)
        ' The Base64 bytes are read as UTF-8 text before the shift is undone, so the cipher works
        ' on characters, not bytes.
        strCadena = System.Text.Encoding.UTF8.GetString(bytCadena)


        ' Each character is lowered by the code of the key character at position counter Mod (key
        ' length - 1), so with a four-character key the positions cycle 0, 1, 2, 0, 1, 2.
        For lngContador = 0 To strCadena.Length - 1

            ' Guardamos el Caracter a desencriptar
            chrCaracter = strCadena.Substring(lngContador, 1)

            ' Guardamos el caracter del Password
            strPassCaracter = key.Substring(lngContador Mod (key.Length - 1), 1)

            ' Quitamos el caracter encriptado
            chrCaracter = Chr(Asc(chrCaracter) - Asc(strPassCaracter))

            ' Sumamos el caracter al total desencriptado
            strCadenaDesencriptada = strCadenaDesencriptada & chrCaracter
        Next

        Return strCadenaDesencriptada

    End Function

    Public Function Encriptar(aEncriptar As String) As String
        ' Symmetric and Data come from the Variables.Encryption namespace; Desencriptar builds the
        ' same provider and key, which the round trip depends on.
        Dim cRijndael As New Variables.Encryption.Symmetric(Variables.Encryption.Symmetric.Provider.Rijndael, True)
        Dim aKey As New Variables.Encryption.Data("My Password")
        Dim aEncrypt As Variables.Encryption.Data = cRijndael.Encrypt(New Variables.Encryption.Data(aEncriptar), aKey)

        Encriptar = aEncrypt.ToBase64

        ' Only '+' is swapped; '/' and '=' from Base64 stay as they are.
        If Encriptar.Contains("+") = True Then
            Encriptar = Encriptar.Replace("+", "~")
        End If

    End Function

    Public Function Desencriptar(aDesencriptar As String) As String
        ' Restores '+' before decoding, so any '~' in the input is read as a swapped '+'; input is
        ' expected in Encriptar's output form.
        If aDesencriptar.Contains("~") = True Then
            aDesencriptar = aDesencriptar.Replace("~", "+")
        End If

        Dim cRijndael As New Variables.Encryption.Symmetric(Variables.Encryption.Symmetric.Provider.Rijndael, True)
        Dim aKey As New Variables.Encryption.Data("My Password")
        Dim aEncrypt As New Variables.Encryption.Data()
        aEncrypt.Base64 = aDesencriptar
        Dim aDecrypt As Variables.Encryption.Data = cRijndael.Decrypt(aEncrypt, aKey)

        Desencriptar = aDecrypt.ToString

    End Function

    Public Sub GrabarGenInicializacion(ByVal Texto As String)
        Dim sw As New System.Text.StringBuilder

        sw.AppendLine(Texto)

        ' Append mode: each call adds the text and a line break to winins.conf in the working
        ' directory, creating the file if it does not exist; Using closes it even when writing
        ' fails.
        Using writer As New System.IO.StreamWriter(System.Environment.CurrentDirectory & "\winins.conf", True)
            writer.Write(sw.ToString)
        End Using

    End Sub

    Public Function FormacionSrting(ByVal inAlineacion As String, ByVal inLabel As String, ByVal inLargoLabel As Integer) As String
        ' Only the exact text 'Izquierda' left-aligns; any other value right-aligns.
        If inAlineacion = "Izquierda" Then
            'alineacion a la izquierda
            If inLargoLabel - inLabel.Trim.Length > 0 Then
                ' Pads when the trimmed label is shorter than the width: ' abc ' with width 6
                ' becomes 'abc' plus three spaces, or three spaces plus 'abc' on the right-aligned
                ' branch.
                Return inLabel.Trim & Space(inLargoLabel - inLabel.Trim.Length)
            Else
                ' Otherwise cuts the untrimmed label to the width, so 'abcdefgh' with width 5
                ' gives 'abcde' and leading spaces count toward the width.
                Return inLabel.Substring(0, inLargoLabel)
            End If

        Else
            'alineacion a la derecha
            If inLargoLabel - inLabel.Trim.Length > 0 Then
                Return Space(inLargoLabel - inLabel.Trim.Length) & inLabel.Trim
            Else
                Return inLabel.Substring(0, inLargoLabel)
            End If
        End If
    End Function

    ''' <summary>
    ''' Same as the left-aligned branch of FormacionSrting, padding the trimmed label or cutting the
    ''' untrimmed one to inLargoLabel characters.
    ''' </summary>
    Public Function FormacionSrtingCaption(ByVal inLabel As String, ByVal inLargoLabel As Integer) As String
        If inLargoLabel - inLabel.Trim.Length > 0 Then
            Return inLabel.Trim & Space(inLargoLabel - inLabel.Trim.Length)
        Else
            Return inLabel.Substring(0, inLargoLabel)
        End If
    End Function

End Module
