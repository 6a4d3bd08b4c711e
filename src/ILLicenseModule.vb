''' <summary>
''' Holds no fields or behaviour; it only declares a public parameterless constructor.
''' </summary>
Friend Class ILLicenseModule

    Public Sub New()
    End Sub

End Class
