
''' <summary>
''' This container is only made for the purpose of passing the required information
''' for the creation of a flowchart to the serialization object.
''' </summary>
Public Class FlowChartInformation
    Private _verfahren As VerfahrenEnum
    Private _machineList As List(Of clsExportMaschine)
    Private _measurementList As List(Of clsExportMessung)

    ''' <summary>
    ''' Both lists start empty, so callers can add at once without checking for Nothing.
    ''' </summary>
    Public Sub New()
        _machineList = New List(Of clsExportMaschine)
        _measurementList = New List(Of clsExportMessung)
    End Sub

    ''' <summary>
    ''' Shallow copy: the clone shares both List instances, so adding or removing an item shows in
    ''' the original too.
    ''' </summary>
    Public Function Clone() As FlowChartInformation
        Return DirectCast(MemberwiseClone(), FlowChartInformation)
    End Function

    Public Property Verfahren As VerfahrenEnum
        Get
            Return _verfahren
        End Get
        Set(value As VerfahrenEnum)
            _verfahren = value
        End Set
    End Property

    ''' <summary>
    ''' The setter takes the list as given, Nothing included.
    ''' </summary>
    Public Property MachineList As List(Of clsExportMaschine)
        Get
            Return _machineList
        End Get
        Set(value As List(Of clsExportMaschine))
            _machineList = value
        End Set
    End Property

    Public Property MeasurementList As List(Of clsExportMessung)
        Get
            Return _measurementList
        End Get
        Set(value As List(Of clsExportMessung))
            _measurementList = value
        End Set
    End Property
End Class
