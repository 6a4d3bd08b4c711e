Imports System.Globalization
Imports System.IO
Imports System.Reflection

Namespace Global.CabineTRACK.Talvonia.Core

    ''' <summary>
    ''' The program's configuration and shared resources.
    ''' </summary>
    Public NotInheritable Class App

#Region "Variables"
        Private Shared ReadOnly mConfiguration As New AppConfiguration
#End Region

#Region "Properties"
        ''' <summary>
        ''' The settings, loaded from the configuration file when first used.
        ''' </summary>
        Public Shared ReadOnly Property Configuration As AppConfiguration
            Get
                Return mConfiguration
            End Get
        End Property
#End Region

        ''' <summary>
        ''' The program's hidden strings.
        ''' </summary>
        Public NotInheritable Class SharedResource
            ''' <summary>
            ''' The strings stay hidden: the answer is a placeholder made from the id alone.
            ''' </summary>
            Public Shared Function GetString(Id As Integer) As String
                Return String.Format("[{0}]", Id)
            End Function
        End Class

    End Class

    ''' <summary>
    ''' The settings kept in the configuration file, one element a field.
    ''' </summary>
    Public Class AppConfiguration

#Region "Settings"
        Public PrinterModel As String = "ZT410"
        Public PrinterIPAddress As String = ""
        Public CoreEndpointName As String = ""
        Public StationName As String = ""
        Public InstalledResourceCode As String = RenleTro.Utility.Security.EncryptStringSHA256("")
        Public LabelTagUMIBitSet As Boolean = False
        Public AWC96_FilterValue As Byte = 1
        Public AWC96_MfrCode As Integer = 48093500
        Public AWC96_PlantCode As Byte = 19
        Public AWC96_StationId As Byte = 22
        Public AWC96_ProcCode As Byte = 0
        Public Shift1StartTime As TimeSpan = New TimeSpan(6, 0, 0)
        Public Shift2StartTime As TimeSpan = New TimeSpan(14, 0, 0)
        Public Shift3StartTime As TimeSpan = New TimeSpan(22, 0, 0)
        Public RG900_SerialNumber As String = ""
        Public RG900_TxPower_dBm As Double = 20
        Public SQLDataSource As String = ""
        Public SQLInitialCatalog As String = ""
        Public SQLTableName As String = ""
        Public SQLUser As String = ""
        Public SQLPassword As String = ""
        Public SQLIntegratedSecurity As Boolean = True
#End Region

#Region "Methods"
        Public Sub New()
            If File.Exists(ConfigurationFileName) Then
                For Each e As XElement In XDocument.Load(ConfigurationFileName).Root.Elements()
                    Dim f As FieldInfo = Me.GetType().GetField(e.Name.LocalName)
                    If f Is Nothing Then Continue For
                    If f.FieldType Is GetType(TimeSpan) Then
                        f.SetValue(Me, TimeSpan.Parse(e.Value, CultureInfo.InvariantCulture))
                    Else
                        f.SetValue(Me, Convert.ChangeType(e.Value, f.FieldType, CultureInfo.InvariantCulture))
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' The configuration file, beside the program.
        ''' </summary>
        Public ReadOnly Property ConfigurationFileName As String
            Get
                Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Talvonia.LabelPrinter.xml")
            End Get
        End Property

        ''' <summary>
        ''' Saves every setting to the configuration file.
        ''' </summary>
        Public Sub Write()
            Dim root As New XElement("Configuration")
            For Each f As FieldInfo In Me.GetType().GetFields()
                root.Add(New XElement(f.Name, String.Format(CultureInfo.InvariantCulture, "{0}", f.GetValue(Me))))
            Next
            root.Save(ConfigurationFileName)
        End Sub
#End Region

    End Class

End Namespace
