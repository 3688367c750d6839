Module Module1
    ''' <summary>
    ''' If APPDATA is not set, the variable lookup returns Nothing. The &amp; operator treats
    ''' Nothing as an empty string, so the path becomes "\AlmeTo\FlightTabletL1011", which is
    ''' rooted on the current drive.
    ''' </summary>
    Public Appfolder As String = Environment.GetEnvironmentVariable("appdata") & "\AlmeTo\" & "FlightTabletL1011"
    Public F1 As Form1
    Public DepartureID As String
    Public DestinationID As String
    Public DepartureAP As String
    Public DestinationAP As String
    Public DepartureLLA As String
    Public DestinationLLA As String
    Public DepartureName As String
    Public DestinationName As String
    Public Departure_широта As String
    Public Departure_долгота As String
    Public Destination_широта As String
    Public Destination_долгота As String
    Public Количество_выбранных_полос As Integer = 0
    Public количество_полос As Integer = 1
    ''' <summary>
    ''' Declaring (50) gives 51 slots, indices 0 through 50. Any index above 50 throws
    ''' IndexOutOfRangeException.
    ''' </summary>
    Public номер_полосы(50) As String
    Public частота_ИЛС_полосы(50) As Double
    Public длина_полосы(50) As Integer
    Public Широта_торца_полосы(50) As Double
    Public Долгота_торца_полосы(50) As Double
    Public Список_выбранных_полос As String = ""
    Public Номер As Integer = 0
    Public Позиция As String
    Public V1 As String = "0"
    Public Vr As Integer = 0
    Public V2 As Integer = 0
    Public Vref As Integer = 0
    Public Кнопка_расчет_скоростей As Boolean
End Module
