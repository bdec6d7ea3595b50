''' <summary>
''' Keeps company identity and feature switches as shared fields, with VariablesSetUp giving each a
''' numeric code; the codes jump from 6 to 13 and 19, so they cannot serve as consecutive indexes.
''' </summary>
Public Module mod_variables_setup
    Public Enum VariablesSetUp
        nombre_legal = 1
        nombre_comercial = 2
        matriz_empresa = 3
        ruc_empresa = 4
        telefono_empresa = 5
        fecha_caduca = 6
        con_sistema_puntos = 13
        ver_cxc_en_cierre = 19
    End Enum

    Public nombre_legal As String
    Public nombre_comercial As String
    Public matriz_empresa As String
    Public ruc_empresa As String
    Public telefono_empresa As String
    Public fecha_caduca As Date

    Public con_sistema_puntos As Boolean
    Public ver_cxc_en_cierre As Boolean
    Public CronStar As Date
    Public CronEnd As Date
End Module
