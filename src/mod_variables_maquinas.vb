''' <summary>
''' Keeps per-terminal settings as shared fields: register and serial numbers, invoice and credit
''' note counters, printer names, fingerprint reader options and print layout switches. Defaults
''' include register "000" and one copy per pre-bill print. VariblesMaquinas numbers these settings
''' from 1 to 29 with names that mirror the fields, but nothing here ties a code to its field, so
''' code that loads or saves them has to keep both in step.
''' </summary>
Public Module mod_variables_maquinas
    Public Idioma As TipoIdioma = TipoIdioma.Español
    Public Touch As Boolean = True

    Public caja As String = "000"
    Public Numero_serie As String = ""
    Public autorizacion_sri As String = ""
    Public Barra As Integer
    Public nombre_empleado_sistema As String = ""
    Public caducidad_factura As Date
    Public idempleado_sistema As Integer

    Public CentimetrosDeLaFactura As Integer

    Public ImpresoraFacturacion As String = ""


    Public ImpresoraTicket As String = ""
    ''' <summary>
    ''' Holds several order printers at once, unlike the single-name printer fields; the list starts
    ''' empty.
    ''' </summary>
    Public ImpresoraComandas As New List(Of String)
    Public ImpresoraCierreCaja As String = ""

    Public NombreCajero As String

    Public cmCorrecion_TMU As Double = 0

    'Parametros especiales para impresora de pre cuenta
    Public copias_TMU As Integer = 1
    Public solicitar_nro_orden As Boolean = False

    Public ActivarLectorDeHuellas As Boolean = False

    Public LectorCompatible As Integer = 0

    Public Impresora_Precuenta As String = ""
    Public numero_caja_factura_manual As String = "000"
    Public numero_factura_manual As Long = 0

    Public numero_factura As Long
    Public numero_nota_credito As Long

    Public encabezado_pos As Double = 2.1
    Public tipo_programa_global_welvetia As Integer = 1

    Public formato_80col As Boolean = False
    Public SinEncabezadosNiLineasEnImprsion As Boolean = False
    Public ocultar_agregado_en_shop As Boolean
    Public ocultar_tamaño_en_shop As Boolean
    ''' <summary>
    ''' Has no As clause, so it is typed Object and starts as Nothing.
    ''' </summary>
    Public apertura_cajon



    Public Enum TipoIdioma
        Español = 1
        Ingles = 2
        Portugues = 3
    End Enum

    Public Enum VariblesMaquinas
        numero_caja = 1
        numero_barra = 2
        numero_serie = 3
        autorizacion_sri = 4
        caducidad_factura = 5
        idioma = 6
        impresora_facturacion = 7
        centimetrodelafactura = 8
        copias_pos = 9
        solicitar_nro_orden = 10
        impresora_cierre_caja = 11
        activa_lector_huellas = 12
        lector_huella_compatible = 13
        teclado_virtual = 14
        Impresora_Precuenta = 15
        numero_factura = 16
        numero_nota_credito = 17
        ocultar_agregado_en_shop = 18
        ocultar_tamaño_en_shop = 19
        numero_factura_interna = 20
        numero_caja_factura_manual = 21
        numero_factura_manual = 22
        tipo_perfil = 23
        encabezado_pos = 24
        apertura_cajon = 25
        formato_80col = 26
        SinEnabezadosNiLineasEnImpresion = 27
        sin_titulos_subtotales = 28
        impresora_ticket = 29
    End Enum

    Public teclado_virtual As Boolean
    Public numero_factura_interna As Long
    ''' <summary>
    ''' Also lacks an As clause, so it is an Object holding a boxed False rather than a Boolean.
    ''' </summary>
    Public sin_titulos_subtotales = False
    Public NumBodega As Integer
End Module
