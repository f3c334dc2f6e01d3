Namespace My
    Partial Friend NotInheritable Class MySettings
        ''' <summary>
        ''' Mono guarda vacio cada ajuste que sigue en su valor por defecto, y al arrancar de nuevo
        ''' leeria NumSerie = "" y rechazaria toda orden. Cada valor se asigna a si mismo antes de
        ''' guardar para que se escriba tal cual.
        ''' </summary>
        Private Sub MySettings_SettingsSaving(sender As Object, e As ComponentModel.CancelEventArgs) Handles MyBase.SettingsSaving
            For Each valor As Configuration.SettingsPropertyValue In Me.PropertyValues
                valor.PropertyValue = valor.PropertyValue
            Next
        End Sub
    End Class
End Namespace
