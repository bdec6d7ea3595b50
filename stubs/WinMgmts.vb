'Stand-in for WMI (GetObject("WinMgmts:")), which machines without Windows and COM lack.
'It serves only what cogetarjetamadre calls: InstancesOf(clase) and each instance's SerialNumber,
'read from this machine's own id (/etc/machine-id). Compiled into the library off Windows only.
Friend Module WinMgmts

    Public Function GetObject(ByVal PathName As String) As Object
        If PathName.StartsWith("WinMgmts:", System.StringComparison.OrdinalIgnoreCase) Then
            Return New ServicioWmi
        End If
        Return Microsoft.VisualBasic.Interaction.GetObject(PathName)
    End Function

    Public Class ServicioWmi
        Public Function InstancesOf(ByVal clase As String) As System.Collections.Generic.List(Of InstanciaWmi)
            Return New System.Collections.Generic.List(Of InstanciaWmi) From {New InstanciaWmi}
        End Function
    End Class

    Public Class InstanciaWmi
        Public ReadOnly Property SerialNumber As String = System.IO.File.ReadAllText("/etc/machine-id").Trim
    End Class

End Module
